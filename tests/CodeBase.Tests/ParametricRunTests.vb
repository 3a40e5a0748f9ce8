Imports System.Windows.Forms
Imports ParametricDataDotNetStandard.Model

''' <summary>
''' A parametric study of the steady-run tests' one-pipe air model, run from the Run command: its
''' progress window runs each case through the API and writes the study's results file.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ParametricRunTests

    Private Api As AFTAPI.AFTAPIService

    ''' <summary>J1 100 psia to J2 90 psia through P1, 4 in pipe of the given length, run once (and so saved); its mass flow.</summary>
    Private Function RunOnePipeAirModel(ByVal Feet As String) As Double
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, Feet)
        RunToCompletion("ParametricRun")
        Return OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
    End Function

    ''' <summary>A study "Length sweep": pipe 1's length 500, 1000, 1500 ft; pipe 1's mass flow.</summary>
    Private Function DefineLengthSweep() As Parametric.Manager
        Dim Manager = SolutionUtilitiesData.ParametricStudyManager
        Manager.AddAndSelectNewStudy("Length sweep")
        Dim Study = Manager.SelectedStudy
        Study.AddNewChildlessIndependent("Pipe 1 length")
        With Study.Independents(0).Children(0)
            .APIParameter.ObjectTag = 1
            .APIParameter.ParameterId = AFTAPIParameters.APIParamPipeInput.Length
            .APIParameter.ParameterUnits = "feet"
            .Distribution.StartAt = 500
            .Distribution.StopAt = 1500
            .Distribution.Count = 3
        End With
        With Study.AddNewDependent("Pipe 1 mass flow").APIParameter
            .ObjectTag = 1
            .ParameterId = AFTAPIParameters.APIParamPipeOutput.MassFlowRate
            .ParameterUnits = "lbm/sec"
        End With
        Manager.RunParametric = True
        Return Manager
    End Function

    ''' <summary>
    ''' Analysis > Run. The study's runs check the licence inside RunForm, where no test can step past
    ''' the check; they run in the state SolverStart's runs stand in.
    ''' </summary>
    Private Sub RunCommand()
        BehindLicenceCheck(Function()
                               FORMMDI.MNU_AnalysisRun()
                               Return True
                           End Function)
    End Sub

    Private ProgressLog As String

    ''' <summary>The Run command; the study's progress window is closed once its Close button is enabled.</summary>
    Private Function RunStudy() As DialogLog
        ProgressLog = Nothing
        Return RunWithDialogs(AddressOf RunCommand,
                              Function(F As Form)
                                  Dim Progress = TryCast(F, ParametricProgress_Form)
                                  If Progress Is Nothing Then Return False
                                  Dim Poll As New Timer With {.Interval = 200}
                                  AddHandler Poll.Tick, Sub()
                                                            If Not Progress.BTN_Close.Enabled Then Exit Sub
                                                            Poll.Stop()
                                                            Poll.Dispose()
                                                            ProgressLog = Progress.LBL_PercentDone.Text & vbLf & Progress.RTB_Log.Text
                                                            Progress.BTN_Close.PerformClick()
                                                        End Sub
                                  Poll.Start()
                                  Return True
                              End Function)
    End Function

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' The study runs its three cases from the Run command, writes its results file and puts the
    ' pipe's length back; each case's mass flow is a single run's at that length.
    <Test>
    Public Sub StudyRunsEachCaseAndWritesItsResults()
        ' Single runs at the study's lengths, each of its own model.
        Dim Singles As New List(Of Double)
        For Each Feet In {"500", "1500"}
            Singles.Add(RunOnePipeAirModel(Feet))
            NewModelClearingOutput()
        Next
        Singles.Insert(1, RunOnePipeAirModel("1000"))
        Dim Manager = DefineLengthSweep()
        Dim ResultsPath = Manager.GetParametricPathForSelectedStudy()
        If IO.File.Exists(ResultsPath) Then IO.File.Delete(ResultsPath)
        Dim Log = RunStudy()
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ProgressLog, Does.StartWith("100%").And.Contain("Data file written to"), ProgressLog)
        Assert.That(OutputValue(Api.AFTAPIGetPipeInputValue(1, AFTAPIParameters.APIParamPipeInput.Length, "feet")), [Is].EqualTo(1000).Within(0.001))
        Dim Results = ParametricDataDotNetStandard.Generic.FileIO.ReadObjectFromJsonString(Of ParametricStudyModel)(IO.File.ReadAllText(ResultsPath))
        Assert.That(Results.RawData.ConvergenceFlag, [Is].EqualTo({True, True, True}))
        Dim Flows = Results.RawData.DependentData.Select(Function(Run) CDbl(Run.Single())).ToList()
        For i As Integer = 0 To 2
            Assert.That(Flows(i), [Is].EqualTo(Singles(i)).Within(0.5).Percent, "case " & (i + 1))
        Next
        Assert.That(Flows(0) > Flows(1) AndAlso Flows(1) > Flows(2), String.Join(", ", Flows))
    End Sub

    ' The length swept from 500 to 500.6 ft in steps of 0.2 ft runs four cases, the last at the
    ' stop value.
    <Test>
    Public Sub StartIncrementStopStudyRunsItsStopValue()
        RunOnePipeAirModel("1000")
        Dim Manager = DefineLengthSweep()
        With Manager.SelectedStudy.Independents(0).Children(0).Distribution
            .DistributionType = Parametric.Distribution.Distributions.LinearStartIncrementStop
            .StartAt = 500
            .StopAt = 500.6
            .Increment = 0.2
        End With
        Dim ResultsPath = Manager.GetParametricPathForSelectedStudy()
        If IO.File.Exists(ResultsPath) Then IO.File.Delete(ResultsPath)
        Dim Log = RunStudy()
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ProgressLog, Does.StartWith("100%"), ProgressLog)
        Dim Results = ParametricDataDotNetStandard.Generic.FileIO.ReadObjectFromJsonString(Of ParametricStudyModel)(IO.File.ReadAllText(ResultsPath))
        Assert.That(Results.RawData.ConvergenceFlag, [Is].EqualTo({True, True, True, True}))
        Dim Lengths = Results.RawData.IndependentData(0)(0)
        Assert.That(CDbl(Lengths(Lengths.Count - 1)), [Is].EqualTo(500.6).Within(0.001))
    End Sub

    ' A new study whose independent and dependent name no pipe yet, mode Run, OK in the Analysis
    ' Setup window: the Run command makes the single run, not a parametric one.
    <Test>
    Public Sub UndefinedStudyLeavesTheSingleRun()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        Dim Setup = RunWithDialogs(Sub() FORMMDI.TB_ParaOpenSettings.PerformClick(),
            Function(F As Form)
                If TypeOf F Is General_Textbox_Form Then
                    CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                    Return True
                End If
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                Dim UC As AS_ParametricStudyUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_ParametricStudyUC)().First()
                AnswerNested(Sub() UC.BTN_NewStudy.PerformClick())
                UC.TSB_NewIndependent.PerformClick()
                UC.TSB_NewDependent.PerformClick()
                UC.OPT_ModeRun.Checked = True
                CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                Return True
            End Function)
        Assert.That(Setup.Failure, [Is].Null)
        Dim Manager = SolutionUtilitiesData.ParametricStudyManager
        Assert.That(Manager.RunParametric AndAlso Not Manager.IsDefined(), [Is].True)
        Dim ParametricShown As Boolean = False
        Dim SingleRun = AnswerRun(IO.Path.Combine(IO.Path.GetTempPath(), "ParametricRun" & Guid.NewGuid().ToString("N") & ".aro"))
        LastProgress = Nothing
        Dim Log = RunWithDialogs(Sub() RunCommand(),
                                 Function(F As Form)
                                     If TypeOf F Is ParametricProgress_Form Then ParametricShown = True
                                     Return SingleRun(F)
                                 End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(ParametricShown, [Is].False)
        Assert.That(LastProgress, Does.StartWith("Solution Progress - Complete"))
    End Sub

End Class
