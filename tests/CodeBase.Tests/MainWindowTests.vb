<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests

    ' A1: behind the licence check the program's start-up opens the main window with its workspace.
    <Test>
    Public Sub StartUpOpensMainWindow()
        StartBehindLicenceCheck()
        Assert.That(FORMMDI.Visible, [Is].True)
        Assert.That(FORMWorkspace, [Is].Not.Null)
    End Sub

End Class
