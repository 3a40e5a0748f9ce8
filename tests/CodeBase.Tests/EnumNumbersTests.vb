''' <summary>
''' The codes the solver reads are the ones the model, the fluid panel and the model file write:
''' fluid library source and fluid type, junction types, pipe ends, a new model's
''' defaults. Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class EnumNumbersTests

    <TearDown>
    Public Sub NewModelAfter()
        IgnoreTPLimits = False
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        FORMMDI.MNU_FileNew()
    End Sub

    ''' <summary>
    ''' A new model drawn through the program's API: assigned pressure 1, a junction of the given
    ''' type 2 and assigned pressure 3, joined by pipes 1 (1 to 2) and 2 (2 to 3), connected as the
    ''' Run command connects them. Returns the middle junction's index.
    ''' </summary>
    Private Shared Function BuildTwoPipeModel(ByVal MiddleType As JunctionTypeEnum) As Integer
        Dim Api As New AFTAPI.AFTAPIService
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(MiddleType, 2, 300, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 3, 500, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(2, 2, 3), [Is].Empty)
        AutoConnectAll(False)
        Return JctTagRegister.GetObjIndexFromTag(2)
    End Function

    ''' <summary>One project fluid of the given library, as the fluid panel's transfer makes it.</summary>
    Private Shared Sub SetProjectFluid(ByVal Library As FluidDatabase, ByVal Name As String)
        With ComponentData.SystemData
            .NumberOfProjectFluids = 1
            ReDim .ProjectFluid(1)
            .ProjectFluid(1) = New Fluid With {.FluidName = Name, .FluidType = Library}
            .DatabaseSource = Library
        End With
    End Sub

    ' A standard-library fluid as the fluid panel sets it (AS_Fluid_GasUC.TransferFluidData.vb: DatabaseSource and
    ' FluidType from FluidDatabase.AFTStandard), its data set up by the program's own routine for
    ' a fixed-Z air (SetupDemoFluidProps): the solver's compressibility is that Z and its specific
    ' heat the fluid's polynomial, not the Chempak or default branches.
    <Test>
    Public Sub StandardLibraryFluidGivesItsOwnZAndSpecificHeat()
        StartBehindLicenceCheck()
        SetProjectFluid(FluidDatabase.AFTStandard, "Air")
        ComponentData.SystemData.ProjectFluid(1).SpecificHeatCurveFitType = curvefittypeEnums.curvefittypePolynomialFluid
        IgnoreTPLimits = True
        NumberOfPureFluids = 1
        DimArraysToNumFluids()
        SetupDemoFluidProps()
        Assert.That(Z_Fluid(1, 100.0, 530.0, 1.0), [Is].EqualTo(0.7).Within(0.000001))
        Assert.That(CP_Arrow(1, 530.0, 100.0), [Is].EqualTo(0.23878 + 0.000015376 * 530.0).Within(0.000001))
    End Sub

    ' A scenario whose fluid the fluid panel set to Chempak is loaded only after the Chempak
    ' licence check (Scenario.LoadScenario): with no Chempak licence here the load is refused
    ' with its warning. A REFPROP fluid is not taken for a Chempak one.
    <Test>
    Public Sub ChempakFluidIsCheckedForItsLicenceOnLoad()
        StartBehindLicenceCheck()
        SetProjectFluid(FluidDatabase.RefProp, "Methane")
        Assert.That(IsAChempakFluidUsed(ComponentData.SystemData), [Is].False)
        Assert.That(IsARefpropFluidUsed(ComponentData.SystemData), [Is].True)
        SetProjectFluid(FluidDatabase.Chempak, "Methane")
        ComponentData.ScenarioMgr.UpdateCurrentScenario(True)
        Dim Log = RunWithDialogs(Sub() ComponentData.ScenarioMgr.SetScenario(ComponentData.ScenarioMgr.CurrentPathName))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, Has.Some.Contains("uses the Chempak fluid library"))
    End Sub

    ' File > New (tb_File_new through Command_Click) starts a model with constant fluid
    ' properties and with every unit family's preferred unit filled in (LoadUnitPrefDefaults).
    <Test>
    Public Sub NewModelStartsWithConstantPropertiesAndPreferredUnits()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_File_new.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(ComponentData.SystemData.VariableProperties, [Is].EqualTo(CInt(fluidVariablePropertiesEnum.fluidVariablePropertiesConstant)))
        Assert.That(ComponentData.ParameterData.PreferredUnits(44), [Is].Not.Empty)
    End Sub

    ' A branch the workspace made (JunctionTypeEnum.BRANCH) has its losses read from the branch's
    ' own data (AllZeroLossCoefficients, which the pipe join checks): a loss coefficient entered for
    ' one of its pipes makes it lossy, and none makes it lossless.
    <Test>
    Public Sub BranchLossesAreReadFromTheBranch()
        StartBehindLicenceCheck()
        Dim BranchIndex As Integer = BuildTwoPipeModel(JunctionTypeEnum.BRANCH)
        Dim Branch = JctObj(BranchIndex)
        Assert.That(Branch.AllZeroLossCoefficients(True), [Is].True)
        Branch.JBranch.K_In(1) = 0.5
        Branch.JBranch.K_Out(1) = 0.5
        Assert.That(Branch.AllZeroLossCoefficients(True), [Is].False)
    End Sub

    ' A pipe's ends: JctIndexAtPipeEnd gives the upstream junction for the upstream end and the
    ' downstream one for the downstream end, so the force path within one pipe runs from its inlet
    ' junction to its outlet junction (DirectedDiagram).
    <Test>
    Public Sub PipeEndsNameTheirOwnJunctions()
        StartBehindLicenceCheck()
        BuildTwoPipeModel(JunctionTypeEnum.BRANCH)
        Dim Pipe = PipeObj(PipeIndexFromTag(1))
        Assert.That(Pipe.JctIndexAtPipeEnd(PipeEndEnum.UpstreamEnd), [Is].EqualTo(JctTagRegister.GetObjIndexFromTag(1)))
        Assert.That(Pipe.JctIndexAtPipeEnd(PipeEndEnum.DownstreamEnd), [Is].EqualTo(JctTagRegister.GetObjIndexFromTag(2)))
        Dim Path = WorkspaceComparer.GetShortestPathFromSourcePipeToDestinationPipe_Forces(1, 0, 1, 10)
        Assert.That(Path.Item1, [Is].EqualTo({1, 2}))
    End Sub

    ' The window layout (Write_INI_Layout / Read_INI_Layout) stores the primary windows as 1 to 5
    ' (PrimaryWindowEnum); GetPrimaryForm gives the window each number names.
    <Test>
    Public Sub LayoutWindowNumbersNameTheirWindows()
        StartBehindLicenceCheck()
        Dim Expected As New Dictionary(Of PrimaryWindowEnum, Windows.Forms.Form) From {
            {PrimaryWindowEnum.WORKSPACE_WINDOW, FORMWorkspace}, {PrimaryWindowEnum.MODEL_DATA_WINDOW, FORMInput},
            {PrimaryWindowEnum.OUTPUT_WINDOW, FORMOutput}, {PrimaryWindowEnum.GRAPH_RESULTS_WINDOW, FormGraphTabber},
            {PrimaryWindowEnum.VISUAL_REPORT_WINDOW, FORMVisual}}
        For Each Window In Expected
            Dim Found As Windows.Forms.Form = Nothing
            GetPrimaryForm(Window.Key, Found)
            Assert.That(Found, [Is].SameAs(Window.Value), Window.Key.ToString())
        Next
    End Sub

    ' The stored solution method codes (2-7, ComponentData.SolutionInfo.vb) name the same method in the
    ' output's solution-control list and in the solver's set-up: a new model's length march with
    ' Mach number limits (5) is listed as such, the lumped adiabatic method (6) needs no
    ' isothermal temperature and the lumped isothermal one (7) gets its temperature in deg. R.
    <Test>
    Public Sub SolutionMethodCodesNameOneMethodEach()
        StartBehindLicenceCheck()
        Dim List As New Windows.Forms.ListBox
        GeneralSolutionControlInfo(List)
        Assert.That(List.Items.Cast(Of Object).Select(Function(i) i.ToString()), Has.Some.Contains("Length March Solution Method with Mach Number Limits"))
        With ComponentData.SolutionData
            .SolutionMethod = 6
            SolverError = SolverErrorEnum.NO_ERRORS
            SetupSolutionControl()
            Assert.That(SolverError, [Is].EqualTo(SolverErrorEnum.NO_ERRORS))
            .SolutionMethod = 7
            .IsothermalTemperature = 100
            .IsothermalTemperatureUnits = "deg. F"
            SetupSolutionControl()
            Assert.That(.IsothermalTemperatureDegR, [Is].EqualTo(559.67).Within(0.01))
        End With
    End Sub

    ' A valve window shows the codes its junction holds, as the junction's own code writes and
    ' lists them, and writes them back on OK: a check valve's and a relief valve's Kv loss model
    ' (7), a relief valve at an inline exit (3, which takes two pipes), a flow control valve (2).
    <Test>
    Public Sub ValveWindowsShowAndKeepTheirJunctionsCodes()
        StartBehindLicenceCheck()
        Dim Cancel As Boolean
        For Each Kind In {JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.RELIEF_VALVE, JunctionTypeEnum.CONTROL_VALVE}
            Dim Index As Integer = BuildTwoPipeModel(Kind)
            Dim Valve As Object = JctObj(Index).SpecificJunctionType
            If Kind = JunctionTypeEnum.CONTROL_VALVE Then
                Valve.ValveType = 2
            Else
                Valve.LossType = 7
                Valve.LossValueUser = 20
                If Kind = JunctionTypeEnum.RELIEF_VALVE Then Valve.ValveType = 3
            End If
            Dim Checked As Boolean = False
            FORMWorkspace.WorkspaceJctIndex = Index
            Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                Function(F)
                    If TypeOf F Is CheckValve_Form Then
                        Checked = CType(F, CheckValve_Form).OPT_Loss_KvConstant.Checked
                    ElseIf TypeOf F Is ReliefValve_Form Then
                        Checked = CType(F, ReliefValve_Form).OPT_Loss_KvConstant.Checked And CType(F, ReliefValve_Form).OPT_ValveType_InlineExit.Checked
                    ElseIf TypeOf F Is ControlValve_Form Then
                        Checked = CType(F, ControlValve_Form).OPT_ValveType_FCV.Checked
                    Else
                        Return False
                    End If
                    CType(F, Object).BTN_OK.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null, Kind.ToString())
            Assert.That(Checked, [Is].True, Kind.ToString())
            If Kind = JunctionTypeEnum.CONTROL_VALVE Then
                Assert.That(JctObj(Index).JControlValve.ValveType, [Is].EqualTo(2), Kind.ToString())
            Else
                Assert.That(JctObj(Index).SpecificJunctionType.LossType, [Is].EqualTo(7), Kind.ToString())
            End If
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Next
    End Sub

    ' The solver set-up gives a valve with no special condition its own loss value (an open
    ' valve, special condition 2, would take none), and the solver takes that Cv as the user
    ' entered it and converts a Kv (Cv_From_K_Arrow), with no estimate from the flow.
    <Test>
    Public Sub SolverTakesTheValvesOwnCvOrKv()
        StartBehindLicenceCheck()
        Dim Index As Integer = BuildTwoPipeModel(JunctionTypeEnum.VALVE)
        PipeObj(JctObj(Index).PipeIndex(1)).OutputFlowPipe = 1.0
        Dim Estimated As Boolean
        For Each Code In {0, 7}
            JctObj(Index).JValve.LossType = Code
            JctObj(Index).JValve.LossValueUser = 20
            JctObj(Index).JValve.SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady)
            Assert.That(JctObj(Index).JValve.LossValue(diaChangeEnum.diaSolver), [Is].EqualTo(20), Code.ToString())
            Dim Cv As Single = Cv_From_K_Arrow(Index, -1, Estimated)
            Assert.That(Estimated, [Is].False, Code.ToString())
            Assert.That(Cv, [Is].EqualTo(If(Code = 0, 20.0F, Kv_To_Cv(20))).Within(0.001), Code.ToString())
        Next
    End Sub

    ' A valve's transient started by a valve's percent open (50 Percent) reaches the solver as the
    ' fraction 0.5 it compares with (SolveMod.TransientEvents.vb reads the valve in Decimal): the
    ' units enum (UnitsType, UndeclaredEnums.vb) numbered the Percent/Fractional family 101, past
    ' the unit family table, and the solver set-up threw.
    <Test>
    Public Sub ValvePercentOpenEventReachesTheSolverAsAFraction()
        StartBehindLicenceCheck()
        Dim Index As Integer = BuildTwoPipeModel(JunctionTypeEnum.VALVE)
        With JctObj(Index).JValve
            .JctHasEvents = True
            .AbsoluteTime = TransientTypeEnum.TransientTypeSingleEvent
            .EventParameter(0) = eventEnum.eventValvePercentOpen
            .EventFirstObject(0) = 2
            .EventValue(0) = 50
            .EventValueUnits(0) = "Percent"
        End With
        JctObj(Index).SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS)
        Assert.That(JctObj(Index).EventValueSolver(0), [Is].EqualTo(0.5).Within(0.0001))
    End Sub

    ' A valve's transient started by a pipe pressure difference (P1 less P2, 10 kPa in the event's
    ' Pressure Differential units) reaches the solver as 1.450 psi, the pressure base unit the
    ' solver compares the two pipes' pressures in (JunctionCommon.InitialSolverData.vb took the
    ' base unit of a pressure-head family instead, one the unit family table has not).
    <Test>
    Public Sub PipePressureDifferenceEventReachesTheSolverInPsi()
        StartBehindLicenceCheck()
        Dim Index As Integer = BuildTwoPipeModel(JunctionTypeEnum.VALVE)
        With JctObj(Index).JValve
            .JctHasEvents = True
            .AbsoluteTime = TransientTypeEnum.TransientTypeSingleEvent
            .EventParameter(0) = eventEnum.eventPipeDiffPress
            .EventFirstObject(0) = 1
            .EventSecondObject(0) = 2
            .EventValue(0) = 10
            .EventValueUnits(0) = "kPa"
        End With
        JctObj(Index).SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS)
        Assert.That(JctObj(Index).EventValueSolver(0), [Is].EqualTo(1.450377).Within(0.0001))
    End Sub

    ' A flow control valve (type 2) with no special condition keeps its mass flow set-point in
    ' the solver set-up; a closed one (special condition 1) gets none.
    <Test>
    Public Sub FlowControlValveKeepsItsSetPointUnlessClosed()
        StartBehindLicenceCheck()
        Dim Index As Integer = BuildTwoPipeModel(JunctionTypeEnum.CONTROL_VALVE)
        With JctObj(Index).JControlValve
            .ValveType = 2
            .ControlType = 1
            .ControlUnits = "lbm/sec"
            .ControlValue = 10
            For Each Condition In {0, 1}
                JctObj(Index).SpecialConditionSolver = Condition
                .SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady)
                Assert.That(.FlowControlSolver, [Is].EqualTo(If(Condition = 0, 10.0F, 0.0F)).Within(0.001), Condition.ToString())
            Next
        End With
    End Sub

    ' The solver's sound power level check (CheckSoundPowerLevel) reads the junction output it
    ' names (69) and posts its warning as a message type the message manager keeps.
    <Test>
    Public Sub SoundPowerWarningReachesTheMessages()
        StartBehindLicenceCheck()
        Dim Index As Integer = BuildTwoPipeModel(JunctionTypeEnum.BRANCH)
        Dim Shown As Integer = ComponentData.JctOutputParams(69).DisplayStatus
        Try
            ComponentData.JctOutputParams(69).DisplayStatus = 1
            JctObj(Index).SoundPowerLevel = 160
            MessageManager.Clear()
            CheckSoundPowerLevel()
            Assert.That(MessageManager.GetAllMessages(), Has.Some.Contains(JctObj(Index).NumberAndName(True, 1, False)))
        Finally
            ComponentData.JctOutputParams(69).DisplayStatus = Shown
            MessageManager.Clear()
        End Try
    End Sub

    ' A scenario's junction line, rebuilt with no parent as an older model file's scenario is
    ' (Scenario.VRDataSameAsParent.vb: BuildJctScenarioData with ActionType 4, delete), keeps its own data: the
    ' ActionType codes 1 add, 2 update, 3 compare, 4 delete of CommonStrings.CompareDataString.
    <Test>
    Public Sub ScenarioJunctionLineRebuiltWithoutParentKeepsItsData()
        StartBehindLicenceCheck()
        Dim Jct As New JunctionCommon
        Jct.InitializeJctType(JunctionTypeEnum.BRANCH)
        Jct.Name = "Jct seven"
        Jct.Elevation = 12.5F
        Dim Line As String = CStr(Jct.BuildData())
        Dim Rebuilt As String = ComponentData.ScenarioMgr.BuildJctScenarioData(4, "", Line, "")
        Dim Read As New JunctionCommon
        Read.ParseData(Rebuilt)
        Assert.That(Read.Name, [Is].EqualTo("Jct seven"))
        Assert.That(Read.Elevation, [Is].EqualTo(12.5F))
    End Sub

    ' Scenario comparison, the property editor and the Model Data grid read an object's model data
    ' by the codes its list gives (GetMDParamDictionary): a pump's 102 type and 154 slurry derating method
    ' (Pump.MDParamSelection.vb), a new pipe's 41 and 42, shown on the workspace (5) and in the output (-1).
    <Test>
    Public Sub ModelDataCodesReadTheObjectsOwnValues()
        StartBehindLicenceCheck()
        Dim Index = BuildTwoPipeModel(JunctionTypeEnum.PUMP)
        Assert.That(JctObj(Index).GetMDParameterValue(102, JunctionTypeEnum.PUMP), [Is].EqualTo("Comp./Fan Curve"))
        Assert.That(JctObj(Index).GetMDParameterValue(154, JunctionTypeEnum.PUMP), [Is].EqualTo("None - Do Not Derate"))
        Dim Row As New Text.StringBuilder
        JctObj(Index).JPump.FillJctTypeMDGrid(JctObj(Index), 102, Row)
        Assert.That(Row.ToString(), [Is].EqualTo(vbTab & "Comp./Fan Curve"))
        Dim Pipe = PipeObj(PipeIndexFromTag(1))
        Assert.That(Pipe.GetMDParameterValue(MDParameterNames.OnWorkspace), [Is].EqualTo("Shown"))
        Assert.That(Pipe.GetMDParameterValue(MDParameterNames.OnOutput), [Is].EqualTo("Shown"))
    End Sub

    ' A curve pump's NPSH and efficiency curves of XY data, its head curve of coefficients: the property
    ' editor gets each one's own table (Pump.MDParameterValue.vb read the head curve's fit type for both).
    <Test>
    Public Sub PumpCurvesOfXYDataBesideHeadCoefficientsGiveTheirTable()
        StartBehindLicenceCheck()
        Dim Index = BuildTwoPipeModel(JunctionTypeEnum.PUMP)
        Dim Key = ComponentData.RawDataManager.GetNextRawDataRef()
        ComponentData.RawDataManager.CreateRawDataSet(Key)
        With JctObj(Index).JPump
            .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve
            .AddPumpConfig()
            .CurrentConfig = .NumConfigs
            .PumpConfig(.CurrentConfig).RawDataFileName = Key
            .PumpConfig(.CurrentConfig).CurveFitType = PumpCurveFitTypeEnum.Coefficients
            .PumpConfig(.CurrentConfig).NPSHCurveFitType = PumpCurveFitTypeEnum.XYData
            .PumpConfig(.CurrentConfig).EffCurveFitType = PumpCurveFitTypeEnum.XYData
        End With
        For Each ID In {eModelDataIDs.NPSHCurveFitConsts, eModelDataIDs.EffCurveFitConsts}
            Dim Value = JctObj(Index).GetMDParameterValue(ID, JunctionTypeEnum.PUMP)
            Assert.That(Value, [Is].InstanceOf(Of Tuple(Of String, RawDataSet)), ID.ToString())
            Assert.That(CType(Value, Tuple(Of String, RawDataSet)).Item1, [Is].EqualTo("XY-Data"))
        Next
    End Sub

    ' The Model Data grid's check valve row gives each header column one cell (CheckValve.ModelDataGridFill.vb,
    ' FillJctTypeMDGrid, under the columns of CheckValve.ModelDataGridHeaders.vb, LoadJctTypeMDHeader): the swing
    ' check group (139) with its angles set or unset, and the same group for a valve of another
    ' model.
    <Test>
    Public Sub CheckValveModelDataRowFillsEachHeaderColumn()
        StartBehindLicenceCheck()
        Dim Index = BuildTwoPipeModel(JunctionTypeEnum.CHECK_VALVE)
        Dim Valve = JctObj(Index).JCheckValve
        Dim Grid As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Grid.Rows = 1
        Grid.Cols = 60
        Grid.Row = 0
        Dim Columns As Integer = 0
        Valve.LoadJctTypeMDHeader(Grid, Columns, 139)
        Assert.That(Columns, [Is].EqualTo(25))
        Dim Cells = Function() As Integer
                        Dim Row As New Text.StringBuilder
                        Valve.FillJctTypeMDGrid(JctObj(Index), 139, Row)
                        Return Row.ToString().Count(Function(C) C = vbTab)
                    End Function
        Valve.ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck
        Valve.LeverAngle = 30
        Valve.ThetaMin = 5
        Valve.ThetaMax = 80
        Assert.That(Cells(), [Is].EqualTo(Columns), "swing check, angles set")
        Valve.LeverAngle = -999
        Valve.ThetaMin = -1
        Valve.ThetaMax = -1
        Assert.That(Cells(), [Is].EqualTo(Columns), "swing check, angles unset")
        Valve.ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional
        Assert.That(Cells(), [Is].EqualTo(Columns), "traditional")
    End Sub

    ' The Model Data grid's tank row (Tank.ModelDataGrid.vb, FillJctTypeMDGrid) with the transient
    ' module on: the heat units (135) have no value beside them, and take one cell whether given or
    ' not, so the columns after them stay in place.
    <Test>
    Public Sub TankHeatUnitsTakeOneModelDataCellGivenOrNot()
        StartBehindLicenceCheck()
        Dim Index = BuildTwoPipeModel(JunctionTypeEnum.TANK)
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            Dim Cells = Function(Units As String) As Integer
                            JctObj(Index).JTank.FiniteTankHeat_Units = Units
                            Dim Row As New Text.StringBuilder
                            JctObj(Index).JTank.FillJctTypeMDGrid(JctObj(Index), 135, Row)
                            Return Row.ToString().Count(Function(C) C = vbTab)
                        End Function
            Assert.That({Cells("Btu/s"), Cells("None")}, [Is].EqualTo({1, 1}))
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

    ' A pipe's geometry code picks how its sizes give its flow diameter (IDChange): a non-cylindrical
    ' pipe (2) of 2 sq. ft flow area and 6 ft wetted perimeter has the hydraulic diameter 4A/P.
    <Test>
    Public Sub NonCylindricalPipeTakesItsHydraulicDiameter()
        StartBehindLicenceCheck()
        Dim Pipe As New Pipe_Cls
        Pipe.Geometry = 2
        Pipe.NonCylinderDimension1 = 2
        Pipe.NonCylinderDimension1Units = "feet2"
        Pipe.NonCylinderDimension2 = 6
        Pipe.NonCylinderDimension2Units = "feet"
        Pipe.IDUnits = "feet"
        Assert.That(Pipe.IDFeet(diaChangeEnum.diaInput), [Is].EqualTo(4 * 2 / 6).Within(0.0001))
    End Sub

    ' The long-array sort's order codes: the default, sortAscending, puts the smallest first and
    ' sortDescending the largest (the array is sorted from index 1 to Size).
    <Test>
    Public Sub LongArraySortOrderCodesSortTheirWay()
        StartBehindLicenceCheck()
        Dim Up() As Integer = {0, 30, 10, 20}
        Dim Down() As Integer = {0, 10, 30, 20}
        CommonSort.Sort_Long_Array(Up, 3)
        CommonSort.Sort_Long_Array(Down, 3, sortEnum.sortDescending)
        Assert.That(Up, [Is].EqualTo({0, 10, 20, 30}), "ascending")
        Assert.That(Down, [Is].EqualTo({0, 30, 20, 10}), "descending")
    End Sub

    ' A junction window shows the cost option its junction holds as the window's OK writes it (0
    ' not included, 2 cost report only, 3 all): with automated sizing in use, a 2 opens on cost
    ' report only; without it, the control valve shows a 3 as cost report only and the orifice a 0
    ' as not included.
    <Test>
    Public Sub JunctionWindowsShowTheirCostReportOnlyCode()
        StartBehindLicenceCheck()
        Dim Cases = {
            (JunctionTypeEnum.CHECK_VALVE, 2, True, "CostReportOnly"), (JunctionTypeEnum.BRANCH, 2, True, "CostReportOnly"),
            (JunctionTypeEnum.ELBOW, 2, True, "CostReportOnly"), (JunctionTypeEnum.RELIEF_VALVE, 2, True, "CostReportOnly"),
            (JunctionTypeEnum.HEAT_EXCH, 2, True, "CostReportOnly"), (JunctionTypeEnum.TEE_AND_WYE, 2, True, "CostReportOnly"),
            (JunctionTypeEnum.CONTROL_VALVE, 3, False, "CostReportOnly"), (JunctionTypeEnum.ORIFICE, 0, False, "DoNotInclude")}
        Try
            Dim Cancel As Boolean
            For Each C In Cases
                Dim Kind As JunctionTypeEnum = C.Item1
                ANSEnabled = C.Item3
                FORMMDI.APS_ANS_SizingMode = If(C.Item3, aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork, aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable)
                Dim Index As Integer = BuildTwoPipeModel(Kind)
                If Kind = JunctionTypeEnum.RELIEF_VALVE Then JctObj(Index).JReliefValve.ValveType = ReliefValveTypeConstants.Internal
                If Kind = JunctionTypeEnum.HEAT_EXCH Then JctObj(Index).JHeatExch.OptimizeFlag = C.Item2 Else JctObj(Index).SpecificJunctionType.OptimizeFlag = C.Item2
                Dim Shown As String = "none"
                FORMWorkspace.WorkspaceJctIndex = Index
                Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                    Function(F)
                        If Not {"CheckValve_Form", "Branch_Form", "Bend_Form", "ReliefValve_Form", "HeatExchanger_Form", "TeeWye_Form", "ControlValve_Form", "Orifice_Form"}.Contains(F.GetType().Name) Then Return False
                        Dim Window As Object = F
                        For Each Opt In CType(Window.FRM_Sizing, Windows.Forms.Control).Controls.OfType(Of Windows.Forms.RadioButton)()
                            If Opt.Checked Then Shown = Opt.Name
                        Next
                        Window.BTN_Cancel.PerformClick()
                        Return True
                    End Function)
                Assert.That(Log.Failure, [Is].Null, Kind.ToString())
                Assert.That(Shown, [Is].EqualTo("OPT_IncludeCost_" & C.Item4), Kind.ToString())
                ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            Next
        Finally
            ANSEnabled = False
            FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
        End Try
    End Sub

End Class
