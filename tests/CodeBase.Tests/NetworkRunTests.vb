Imports System.Windows.Forms

''' <summary>
''' Runs of models beyond one pipe, built with the program's API on the workspace and the
''' junctions' property windows, run through the Run command from behind the licence check
''' (SolverStart in SteadyRunTests.vb): a branching gas network, and the transient run.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class NetworkRunTests

    Private Api As AFTAPI.AFTAPIService

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' Analysis > Transient, then Analysis > Transient Control: the run from 0 to StopTime in steps of TimeStep,
    ' in seconds unless other time and time-step units are given.
    Private Shared Sub SetTransientTimes(ByVal StopTime As String, ByVal TimeStep As String, Optional ByVal TimeUnits As String = Nothing, Optional ByVal TimeStepUnits As String = Nothing)
        FORMMDI.tb_Analysis_Transient.PerformClick()
        Assert.That(FORMMDI.AnalysisType, [Is].EqualTo(analysisTypeEnum.analysisTypeTransientXTS))
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_TransientControl.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                Dim UC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_TransientDurationUC_Fathom)().First()
                If TimeUnits IsNot Nothing Then Assert.That(Change_ComboBox_ListIndex(UC.CMB_TimeUnits, TimeUnits), [Is].True)
                UC.TXT_StartTime.Text = "0"
                UC.TXT_StopTime.Text = StopTime
                If TimeStepUnits IsNot Nothing Then Assert.That(Change_ComboBox_ListIndex(UC.CMB_TimeStepUnits, TimeStepUnits), [Is].True)
                UC.TXT_TimeStepSize.Text = TimeStep
                CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
    End Sub

    ' Graph Results, XTS page: one object (by tag) of a type, one parameter against time, with no
    ' message or unit window; the object is unticked again for the next graph.
    Private Shared Function XTSCurve(ByVal ObjType As ComponentData.objtypesEnum, ByVal Tag As Integer, ByVal Parameter As String) As Dictionary(Of Double, Double)
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.SetActiveForm(FormGraphTabber)
                                     With FORMGraphData
                                         .tab_Specs.SelectedTabPage = .tab_XTS
                                         .cmb_XTSTypes.SelectedIndex = .cmb_XTSTypes.RENVEVIAListGetIndex(ObjType)
                                         .chklst_XTSObjects.SetItemChecked(.chklst_XTSObjects.RENVEVIAListGetIndex(Tag), True)
                                         Dim Par = .cmb_XTSParameterY.Items.Cast(Of AFTListItem)().First(Function(It) It.Name = Parameter).Value
                                         For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In .tvw_XTSParameters.tvw_Params.Nodes
                                             Node.SetValue(.tvw_XTSParameters.clParameter, Par)
                                         Next
                                         Assert.That(.GenerateNewGraph(True), [Is].True, String.Join(" | ", FORMGraph.ErrorMessages.Cast(Of Object)))
                                         .chklst_XTSObjects.SetItemChecked(.chklst_XTSObjects.RENVEVIAListGetIndex(Tag), False)
                                     End With
                                 End Sub, Nothing)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Log.Shown.OfType(Of General_RadioButtons_Form), [Is].Empty, "a unit conversion window")
        Dim Points As New Dictionary(Of Double, Double)
        For Each P As DevExpress.XtraCharts.SeriesPoint In FORMGraph.GetGraphs()(0).GRA_Data.Series(0).Points
            Points(P.NumericalArgument) = P.Values(0)
        Next
        Return Points
    End Function

    ' J1 100 psia -> P1 (1000 ft) -> branch J2 -> P2 (500 ft) -> J3 90 psia and P3 (800 ft)
    ' -> J4 85 psia, air at 70 deg. F. By hand (isothermal Darcy-Weisbach with Colebrook, stagnation
    ' pressures at the junctions): 90.26 psia at J2, 2.552 = 0.548 + 2.004 lbm/s.
    <Test>
    Public Sub BranchNetworkAgreesWithHandCalculation()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 2, 400, 200), [Is].Empty)
        AddAssignedPressure(Api, 3, 700, 100, "90")
        AddAssignedPressure(Api, 4, 700, 300, "85")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "500")
        AddPipe(Api, 3, 2, 4, "800")
        Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
        RunToCompletion("BranchNetwork")
        Dim Flows = {2.552, 0.548, 2.004}
        For Pipe As Integer = 1 To 3
            Assert.That(OutputValue(Api.AFTAPIGetPipeOutputValue(Pipe, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")), [Is].EqualTo(Flows(Pipe - 1)).Within(0.5).Percent, "P" & Pipe)
        Next
        Assert.That(OutputValue(Api.AFTAPIGetJunctionCommonOutputValue(2, AFTAPIParameters.APIParamJunctionCommonOutput.PressureStagnationInlet, "psia")), [Is].EqualTo(90.26).Within(0.5).Percent)
    End Sub

    ' J1 100 psia -> P1 (2000 ft) -> branch J2 -> P2 (500 ft) -> J3 90 psia, and P3 (100 ft) drawn
    ' from J2 to J4 at 99 psia, so that P3's flow runs against its drawing (negative) and is larger
    ' than P1's. A colour map of mass flow shown as absolute values (Graphics.ColorMapInfo.vb,
    ' RefreshMaxMinValues) starts at 0, so P1's smaller flow falls in a band (it started at P3's
    ' magnitude).
    <Test>
    Public Sub AbsoluteColorMapOfFlowsBothWaysStartsAtZero()
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.BRANCH, 2, 400, 200), [Is].Empty)
        AddAssignedPressure(Api, 3, 700, 100, "90")
        AddAssignedPressure(Api, 4, 700, 300, "99")
        AddPipe(Api, 1, 1, 2, "2000")
        AddPipe(Api, 2, 2, 3, "500")
        AddPipe(Api, 3, 2, 4, "100")
        Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
        RunToCompletion("AbsoluteColorMap")
        Dim P1 = OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
        Dim P3 = OutputValue(Api.AFTAPIGetPipeOutputValue(3, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
        Assert.That(P3, [Is].LessThan(-Math.Abs(P1)), "P3's lbm/s against its drawing, beyond P1's")
        Dim Map As New Graphics.ColorMapInfo With {.Group = ComponentData.OutputParamGroupEnum.paramGroupPipe, .Units = "lbm/sec", .DisplayAbsValue = True,
            .ParamID = AFTAPIParameters.APIParamPipeOutputEquivalentInternalId(AFTAPIParameters.APIParamPipeOutput.MassFlowRate)}
        Map.RefreshMaxMinValues()
        Assert.That(Map.Min, [Is].EqualTo(0), "lbm/s at the map's low end")
        Assert.That(Map.Max, [Is].GreaterThanOrEqualTo(Math.Abs(P3)), "lbm/s at the map's high end")
    End Sub

    ' A transient run (the XTS module; the test stands in for the module check-out) of
    ' J1 100 psia -> P1 -> valve J2 (Cv 500), closing from 2 s to 4 s to 2 % of its Cv -> P2 -> J3
    ' 90 psia, 0 to 4 s in steps of 1 s; the pressure at the valve, graphed against time on Graph
    ' Results, rises after the closure from the run's 93.5 psia towards J1's 100 psia. (Shut to 0 %, each
    ' step after the closure takes some 500 flow iterations, near half a minute.)
    <Test>
    Public Sub TransientValveClosureRaisesPressureAtValve()
        Api = NewAirModel()
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            AddAssignedPressure(Api, 1, 100, 200, "100")
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 2, 400, 200), [Is].Empty)
            AddAssignedPressure(Api, 3, 700, 200, "90")
            AddPipe(Api, 1, 1, 2, "1000")
            AddPipe(Api, 2, 2, 3, "500")
            Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
            SetTransientTimes("4", "1")
            ' The valve's window: its transient in % of the steady Cv against absolute time.
            FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(2)
            Dim Cancel As Boolean
            Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                Function(F)
                    Dim VForm = TryCast(F, Valve_Form)
                    If VForm Is Nothing Then Return False
                    VForm.OPT_Loss_CvConstant.Checked = True
                    VForm.TXT_Loss.Text = "500"
                    VForm.TXT_xt.Text = "0.7"
                    VForm.OPT_AbsoluteTransient_Relative.Checked = True
                    VForm.OPT_StartTransient_Time.Checked = True
                    With VForm.GRD_TransientData_FirstTransient
                        If .Rows < 4 Then .Rows = 4
                        Dim Rows = {({"0", "100", "100"}), ({"2", "100", "100"}), ({"4", "2", "100"})}
                        For R = 0 To 2
                            For C = 0 To 2
                                .TextMatrix(R + 1, C + 1) = Rows(R)(C)
                            Next
                        Next
                    End With
                    VForm.BTN_OK.PerformClick()
                    Return True
                End Function)
            Assert.That(Log.Messages, [Is].Empty)
            RunToCompletion("TransientValve")
            Assert.That(IO.File.Exists(ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath))
            ' Graph Results: the XTS page, general junctions, J2, its stagnation pressure against time.
            Dim Pressure = XTSCurve(ComponentData.objtypesEnum.objtypeJctTransient, 2, "Pressure Stagnation Inlet")
            Dim Before = Pressure.Where(Function(P) P.Key <= 2).Max(Function(P) P.Value)
            Dim After = Pressure.Where(Function(P) P.Key >= 4).Min(Function(P) P.Value)
            Assert.That(After, [Is].GreaterThan(Before + 5), "psia at J2 before and after the closure")
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

    ' A transient run (XTS, as above) of J1, an assigned flow set in its window (2 lbm/s of
    ' air at 70 deg. F, Inflow; transient Relative against time: 100 % to 1 s, rising to 150 % at
    ' 3 s) -> P1 (1000 ft) -> J2 90 psia, 0 to 5 s in steps of 0.5 s. By hand (isothermal
    ' Darcy-Weisbach with Colebrook, f 0.0172 and 0.0169): J1 96.2 psia stagnation at 2 lbm/s,
    ' 103.2 psia at 3 lbm/s. P1's flow and J1's pressure on Graph Results' XTS page stay those of an
    ' inflow (an Outflow member of 0 took the inflow for an outflow: -3 lbm/s, J1 falling to 74 psia).
    <Test>
    Public Sub TransientAssignedInflowStaysInflow()
        Api = NewAirModel()
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.FLOW_KNOWN, 1, 100, 200), [Is].Empty)
            AddAssignedPressure(Api, 2, 500, 200, "90")
            AddPipe(Api, 1, 1, 2, "1000")
            SetTransientTimes("5", "0.5")
            FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(1)
            Dim Cancel As Boolean
            Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                Function(F)
                    Dim J = TryCast(F, AssignedFlow_Form)
                    If J Is Nothing Then Return False
                    AnswerNested(Sub()
                                     J.cTXT_Elevation.Text = "0"
                                     J.CMB_Fluid.SelectedIndex = 0
                                     J.OPT_Flow_Mass.Checked = True
                                     Assert.That(Change_ComboBox_ListIndex(J.CMB_FlowUnits, "lbm/sec"), [Is].True)
                                     TypeInto(J.TXT_Flow, "2")
                                     J.OPT_Location_Inflow.Checked = True
                                     Assert.That(Change_ComboBox_ListIndex(J.CMB_TemperatureUnits, "deg. F"), [Is].True)
                                     TypeInto(J.TXT_Temperature, "70")
                                     J.OPT_AbsoluteTransient_Relative.Checked = True
                                     J.OPT_StartTransient_Time.Checked = True
                                     Dim Rows = {({"0", "100", "100"}), ({"1", "100", "100"}), ({"3", "150", "100"})}
                                     With J.GRD_TransientData_FirstTransient
                                         If .Rows < 4 Then .Rows = 4
                                         For R = 0 To 2
                                             For C = 0 To 2
                                                 .TextMatrix(R + 1, C + 1) = Rows(R)(C)
                                             Next
                                         Next
                                     End With
                                     J.BTN_OK.PerformClick()
                                 End Sub)
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            RunToCompletion("TransientAssignedFlow")
            Dim Flow = XTSCurve(ComponentData.objtypesEnum.objtypePipeTransient, 1, "Mass Flow Rate")
            Assert.That({Flow(0), Flow(0.5), Flow(1)}, [Is].All.EqualTo(2).Within(0.1).Percent, "lbm/s in P1 to 1 s")
            Assert.That(Flow(5), [Is].EqualTo(3).Within(1).Percent, "lbm/s in P1 at 5 s")
            Dim Pressure = XTSCurve(ComponentData.objtypesEnum.objtypeJctTransient, 1, "Pressure Stagnation Inlet")
            Assert.That(Pressure(0), [Is].EqualTo(96.2).Within(1).Percent, "psia at J1 at 0 s")
            Assert.That(Pressure(5), [Is].EqualTo(103.2).Within(1).Percent, "psia at J1 at 5 s")
            ' J1's own net flow, graphed in lbm/sec (the units the parameter's row is given).
            Dim Net = XTSCurve(ComponentData.objtypesEnum.objtypeJctTransient, 1, "Mass Flow Rate Net At Junction")
            Assert.That(FORMGraphData.tvw_XTSParameters.GetGraphs(True)(0).Y1Units, [Is].EqualTo("lbm/sec"))
            Assert.That({Math.Abs(Net(0)), Net(5) / Net(0)}, [Is].EqualTo({2, 1.5}).Within(1).Percent, "J1's net lbm/s at 0 s and its rise to 5 s")
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

    ' A repeating transient (a junction's Repeat Transient) reads its table at the run time's
    ' remainder on the table's span (SolveMod.CreateLegsAndPipeHTOutput.vb): a table of 0 to 2 s is read at 0 s after two
    ' whole spans (4 s) and after three (6 s) alike, and at 1 s after 7 s.
    <Test>
    Public Sub RepeatingTransientStartsAgainAfterEachWholeSpan()
        StartBehindLicenceCheck()
        Dim Table As New RawDataSet With {.MinXSolver = 0, .MaxXSolver = 2}
        Assert.That({GetLocalTransientTime(4, Table, True), GetLocalTransientTime(6, Table, True), GetLocalTransientTime(7, Table, True)},
                    [Is].EqualTo({0, 0, 1}).Within(0.0001))
    End Sub

    ' A transient run timed in minutes (XTS, as above) of J1 100 psia -> P1 (1000 ft) -> J2
    ' 90 psia, 0 to 0.05 min in steps of 1 s. On Graph Results' XTS page a user-specified time range
    ' starts out as the run's own, 0 to 3 s (not its 3 s taken again as minutes, 180 s).
    <Test>
    Public Sub XTSUserTimeRangeStartsAsTheRunTimedInMinutes()
        Api = NewAirModel()
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            AddAssignedPressure(Api, 1, 100, 200, "100")
            AddAssignedPressure(Api, 2, 500, 200, "90")
            AddPipe(Api, 1, 1, 2, "1000")
            SetTransientTimes("0.05", "1", "minutes", "seconds")
            RunToCompletion("TransientMinutes")
            Dim Range As String = Nothing
            Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.SetActiveForm(FormGraphTabber)
                                     With FORMGraphData
                                         .tab_Specs.SelectedTabPage = .tab_XTS
                                         Assert.That(Change_ComboBox_ListIndex(.cmb_XTSXUnits, "seconds"), [Is].True)
                                         .opt_XTSTimeRange_AllTimes.Checked = True
                                         .opt_XTSTimeRange_UserSpecified.Checked = True
                                         Range = .txt_XTSTimeRangeStart.Text & " to " & .txt_XTSTimeRangeStop.Text
                                     End With
                                 End Sub, Nothing)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Log.Messages, [Is].Empty)
            Assert.That(Range, [Is].EqualTo("0 to 3"), "seconds")
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

    ' A transient run (XTS, as above) of J1 100 psia -> P1 (1000 ft) -> J2 90 psia, 0 to 4 s in
    ' steps of 1 s; then, on Graph Results' XTS page, P1 with a user-specified time range of 1 to
    ' 3 s is saved (GraphParamsSave), the page is changed (P1 unticked, 0 to 4 s), and the saved
    ' graph is loaded back (GraphParamsLoad, as the Graph List loads a saved graph). Returns P1's
    ' tick and the time range after the load.
    Private Function XTSGraphSavedAndLoadedBack() As String
        Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        SetTransientTimes("4", "1")
        RunToCompletion("TransientTimeRange")
        Dim Shown As String = Nothing
        Dim Log = RunWithDialogs(Sub()
                                     FORMMDI.SetActiveForm(FormGraphTabber)
                                     With FORMGraphData
                                         .tab_Specs.SelectedTabPage = .tab_XTS
                                         .cmb_XTSTypes.SelectedIndex = .cmb_XTSTypes.RENVEVIAListGetIndex(ComponentData.objtypesEnum.objtypePipeTransient)
                                         Dim P1 As Integer = .chklst_XTSObjects.RENVEVIAListGetIndex(1)
                                         Dim OldRange = {.txt_XTSTimeRangeStart.Text, .txt_XTSTimeRangeStop.Text}, OldAll = .opt_XTSTimeRange_AllTimes.Checked
                                         .chklst_XTSObjects.SetItemChecked(P1, True)
                                         .opt_XTSTimeRange_UserSpecified.Checked = True
                                         .txt_XTSTimeRangeStart.Text = "1"
                                         .txt_XTSTimeRangeStop.Text = "3"
                                         Dim Saved As String = .GraphParamsSave()
                                         .chklst_XTSObjects.SetItemChecked(P1, False)
                                         .txt_XTSTimeRangeStart.Text = "0"
                                         .txt_XTSTimeRangeStop.Text = "4"
                                         .GraphParamsLoad(Saved)
                                         Shown = "P1 " & .chklst_XTSObjects.GetItemChecked(P1) & ", " & .txt_XTSTimeRangeStart.Text & " to " & .txt_XTSTimeRangeStop.Text
                                         .chklst_XTSObjects.SetItemChecked(P1, False)
                                         ' Later tests see the page's boxes as they were.
                                         .txt_XTSTimeRangeStart.Text = OldRange(0)
                                         .txt_XTSTimeRangeStop.Text = OldRange(1)
                                         If OldAll Then .opt_XTSTimeRange_AllTimes.Checked = True
                                     End With
                                 End Sub, Nothing)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Return Shown
    End Function

    ' A saved XTS graph loaded back (above) ticks its pipe again (the saved object number was
    ' looked up as an item name, not found, and the load stopped there) and shows its
    ' user-specified time range, 1 to 3 s, again (the times went into the pump vs. system page's
    ' flow boxes; the XTS boxes kept 0 to 4 s).
    <Test>
    Public Sub XTSGraphLoadRestoresItsObjectsAndUserTimeRange()
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            Dim Shown As String = XTSGraphSavedAndLoadedBack()
            Assert.That(Shown, Does.StartWith("P1 True,"))
            Assert.That(Shown, Does.EndWith(", 1 to 3"))
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

    ' A transient run (XTS) of J1 100 psia -> P1 (500 ft) -> J2, a heat exchanger (K 1, heat rate
    ' 10 Btu/s) -> P2 (500 ft) -> J3 90 psia, 0 to 2 s in steps of 1 s: the heat exchanger's
    ' accumulated energy, a total, reads in kJ, an energy unit, with no unit window (it was scaled
    ' by the heat-rate factors, which know no energy unit and open the unit conversion window).
    <Test>
    Public Sub HeatExchangerAccumulatedEnergyTakesEnergyUnits()
        Api = NewAirModel()
        Dim OldXTS = XTSEnabled
        XTSEnabled = True
        Try
            AddAssignedPressure(Api, 1, 100, 200, "100")
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.HEAT_EXCH, 2, 400, 200), [Is].Empty)
            AddAssignedPressure(Api, 3, 700, 200, "90")
            AddPipe(Api, 1, 1, 2, "500")
            AddPipe(Api, 2, 2, 3, "500")
            Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
            Assert.That(Api.AFTAPISetHeatExchangerValue(2, AFTAPIParameters.APIParamJunctionHeatExchangerInput.LossValue, "1"), Does.Contain("<error>None</error>"))
            Assert.That(Api.AFTAPISetHeatExchangerValue(2, AFTAPIParameters.APIParamJunctionHeatExchangerInput.HeatRate, "10", "Btu/s"), Does.Contain("<error>None</error>"))
            SetTransientTimes("2", "1")
            RunToCompletion("TransientHeatExchanger")
            Dim Result As String = Nothing
            Dim Log = RunWithDialogs(Sub() Result = Api.AFTAPIGetHeatExchangerOutputValue(2, AFTAPIParameters.APIParamJunctionHeatExchangerOutput.EnergyAcc, "kJ"),
                                     Function(F As Form)
                                         If Not TypeOf F Is General_RadioButtons_Form Then Return False
                                         F.Close()
                                         Return True
                                     End Function)
            Assert.That(Log.Shown.OfType(Of General_RadioButtons_Form), [Is].Empty, "a unit conversion window")
            Assert.That(Result, Does.Contain("<units>kJ</units>").And.Contain("<error>None</error>"))
        Finally
            XTSEnabled = OldXTS
        End Try
    End Sub

End Class
