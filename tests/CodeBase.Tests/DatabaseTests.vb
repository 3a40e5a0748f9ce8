Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The Database menu's library windows (issue 28): the Database Manager, the Library Manager,
''' a junction added to a library and the design notebook's list of pipe materials.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DatabaseTests

    ''' <summary>The descriptions of the model's connected libraries, in order.</summary>
    Private Shared Function Connected() As List(Of String)
        Return Enumerable.Range(1, ComponentData.NumDatabases).Select(Function(i) ComponentData.DatabaseObj(i).Description).ToList()
    End Function

    ''' <summary>File > New from the menu, answering No to saving the model.</summary>
    Private Shared Function FileNew() As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick(), Nothing, DialogResult.No)
    End Function

    ' I1: Database > Library Manager opens the library browser; Close leaves the model's libraries
    ' as they were, and File > New works after it.
    <Test>
    Public Sub LibraryManagerClosesAndFileNewWorksAfter()
        StartBehindLicenceCheck()
        Dim Before As List(Of String) = Connected()
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_LibraryManager.PerformClick(),
            Function(F)
                If Not TypeOf F Is LibraryMgr_Form Then Return False
                CType(F, LibraryMgr_Form).BTN_Close.PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Shown.OfType(Of LibraryMgr_Form).Count, [Is].EqualTo(1))
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ComponentData.DatabaseObj.Length - 1, [Is].EqualTo(ComponentData.NumDatabases))
        Assert.That(Connected(), [Is].EqualTo(Before))

        Log = FileNew()
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Connected(), [Is].EqualTo(Before))
    End Sub

End Class
