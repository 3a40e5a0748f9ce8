Imports System.Windows.Forms

''' <summary>
''' The Run command from behind the licence check: MDI_Form.MNU_AnalysisRun's steps, then what
''' SolveMod.StartSolver does after its licence re-check (CheckAppProtection, which stays in force
''' in the program and ends it here, where no licence is granted). The same routines in the same
''' order; tests of a run (steady, networks, transient) start here.
''' </summary>
Friend Module SolverStart

    ''' <summary>
    ''' Analysis > Run on the current model; False when the model was not ready to run.
    ''' The one place a test sets the protection mode, for the run only: past StartSolver's check the
    ''' run checks the licence twice more, at points no test can step past by calling what follows
    ''' them. The solver's timed re-check sits inside its iteration loop (SolveMod.IterativeSolver.vb, after each
    ''' pass: RightsManagement_Mod.ReCheckProtectionOnTime, which in "no protection" mode spoils
    ''' ProtectCheckTime, so SendFinalMessages ends every run PROTECTION_ERROR), and View Output's
    ''' CheckAppProtection sits in the middle of ViewResults (SolveMod.ViewResults.vb), where no licence ends
    ''' the program. So the run stands in the state a passed check leaves, the exempt mode both checks
    ''' accept; the program's checks are unchanged, and "no protection" is put back in Finally.
    ''' </summary>
    Friend Function RunModelBehindLicenceCheck() As Boolean
        Return BehindLicenceCheck(AddressOf RunModel)
    End Function

    ''' <summary>A job whose runs check the licence where no test can step past, in that same state.</summary>
    Friend Function BehindLicenceCheck(Of T)(ByVal Job As Func(Of T)) As T
        Dim OldMode = ProtectionMode
        ProtectionMode = protectmodeEnum.protectmodeExempt
        Try
            Return Job()
        Finally
            ProtectionMode = OldMode
        End Try
    End Function

    Private Function RunModel() As Boolean
        ' MNU_AnalysisRun
        If Not FORMMDI.ModelReady Then AutoConnectAll(False)
        If FORMMDI.OnlyObjectsIncomplete() AndAlso Not FORMMenus.tb_View_ShowObjectStatus.Pressed Then ShowObjStatus(False)
        If IsAutomatedSizingUsedAny() Then
            If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then Return False
            SetOptControlStatus()
        End If
        If FORMMDI.ModelReady Then
            If SystemData.VariableProperties = 1 Or SystemData.VariableProperties = 3 Then
                Dim Multi As New AnalysisSetup.DataComplete
                Multi.UpdateChecklistStatus_MultipleFluids()
                If Not FORMMultiFluidWarnings.ShowForm_Renamed Then Return False
            End If
        Else
            Dim Checklist As New AnalysisSetup.DataComplete
            Checklist.UpdateChecklistStatus()
            If Checklist.UpdateChecklistStatus_MultipleFluids() = AnalysisSetup.Status.Undefined OrElse Not FORMMDI.ModelReady Then Return False
        End If
        StartSolverAfterLicenceCheck()
        Return True
    End Function

    ''' <summary>SolveMod.StartSolver from the line after CheckAppProtection to its end.</summary>
    Friend Sub StartSolverAfterLicenceCheck()
        Dim Cancel_Op As Boolean
        FORMMDI.StopRecoveryFileTimer()
        ErrorTrap = True
        If IsAChempakFluidUsed(ComponentData.SystemData) Then
            CheckChempakAvailability()
            If ChempakStatus = 0 Then Exit Sub
        End If
        CheckTeeWyeArrangementsAndAskUser()
        If FORMMDI.isJJproblem Then Exit Sub
        If ToUpperAFT(ProjectName).Trim = "UNTITLED" And Not (DemoType = 1) Then
            SaveProjectAsDialog(Cancel_Op, True)
            If Cancel_Op Then Exit Sub
        End If
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        FORMWorkspace.UndoFlag = editEnum.EditNone
        SolverError = SolverErrorEnum.NO_ERRORS
        If CheckpointAppendMode = False Then
            If (BatchMode = False) And (ComponentData.OutputData.IsThereOutput <> 0) Then
                Graphics.ClearOutputWindows(True, True, True, Cancel_Op, False)
                If Cancel_Op Then Exit Sub
            Else
                Graphics.ClearOutputWindows(True, True, False, False, False)
            End If
        Else
            Graphics.ClearOutputDependentWindows()
        End If
        MessageManager.Clear()
        If SolverError = SolverErrorEnum.CANCEL_SOLVER Then Exit Sub
        RunCompleteFlag = 0
        RunTerminatedTimeStep = 0
        RunTerminatedTime = 0.0#
        ComponentData.JctTagRegister.CleanUpDeletedTags()
        ComponentData.PipeTagRegister.CleanUpDeletedTags()
        GSCManager.ClearAllUnusedTags()
        ReDim History(10000)
        Dim Result As DialogResult
        FORMSolutionProgress = New SolutionProgress_Form
        With FORMSolutionProgress
            .Paused = False
            .Cancelled = False
            .LST_Message.Items.Clear()
            Select Case FORMMDI.PrimaryWindowActive
                Case PrimaryWindowEnum.WORKSPACE_WINDOW : .ActiveFrm = FORMWorkspace
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW : .ActiveFrm = FORMInput
                Case PrimaryWindowEnum.OUTPUT_WINDOW : .ActiveFrm = FORMOutput
                Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW : .ActiveFrm = FormGraphTabber
                Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW : .ActiveFrm = FORMVisual
                Case PrimaryWindowEnum.SIZING_WINDOW : .ActiveFrm = FORMSizingPanel
            End Select
            StartDateAndTime = Now.ToString()
            GetType(SolveMod).GetField("VersionRunForArchive", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, GetAppVersionString(3))
            CheckandUpdateSimulationEnd()
            Result = FORMSolutionProgress.ShowDialog(FORMMDI)
            If Result <> DialogResult.Cancel AndAlso Not BatchMode AndAlso (.ActiveFrm Is FORMOutput OrElse .ActiveFrm Is FORMWorkspace OrElse .ActiveFrm Is FormGraphTabber) Then
                ExcelExportMgr.ExecuteExcelExport(FORMMDI, True)
            End If
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW And .ActiveFrm Is FormGraphTabber Then FORMMDI.SetActiveForm(FORMWorkspace)
            FORMMDI.SetActiveForm(.ActiveFrm)
            If Result = DialogResult.Cancel And Not SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT Then ResetModelToOnCancel()
            Do While .UseTimer And .TIM_Auto.Enabled
                Application.DoEvents()
            Loop
            SolverCancelFlag = .Cancelled
            Cancel_Op = .Cancelled
        End With
        DisposeControls(FORMSolutionProgress)
        If SolutionData.UseLumpedMethodToInitialize AndAlso ActualMethodSelected > 0 Then SolutionData.SolutionMethod = ActualMethodSelected
        If (Cancel_Op = False Or SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT) And ComponentData.OutputData.IsThereOutput <> 0 Then
            Output_Mod.ArrangeFormOutput()
        ElseIf MultiScenarioOutputWarningExists Then
            Output_Mod.ArrangeFormOutput()
        Else
            ComponentData.OutputData.IsThereOutput = 0
            Graphics.ClearOutputWindows(False, False, False, False, True)
            TransOutFile.CloseAndDeleteFile()
        End If
        If Cancel_Op = False And ComponentData.OutputData.IsThereOutput <> 0 Then
            GetType(SolveMod).GetMethod("PrintExternal", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
            LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, If(XTSEnabled, 0, -1))
            If XTSEnabled Then FORMWorkspace.SetupSlider_WS(0)
            Dim ColorMap As Integer = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
            If ColorMap > 0 AndAlso ColorMapInfoByLayer.ContainsKey(ColorMap) Then
                ColorMapInfoByLayer(ColorMap).ApplyMapOrAnimationToWorkspace(True)
                FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck()
            End If
            FORMMDI.WorkspaceLayers.setLayerUndefinedIcon()
        End If
        If FORMSolutionProgress IsNot Nothing Then FORMSolutionProgress.SolutionFormStatus = SolutionProgress_Form.solutionformEnum.solutionformDone
        Erase History
    End Sub

    ''' <summary>The progress window's title and messages when the run ended.</summary>
    Friend LastProgress As String

    ''' <summary>
    ''' Answers the windows of a run: the Save As window of an untitled model with ModelPath, and
    ''' the progress window with View Output once the solver has finished.
    ''' </summary>
    Friend Function AnswerRun(ByVal ModelPath As String) As Func(Of Form, Boolean)
        Return Function(F As Form) As Boolean
                   If F.GetType().Name = "DialogForm" AndAlso F.Text = "Save As" Then
                       AnswerFileDialog(F, ModelPath)
                       Return True
                   End If
                   Dim Progress = TryCast(F, SolutionProgress_Form)
                   If Progress Is Nothing Then Return False
                   Dim Poll As New Timer With {.Interval = 200}
                   AddHandler Poll.Tick, Sub()
                                             ' The title ends in "..." while the solver runs; a sizing run titles
                                             ' itself complete before it writes its output file, which it closes last.
                                             If Progress.Text.EndsWith("...") OrElse TransOutFile.FileIsOpen Then Exit Sub
                                             Poll.Stop()
                                             Poll.Dispose()
                                             LastProgress = Progress.Text & ": " & String.Join(" | ", Progress.LST_Message.Items.Cast(Of Object))
                                             AnswerNested(Sub() Progress.BTN_ViewOutput.PerformClick())
                                         End Sub
                   Poll.Start()
                   Return True
               End Function
    End Function

    ''' <summary>A new model with standard-library air at 70 deg. F; returns the API it was made with.</summary>
    Friend Function NewAirModel() As AFTAPI.AFTAPIService
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Api.AFTAPISetFluid(AFTAPI.RENVEVIAStandardFluids.Air1, 70 + 459.67)
        Return Api
    End Function

    ''' <summary>
    ''' An assigned-pressure junction at 70 deg. F and elevation 0, its entering fluid chosen in its
    ''' property window (the API has no such parameter).
    ''' </summary>
    Friend Sub AddAssignedPressure(ByVal Api As AFTAPI.AFTAPIService, ByVal Tag As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Psia As String)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, Tag, X, Y), [Is].Empty)
        FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(Tag)
        Dim Cancel As Boolean
        Dim FormLog = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                                     Function(F)
                                         Dim JForm = TryCast(F, AssignedPressure_Form)
                                         If JForm Is Nothing Then Return False
                                         JForm.CMB_Fluid.SelectedIndex = 0
                                         JForm.BTN_OK.PerformClick()
                                         Return True
                                     End Function)
        Assert.That(FormLog.Messages, [Is].Empty)
        For Each Result In {Api.AFTAPISetAssignedPressureValue(Tag, AFTAPIParameters.APIParamJunctionAssignedPressureInput.PressureSet, Psia, "psia"),
                            Api.AFTAPISetAssignedPressureValue(Tag, AFTAPIParameters.APIParamJunctionAssignedPressureInput.Temperature, "70", "deg. F"),
                            Api.AFTAPISetJunctionCommonValue(Tag, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet")}
            Assert.That(Result, Does.Contain("<error>None</error>"))
        Next
    End Sub

    ''' <summary>A 4 in pipe of steel's roughness (0.0018 in) from one junction to another.</summary>
    Friend Sub AddPipe(ByVal Api As AFTAPI.AFTAPIService, ByVal Tag As Integer, ByVal FromJct As Integer, ByVal ToJct As Integer, ByVal Feet As String)
        Assert.That(Api.AFTAPIAddPipe(Tag, FromJct, ToJct), [Is].Empty)
        For Each Result In {Api.AFTAPISetPipeValue(Tag, AFTAPIParameters.APIParamPipeInput.Length, Feet, "feet"),
                            Api.AFTAPISetPipeValue(Tag, AFTAPIParameters.APIParamPipeInput.ID, "4", "inches"),
                            Api.AFTAPISetPipeValue(Tag, AFTAPIParameters.APIParamPipeInput.RoughnessVal, "0.0018", "inches")}
            Assert.That(Result, Does.Contain("<error>None</error>"))
        Next
    End Sub

    ''' <summary>Analysis > Run, answered with a path for the Save As window and View Output.</summary>
    Friend Sub RunToCompletion(ByVal Name As String)
        Dim ModelPath As String = IO.Path.Combine(IO.Path.GetTempPath(), Name & Guid.NewGuid().ToString("N") & ".aro")
        Dim Log = RunWithDialogs(Sub() Assert.That(RunModelBehindLicenceCheck(), [Is].True), AnswerRun(ModelPath))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(LastProgress, Does.StartWith("Solution Progress - Complete"))
    End Sub

    ''' <summary>The number in an API output answer's value element.</summary>
    Friend Function OutputValue(ByVal Result As String) As Double
        Dim Found = System.Text.RegularExpressions.Regex.Match(Result, "<value[^>]*>([^<]*)</value>")
        Assert.That(Found.Success, Result)
        Dim Value As Double
        Assert.That(Double.TryParse(Found.Groups(1).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Value), Result)
        Return Value
    End Function

    ''' <summary>
    ''' File > New after a run, the model not saved and its results cleared: No to saving, OK to the
    ''' confirmation that the results go. Later tests start with no output (with output, a change of
    ''' unit system rebuilds the Output window through ViewResults and its licence check).
    ''' </summary>
    Friend Sub NewModelClearingOutput()
        Dim Log = RunWithDialogs(Sub() FORMMDI.MNU_FileNew(),
                                 Function(F As Form)
                                     If Not TypeOf F Is General_RadioButtons_Form Then Return False
                                     CType(F, General_RadioButtons_Form).BTN_OK.PerformClick()
                                     Return True
                                 End Function, DialogResult.No)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(CBool(OutputData.IsThereOutput), [Is].False)
    End Sub

End Module

''' <summary>
''' A steady run of a one-pipe gas model, built with the program's API on the workspace and the
''' junctions' property windows, through the Run command to the Output window's tables and the
''' pressure profile on Graph Results.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SteadyRunTests

    ' Hand calculation (isothermal Darcy-Weisbach with Colebrook) for air at 70 deg. F through 1000 ft
    ' of 4 in pipe, roughness 0.0018 in, between static pressures 99.81 and 89.79 psia.
    Private Const HandMassFlow As Double = 2.5853 ' lbm/s
    Private Const HandMidPressure As Double = 94.935 ' psia at 500 ft: Sqrt((99.81^2 + 89.79^2) / 2)

    Private Api As AFTAPI.AFTAPIService

    ''' <summary>
    ''' J1 (assigned pressure 100 psia, 70 deg. F) to J2 (90 psia) through P1, with air from the
    ''' shipped standard fluid library, run through the Run command; View Output is pressed.
    ''' </summary>
    Private Sub RunOnePipeAirModel()
        BuildOnePipeAirModel()
        RunToCompletion("SteadyRun")
    End Sub

    Private Sub BuildOnePipeAirModel()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
    End Sub

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    Private Function PipeOutput(ByVal Parameter As AFTAPIParameters.APIParamPipeOutput, ByVal Units As String) As Double
        Return OutputValue(Api.AFTAPIGetPipeOutputValue(1, Parameter, Units))
    End Function

    ' A one-pipe gas run agrees with the hand calculation.
    <Test>
    Public Sub OnePipeGasRunAgreesWithHandCalculation()
        RunOnePipeAirModel()
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(HandMassFlow).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.PressureStaticInlet, "psia"), [Is].EqualTo(99.81).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.PressureStaticOutlet, "psia"), [Is].EqualTo(89.79).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.VelocityInlet, "feet/sec"), [Is].EqualTo(58.2).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.VelocityOutlet, "feet/sec"), [Is].EqualTo(64.68).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.ReynoldsNumberInlet, ""), [Is].EqualTo(809000.0).Within(0.5).Percent)
        Assert.That(PipeOutput(AFTAPIParameters.APIParamPipeOutput.FrictionFactor, ""), [Is].EqualTo(0.017).Within(0.5).Percent)
    End Sub

    ' SolveMod.IterativeSolver.vb: a run whose flow loop converges on the last pass its iteration limit allows
    ' (the limit set to the passes the same model took) completes with no convergence error.
    <Test>
    Public Sub RunConvergingOnTheLastAllowedPassCompletes()
        RunOnePipeAirModel()
        Dim Passes As Integer = TotalFlowIterations
        NewModelClearingOutput()
        BuildOnePipeAirModel()
        Dim OldMax As Integer = ComponentData.SolutionData.MaxIterations
        ComponentData.SolutionData.MaxIterations = Passes
        Try
            RunToCompletion("LastPass")
        Finally
            ComponentData.SolutionData.MaxIterations = OldMax
        End Try
    End Sub

    ' The Output window's pipe and junction tables show the run's flow and pressures by default.
    <Test>
    Public Sub OutputTablesShowTheFlowAndPressures()
        RunOnePipeAirModel()
        Dim Cell = Function(Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Row As Integer, Header As String) As Double
                       For Col As Integer = 1 To Grid.Cols - 1
                           If System.Text.RegularExpressions.Regex.Replace(CStr(Grid.TextMatrix(0, Col)), "\s+", " ").StartsWith(Header) Then Return Double.Parse(CStr(Grid.TextMatrix(Row, Col)), Globalization.CultureInfo.InvariantCulture)
                       Next
                       Assert.Fail(Header & " is no column")
                       Return 0
                   End Function
        Assert.That(Cell(FORMOutput.GRD_PipeOutput, 1, "Mass Flow"), [Is].EqualTo(HandMassFlow).Within(0.5).Percent)
        Assert.That(Cell(FORMOutput.GRD_PipeOutput, 1, "Pressure Static Outlet"), [Is].EqualTo(89.79).Within(0.5).Percent)
        Assert.That(Cell(FORMOutput.GRDLST_JunctionOutput(0), 1, "Pressure Static Inlet"), [Is].EqualTo(99.81).Within(0.5).Percent)
        Assert.That(Cell(FORMOutput.GRDLST_JunctionOutput(0), 2, "Mass Flow Rate"), [Is].EqualTo(HandMassFlow).Within(0.5).Percent)
        ' J2's inlet is where the flow arrives from P1: the pipe's outlet, and J2's own 90 psia.
        Assert.That(Cell(FORMOutput.GRDLST_JunctionOutput(0), 2, "Pressure Static Inlet"), [Is].EqualTo(89.79).Within(0.5).Percent)
        Assert.That(Cell(FORMOutput.GRDLST_JunctionOutput(0), 2, "Pressure Stagnation Inlet"), [Is].EqualTo(90.0).Within(0.5).Percent)
    End Sub

    ' Graph Results' Profile page: P1 checked, the graph saved (GraphParamsSave), P1 unchecked and
    ' the saved graph loaded back (GraphParamsLoad, as the Graph List loads a saved graph) has P1
    ' checked again (the saved pipe number was looked up as an item name and not found).
    <Test>
    Public Sub ProfileGraphLoadChecksItsPipes()
        RunOnePipeAirModel()
        Dim Checked As Boolean
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_GraphResults.PerformClick()
                                     With FORMGraphData
                                         .tab_Specs.SelectedTabPage = .tab_Profile
                                         .chklst_ProfilePipes.SetItemChecked(0, True)
                                         Dim Saved As String = .GraphParamsSave()
                                         .chklst_ProfilePipes.SetItemChecked(0, False)
                                         .GraphParamsLoad(Saved)
                                         Checked = .chklst_ProfilePipes.GetItemChecked(0)
                                         .chklst_ProfilePipes.SetItemChecked(0, False)
                                     End With
                                 End Sub, Nothing)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Checked, [Is].True, "P1 checked after the load")
    End Sub

    ' Graph Results plots the static pressure along the pipe, and only that (no maximum or minimum series).
    <Test>
    Public Sub ProfileGraphPlotsThePressureAlongThePipe()
        RunOnePipeAirModel()
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_GraphResults.PerformClick()
                                     With FORMGraphData.tvw_ProfileParameters
                                         ' The parameter cell's list: Pressure Static.
                                         .tvw_Params.FocusedNode = .tvw_Params.Nodes(0)
                                         .tvw_Params.FocusedColumn = .clParameter
                                         .tvw_Params.ShowEditor()
                                         Dim Editor = CType(.tvw_Params.ActiveEditor, ComboBox)
                                         Editor.SelectedIndex = Editor.FindStringExact("Pressure Static")
                                         .tvw_Params.CloseEditor()
                                     End With
                                     FORMGraphData.chklst_ProfilePipes.SetItemChecked(0, True)
                                     FORMGraphData.btn_Apply.PerformClick()
                                 End Sub, Nothing)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Dim Profile = FORMGraph.GetGraphs().Single().GRA_Data.Series.Cast(Of DevExpress.XtraCharts.Series).Single()
        Dim Middle = Profile.Points.Cast(Of DevExpress.XtraCharts.SeriesPoint).Single(Function(P) P.NumericalArgument = 500)
        Assert.That(Middle.Values(0), [Is].EqualTo(HandMidPressure).Within(0.5).Percent)
    End Sub

    ' Graph Results plots the static enthalpy along the pipe in the units chosen (kJ/kg): at the
    ' inlet it is the pipe's inlet enthalpy in those units.
    <Test>
    Public Sub ProfileGraphPlotsTheEnthalpyInTheUnitsChosen()
        RunOnePipeAirModel()
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.tb_Window_GraphResults.PerformClick()
                                     With FORMGraphData.tvw_ProfileParameters
                                         .tvw_Params.FocusedNode = .tvw_Params.Nodes(0)
                                         .tvw_Params.FocusedColumn = .clParameter
                                         .tvw_Params.ShowEditor()
                                         Dim Editor = CType(.tvw_Params.ActiveEditor, ComboBox)
                                         Editor.SelectedIndex = Editor.FindStringExact("Enthalpy Static")
                                         .tvw_Params.CloseEditor()
                                         .tvw_Params.FocusedColumn = .clUnits
                                         .tvw_Params.ShowEditor()
                                         Editor = CType(.tvw_Params.ActiveEditor, ComboBox)
                                         Editor.SelectedIndex = Editor.FindStringExact("kJ/kg")
                                         .tvw_Params.CloseEditor()
                                     End With
                                     FORMGraphData.chklst_ProfilePipes.SetItemChecked(0, True)
                                     FORMGraphData.btn_Apply.PerformClick()
                                 End Sub, Nothing)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Dim Profile = FORMGraph.GetGraphs().Single().GRA_Data.Series.Cast(Of DevExpress.XtraCharts.Series).Single()
        Dim Inlet = Profile.Points.Cast(Of DevExpress.XtraCharts.SeriesPoint).First(Function(P) P.NumericalArgument = 0)
        Assert.That(Inlet.Values(0), [Is].EqualTo(PipeOutput(AFTAPIParameters.APIParamPipeOutput.EnthalpyStaticInlet, "kJ/kg")).Within(0.5).Percent)
    End Sub

    ' Graph_UC.PropertiesAndJunctionLabels.vb: on a pressure profile of P1 (0 to 1000 ft), junction labels at a
    ' shared pipe position (300 ft) each get a line, and so does every label after them (600 ft).
    <Test>
    Public Sub ProfileGraphPlacesJunctionLabelsSharingAPosition()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        Dim Graph = FORMGraph
        Dim Profile As New DevExpress.XtraCharts.Series("Pressure Static", DevExpress.XtraCharts.ViewType.SwiftPlot)
        Profile.Points.Add(New DevExpress.XtraCharts.SeriesPoint(0.0, 99.81))
        Profile.Points.Add(New DevExpress.XtraCharts.SeriesPoint(1000.0, 89.79))
        Graph.GRA_Data.Series.Add(Profile)
        Try
            Graph.JunctionLabels = New List(Of JunctionLabelData) From {
                New JunctionLabelData("1", 300, 0, 0), New JunctionLabelData("2", 300, 0, 0), New JunctionLabelData("1", 600, 0, 0)}
            Graph.AddJunctionLabels()
            Assert.That(Graph.GraphAxisX.ConstantLines.Cast(Of DevExpress.XtraCharts.ConstantLine).Select(Function(L) L.LegendText), [Is].EqualTo({"J1", "J2", "J1"}))
        Finally
            Graph.GraphAxisX.ConstantLines.Clear()
            Graph.GRA_Data.Series.Clear()
            Graph.JunctionLabels.Clear()
        End Try
    End Sub

    ' Graph_UC.ToolbarAndLegendEvents.vb: Generation Details lists the graph's explanation one line a row,
    ' its lines begun with vbCr as the curve explanations are, and a line break after them as
    ' AppendLine writes it, with no stray line-feed.
    <Test>
    Public Sub GenerationDetailsListsEachLineOfTheExplanation()
        StartBehindLicenceCheck()
        Dim Explanation As New System.Text.StringBuilder
        Explanation.Append(vbCr & "Number of Pumps in Composite Curve = 2")
        Explanation.Append(vbCr & "Pump Relationship: Parallel")
        Explanation.AppendLine()
        Explanation.Append(vbCr & "PLOTTING SYSTEM CURVE" & vbCr)
        Explanation.Append(vbCr & "Note that all Pumps below are set to Fixed Flows.")
        FORMGraph.GenerationDetails = Explanation.ToString()
        Dim Rows As String() = Nothing
        Dim Log = RunWithDialogs(Sub() FORMGraph.tb_gr_GenerationDetails.PerformClick(),
            Function(F As Form)
                Dim Info = TryCast(F, General_Info_Form)
                If Info Is Nothing Then Return False
                Rows = Info.LST_Info.Items.Cast(Of AFTListItem)().Select(Function(I) I.Name).ToArray()
                Info.Close()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Rows, [Is].EqualTo({"Number of Pumps in Composite Curve = 2", "Pump Relationship: Parallel", "", "PLOTTING SYSTEM CURVE", "", "Note that all Pumps below are set to Fixed Flows."}))
    End Sub

    ' A profile along two pipes that both point away from the middle junction (J2 -> P1 ->
    ' J1, J2 -> P2 -> J3) with no flow, J1 and J3 both at 100 psia: the path runs through P1 against
    ' its direction and on through P2, 1500 ft in all, and the graph is made.
    <Test>
    Public Sub ProfileGraphFollowsANoFlowPathAgainstAPipesDirection()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 2, 400, 200), [Is].Empty)
        AddAssignedPressure(Api, 3, 700, 200, "100")
        AddPipe(Api, 1, 2, 1, "1000")
        AddPipe(Api, 2, 2, 3, "500")
        Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
        RunToCompletion("NoFlowPath")
        Dim Profile = ShowProfile("Pressure Static", False, 2).Series.Cast(Of DevExpress.XtraCharts.Series).Single()
        Assert.That(Profile.Points.Cast(Of DevExpress.XtraCharts.SeriesPoint).Max(Function(P) P.NumericalArgument), [Is].EqualTo(1500).Within(0.1).Percent)
    End Sub

    ' SolutionProgress_Form.vb: Pause in the progress window (or the API's pause) offers
    ' View Output, Workspace and Graphs, to look at the results so far.
    <Test>
    Public Sub PauseOffersTheResultsSoFar()
        StartBehindLicenceCheck()
        Using Progress As New SolutionProgress_Form
            Progress.APIPause()
            Assert.That({Progress.BTN_ViewOutput.Enabled, Progress.BTN_ViewWorkspace.Enabled, Progress.BTN_ViewGraphs.Enabled}, Has.All.True)
        End Using
    End Sub

End Class
