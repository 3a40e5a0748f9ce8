<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MenusTests

    ' Issue 23: Window > Output shows the Output toolbar's items and hides the workspace-only ones,
    ' Window > Workspace the reverse; ChangeMenus runs to its end (it records MenuIndex last).
    <Test>
    Public Sub ToolbarsFollowTheActiveWindow()
        StartBehindLicenceCheck()
        Try
            FORMMDI.tb_Window_Output.PerformClick()
            Assert.That(FORMMDI.MenuIndex, [Is].EqualTo(CInt(PrimaryWindowEnum.OUTPUT_WINDOW)))
            Assert.That(FORMMDI.tb_Output_SuggestPump.Enabled, [Is].True)
            Assert.That(FORMMDI.TB_OPENSPEC.Visible, [Is].False)

            FORMMDI.tb_Window_Workspace.PerformClick()
            Assert.That(FORMMDI.MenuIndex, [Is].EqualTo(CInt(PrimaryWindowEnum.WORKSPACE_WINDOW)))
            Assert.That(FORMMDI.tb_Output_SuggestPump.Enabled, [Is].False)
            Assert.That(FORMMDI.TB_OPENSPEC.Visible, [Is].True)
        Finally
            FORMMDI.SetActiveForm(FORMWorkspace)
        End Try
    End Sub

End Class
