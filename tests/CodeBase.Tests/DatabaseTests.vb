Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The Database menu's library windows (issue 28): the Database Manager, the Library Manager,
''' a junction added to a library and the design notebook's list of pipe materials.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DatabaseTests

    Private mFolder As String
    Private mStartFolder As String

    <OneTimeSetUp>
    Public Sub MakeFolder()
        mStartFolder = Environment.CurrentDirectory
        mFolder = Path.Combine(Path.GetTempPath(), "database-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mFolder)
    End Sub

    <OneTimeTearDown>
    Public Sub RemoveFolder()
        ' The open dialog makes the picked file's folder the current one.
        Environment.CurrentDirectory = mStartFolder
        Try
            Directory.Delete(mFolder, True)
        Catch
        End Try
    End Sub

    ''' <summary>The descriptions of the model's connected libraries, in order.</summary>
    Private Shared Function Connected() As List(Of String)
        Return Enumerable.Range(1, ComponentData.NumDatabases).Select(Function(i) ComponentData.DatabaseObj(i).Description).ToList()
    End Function

    ''' <summary>File > New from the menu, answering No to saving the model.</summary>
    Private Shared Function FileNew() As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick(), Nothing, DialogResult.No)
    End Function

    ''' <summary>A click on a top-level tree node, as the mouse gives it.</summary>
    Private Shared Sub ClickNode(ByVal Tree As TreeView, ByVal Text As String)
        Dim Node As TreeNode = Tree.Nodes.Cast(Of TreeNode).First(Function(N) N.Text = Text)
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
            Tree, {New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, 0, 0)})
    End Sub

    ''' <summary>Runs a click that opens a file window and answers it with the path.</summary>
    Private Shared Sub PickFile(ByVal Click As Action, ByVal FilePath As String)
        Dim Log As DialogLog = RunWithDialogs(Click, Function(D)
                                                          If D.GetType().Name <> "DialogForm" Then Return False
                                                          AnswerFileDialog(D, FilePath)
                                                          Return True
                                                      End Function)
        If Log.Failure IsNot Nothing Then Throw Log.Failure
    End Sub

    ''' <summary>
    ''' Database > Library Manager > Create New Library..., with the file and the description the
    ''' user gives, then Close.
    ''' </summary>
    Private Shared Sub CreateNewLibrary(ByVal FilePath As String, ByVal Description As String)
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_LibraryManager.PerformClick(),
            Function(F)
                If TypeOf F Is LibraryMgr_Form Then
                    Dim Manager As LibraryMgr_Form = CType(F, LibraryMgr_Form)
                    Dim Browser As LibraryBrowser_UC = Manager.PNL_SectionUCSpace.Controls.OfType(Of LibraryBrowser_UC).First()
                    AnswerNested(Sub() Browser.BTN_CreateNewLibrary.PerformClick())
                    Manager.BTN_Close.PerformClick()
                ElseIf F.GetType().Name = "DialogForm" Then
                    AnswerFileDialog(F, FilePath)
                ElseIf TypeOf F Is General_Textbox_Form Then
                    CType(F, General_Textbox_Form).TXT_Name.Text = Description
                    CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                Else
                    Return False
                End If
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
    End Sub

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
        Assert.That(Connected().Take(2), [Is].EqualTo({"AFT INTERNAL LIBRARY", "LOCAL USER LIBRARY"}))
    End Sub

    ' I3: Database > Database Manager opens over the main window with a library made with Create
    ' New Library; it disconnects and connects that library, lists the items of a source library,
    ' copies one into the new library as target, and Close keeps the connections.
    <Test>
    Public Sub DatabaseManagerConnectsNewLibraryAndCopiesAnItem()
        StartBehindLicenceCheck()
        Dim Target As String = Path.Combine(mFolder, "new library.dat")
        Dim Source As String = Path.Combine(mFolder, "source.dat")
        File.WriteAllLines(Source, {"SOURCE LIBRARY", "", "[Fluid List]", "Number= 2", "Test Fluid,0,Test Fluid", "Other Fluid,0,Other Fluid"})
        CreateNewLibrary(Target, "NEW TEST LIBRARY")
        Assert.That(Connected(), Has.Member("NEW TEST LIBRARY"))

        Dim Disconnected As List(Of String) = Nothing, Reconnected As List(Of String) = Nothing
        Dim SourceItems As List(Of String) = Nothing, TargetItems As List(Of String) = Nothing
        Dim Manager As DBManager_Form = Nothing
        Dim Log As DialogLog = RunWithDialogs(Sub() FORMMDI.tb_Database_DatabaseManager.PerformClick(),
            Function(F)
                If Not TypeOf F Is DBManager_Form Then Return False
                Manager = CType(F, DBManager_Form)
                With Manager
                    ClickNode(.TVW_ConnectedDB, "NEW TEST LIBRARY")
                    .BTN_DisconnectDB.PerformClick()
                    Disconnected = Connected()
                    ClickNode(.TVW_AvailableDB, "NEW TEST LIBRARY")
                    .BTN_AddConnection.PerformClick()
                    Reconnected = Connected()

                    .TAB_Databases.SelectedTabPage = .TAB_EditDatabase
                    .OPT_SourceDBType_Other.Checked = True
                    PickFile(Sub() .BTN_SelectSourceDB.PerformClick(), Source)
                    SourceItems = .LST_SourceDBItems.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    PickFile(Sub() .BTN_SelectTargetDB.PerformClick(), Target)
                    .LST_SourceDBItems.SetItemChecked(1, True)
                    .LST_SourceDBItems.SelectedIndex = 1
                    .BTN_TransferItems_Copy.PerformClick()
                    TargetItems = .LST_TargetDBItems.RENVEVIAList.Select(Function(Item) Item.Name).ToList()
                    .BTN_Close.PerformClick()
                End With
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Manager, [Is].Not.Null, "the Database Manager did not open")
        Assert.That(Manager.Owner, [Is].SameAs(FORMMDI))
        Assert.That(Disconnected, Has.No.Member("NEW TEST LIBRARY"))
        Assert.That(Reconnected, Has.Member("NEW TEST LIBRARY"))
        Assert.That(SourceItems, [Is].EqualTo({"Test Fluid", "Other Fluid"}))
        Assert.That(TargetItems, [Is].EqualTo({"Other Fluid"}))
        Assert.That(File.ReadAllLines(Target), Has.Member("Other Fluid,0,Other Fluid").And.No.Member("Test Fluid,0,Test Fluid"))
        Assert.That(Connected(), Has.Member("NEW TEST LIBRARY"))
        FileNew()
    End Sub

End Class
