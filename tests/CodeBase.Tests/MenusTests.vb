Imports System.Windows.Forms

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MenusTests

    ' Window > Output shows the Output toolbar's items and hides the workspace-only ones,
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

    ' On a model of two junctions and a pipe without results, View > Visual Report
    ' Control offers Input mode only; the input values chosen there (the pipe's and junctions'
    ' names, the junctions' type) show on the Visual Report window, which becomes the active
    ' primary window; Window > Workspace and Window > Visual Report switch to and from it.
    <Test>
    Public Sub VisualReportShowsChosenInputValues()
        StartBehindLicenceCheck()
        ' The program's message loop has gone idle since the start: the output parameter tables,
        ' whose input entries the control window lists, are filled then.
        Application.RaiseIdle(EventArgs.Empty)
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Api As New AFTAPI.AFTAPIService
        Try
            Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200), [Is].Empty)
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 400, 200), [Is].Empty)
            Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
            PipeObj(PipeIndexFromTag(1)).Name = "Line"
            JctObj(JctIndexFromTag(1)).Name = "Inlet"
            JctObj(JctIndexFromTag(2)).Name = "Outlet"
            Dim OutputOffered As Boolean = True
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_VisualReportControl.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is VisualReportControl_Form Then Return False
                    Dim VR = CType(F, VisualReportControl_Form)
                    OutputOffered = VR.OPT_InputOutput_Output.Enabled
                    For Each Grid As RENVEVIAGrid In New RENVEVIAGrid() {VR.GRD_PipeResults, VR.GRD_JctResults}
                        For Row As Integer = 0 To Grid.Rows - 1
                            If {"Name Of Pipe", "Name Of Junction", "Type Of Junction"}.Contains(Grid.TextMatrix(Row, 1)) Then
                                Grid.SetCellCheck(Row, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                            End If
                        Next
                    Next
                    AnswerNested(Sub() VR.BTN_Show.PerformClick())
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(OutputOffered, [Is].False)
            Assert.That(FORMMDI.PrimaryWindowActive, [Is].EqualTo(PrimaryWindowEnum.VISUAL_REPORT_WINDOW))
            Dim Labels As List(Of String) = FORMVisual.DiagramVR.Document.OfType(Of Northwoods.Go.GoGroup)().
                SelectMany(Function(G) G.OfType(Of AFTDiagramLabel)()).Select(Function(L) L.Text).ToList()
            Assert.That(Labels, Has.Some.Contains("Line"))
            Assert.That(Labels.Any(Function(L) L.Contains("Inlet") AndAlso L.Contains("Assigned Pressure")), [Is].True)
            Assert.That(Labels.Any(Function(L) L.Contains("Outlet") AndAlso L.Contains("Assigned Pressure")), [Is].True)

            FORMMDI.tb_Window_Workspace.PerformClick()
            FORMMDI.tb_Window_VisualReport.PerformClick()
            Assert.That(FORMMDI.PrimaryWindowActive, [Is].EqualTo(PrimaryWindowEnum.VISUAL_REPORT_WINDOW))
        Finally
            FORMMDI.tb_Window_Workspace.PerformClick()
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            FORMMDI.MNU_FileNew()
        End Try
    End Sub

    ' A junction with no saved Visual Report choice takes its label checkboxes from the
    ' workspace (here neither name nor number), not from the junction listed before it.
    <Test>
    Public Sub VisualReportJunctionRowIgnoresThePreviousRow()
        StartBehindLicenceCheck()
        Application.RaiseIdle(EventArgs.Empty)
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Api As New AFTAPI.AFTAPIService
        Try
            Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200), [Is].Empty)
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 400, 200), [Is].Empty)
            Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
            JctObj(1).ShowOnVR = 3 ' number and name
            JctObj(2).ShowOnVR = -1
            JctObj(2).ShowNameNum = 0
            Dim Checks As String = ""
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_VisualReportControl.PerformClick(),
                Function(F As Form)
                    If Not TypeOf F Is VisualReportControl_Form Then Return False
                    Dim VR = CType(F, VisualReportControl_Form), Grid = VR.GRD_DisplayJunctions
                    For Row As Integer = 2 To Grid.Rows - 1
                        If CInt(Grid.RowData(Row)) = 2 Then Checks = Grid.GetCellCheck(Row, 2).ToString() & " " & Grid.GetCellCheck(Row, 3).ToString()
                    Next
                    VR.BTN_Cancel.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Checks, [Is].EqualTo("Unchecked Unchecked"))
        Finally
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            FORMMDI.MNU_FileNew()
        End Try
    End Sub

    ' RENVEVIAGrid.vb: Copy of a selection that is one empty cell, clicked as the mouse gives it,
    ' puts an empty line on the clipboard (its empty text threw).
    <Test>
    Public Sub CopyOfOneEmptyGridCellSucceeds()
        StartBehindLicenceCheck()
        Using Host As New Form
            Dim Grid As New RENVEVIAGrid With {.Dock = DockStyle.Fill}
            Host.Controls.Add(Grid)
            Grid.Rows = 3 : Grid.Cols = 3
            Grid.FixedRows = 1 : Grid.FixedCols = 1
            Host.Show()
            Dim Cell As Drawing.Rectangle = Grid.GetCellRect(1, 1, False)
            Dim Click As New MouseEventArgs(MouseButtons.Left, 1, Cell.X + 2, Cell.Y + 2, 0)
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(RENVEVIAGrid).GetMethod("OnMouseDown", Flags).Invoke(Grid, {Click})
            GetType(RENVEVIAGrid).GetMethod("OnMouseUp", Flags).Invoke(Grid, {Click})
            Clipboard.SetText("before")
            Grid.CopySelection()
            Assert.That(Clipboard.GetText(), [Is].EqualTo(Environment.NewLine))
        End Using
    End Sub

End Class
