Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' What a user does with a steady run's results: the Visual Report of the output, File > Export
''' Picture and File > Print on the virtual PDF printer (CUPS with cups-pdf) that .ci/run installs.
''' The run is J1 110 psia to J2 100 psia through 2000 ft of 4 in pipe, air, from SolverStart.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ReportAfterRunTests

    Private Sub RunOnePipeAirModel()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "110")
        AddAssignedPressure(Api, 2, 500, 200, "100")
        AddPipe(Api, 1, 1, 2, "2000")
        RunToCompletion("ReportAfterRun")
    End Sub

    <TearDown>
    Public Sub NewModel()
        FORMMDI.tb_Window_Workspace.PerformClick()
        NewModelClearingOutput()
    End Sub

    ' View > Visual Report Control in output mode: the pipe row chosen (Mass Flow Rate) is drawn
    ' on the pipe's label with its value, beside the junction row chosen.
    <Test>
    Public Sub VisualReportShowsThePipeOutputValue()
        RunOnePipeAirModel()
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_View_VisualReportControl.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is VisualReportControl_Form Then Return False
                Dim VR = CType(F, VisualReportControl_Form)
                VR.OPT_InputOutput_Output.Checked = True
                For Each Choice In {Tuple.Create(VR.GRD_PipeResults, "Mass Flow Rate"), Tuple.Create(VR.GRD_JctResults, "Pressure Static Inlet")}
                    Dim Grid = Choice.Item1
                    For Row As Integer = 0 To Grid.Rows - 1
                        If CStr(Grid.TextMatrix(Row, 1)).StartsWith(Choice.Item2 & " (") Then Grid.SetCellCheck(Row, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                    Next
                Next
                AnswerNested(Sub() VR.BTN_Show.PerformClick())
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(FORMMDI.PrimaryWindowActive, [Is].EqualTo(PrimaryWindowEnum.VISUAL_REPORT_WINDOW))
        Dim Labels As List(Of String) = FORMVisual.DiagramVR.Document.OfType(Of Northwoods.Go.GoGroup)().
            SelectMany(Function(G) G.OfType(Of AFTDiagramLabel)()).Select(Function(L) L.Text).ToList()
        Dim PipeLabel = Labels.Single(Function(L) L.StartsWith("P1"))
        Dim Found = System.Text.RegularExpressions.Regex.Match(PipeLabel, "Mass Flow Rate\s*=\s*([0-9.E+-]+)\s*lbm/sec")
        Assert.That(Found.Success, PipeLabel)
        Assert.That(Double.Parse(Found.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), [Is].EqualTo(1.915).Within(0.05)) ' shown to two digits
    End Sub

End Class
