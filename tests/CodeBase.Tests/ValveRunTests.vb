''' <summary>
''' Runs through a valve, a control valve and a compressor: J1 100 psia -> P1 500 ft -> J2
''' -> P2 500 ft -> J3, air at 70 deg. F, 4 in pipes of steel's roughness, J2 set up in its property
''' window (JunctionWindows in JunctionWindowTests.vb), Analysis > Run from behind the licence check
''' (SolverStart in SteadyRunTests.vb).
''' Hand calculations: isothermal Darcy-Weisbach with Colebrook in each pipe, stagnation pressures
''' at the assigned-pressure junctions.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ValveRunTests

    Private Api As AFTAPI.AFTAPIService

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    Private Function PipeValue(ByVal Pipe As Integer, ByVal Parameter As AFTAPIParameters.APIParamPipeOutput, ByVal Units As String) As Double
        Return OutputValue(Api.AFTAPIGetPipeOutputValue(Pipe, Parameter, Units))
    End Function

    Private Function J2Value(ByVal Parameter As AFTAPIParameters.APIParamJunctionCommonOutput, ByVal Units As String) As Double
        Return OutputValue(Api.AFTAPIGetJunctionCommonOutputValue(2, Parameter, Units))
    End Function

    ''' <summary>J2 a valve of Cv 150 and xT 0.72, J3 90 psia, run.</summary>
    Private Sub RunValveModel()
        Api = ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Valve_Form)(Sub(F)
                                                           F.OPT_Loss_CvConstant.Checked = True
                                                           TypeInto(F.TXT_Loss, "150")
                                                           TypeInto(F.TXT_xt, "0.72")
                                                       End Sub, Log), [Is].True)
        RunToCompletion("ValveRun")
    End Sub

    ' The valve's flow through the junction is the flow its pipes carry (the valve was
    ' taken for closed: its "pressure defined" status was the closed status's number).
    ' By the ISA gas-valve formula, Cv 150 and xT 0.72 pass 2.362 lbm/s here.
    <Test>
    Public Sub ValveJunctionFlowIsItsPipesFlow()
        RunValveModel()
        Dim PipeFlow = PipeValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")
        Assert.That(PipeFlow, [Is].EqualTo(2.362).Within(0.5).Percent)
        Assert.That(J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.MassFlowRateThroughJunction, "lbm/sec"), [Is].EqualTo(PipeFlow).Within(0.01).Percent)
    End Sub

    ' File > New leaves no row of the run behind in the Output window's junction
    ' tables, the valve's own table among them.
    <Test>
    Public Sub NewModelLeavesNoValveRow()
        RunValveModel()
        Assert.That(FORMOutput.GRDLST_JunctionOutput(JunctionTypeEnum.VALVE).Rows, [Is].GreaterThan(1))
        NewModelClearingOutput()
        Assert.That(FORMOutput.GRDLST_JunctionOutput(JunctionTypeEnum.VALVE).Rows, [Is].EqualTo(1))
        Assert.That(FORMOutput.GRDLST_JunctionOutput(0).Rows, [Is].EqualTo(1))
    End Sub

    ' A pressure-reducing valve holding 70 psia (stagnation) at its outlet, J3 60 psia.
    ' By hand: P2 takes 3.019 lbm/s from 70 psia stagnation (69.64 static) to J3's 60 psia; that flow
    ' through P1 from J1's 100 psia leaves 93.05 psia static at the valve's inlet.
    <Test>
    Public Sub ControlValveHoldsItsSetPressure()
        Api = ModelWithJunction(JunctionTypeEnum.CONTROL_VALVE, "60")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of ControlValve_Form)(Sub(F)
                                                                  F.OPT_ValveType_PRV.Checked = True
                                                                  F.OPT_Stagnation_Stagnation.Checked = True
                                                                  TypeInto(F.TXT_Control, "70")
                                                              End Sub, Log), [Is].True)
        RunToCompletion("ControlValveRun")
        Assert.That(J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.PressureStagnationOutlet, "psia"), [Is].EqualTo(70).Within(0.1).Percent)
        Assert.That(PipeValue(2, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(3.019).Within(0.5).Percent)
        Assert.That(PipeValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(3.019).Within(0.5).Percent)
        Assert.That(PipeValue(1, AFTAPIParameters.APIParamPipeOutput.PressureStaticOutlet, "psia"), [Is].EqualTo(93.05).Within(0.5).Percent)
    End Sub

    ' The same valve with its set point taken as static (the window's "Static"
    ' option). By hand: P2 takes 3.080 lbm/s from 70 psia static to J3's 60 psia; that flow through
    ' P1 from J1's 100 psia leaves 92.75 psia static at the valve's inlet.
    <Test>
    Public Sub ControlValveHoldsItsStaticSetPressure()
        Api = ModelWithJunction(JunctionTypeEnum.CONTROL_VALVE, "60")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of ControlValve_Form)(Sub(F)
                                                                  F.OPT_ValveType_PRV.Checked = True
                                                                  F.OPT_Stagnation_Static.Checked = True
                                                                  TypeInto(F.TXT_Control, "70")
                                                              End Sub, Log), [Is].True)
        RunToCompletion("ControlValveStaticRun")
        Assert.That(PipeValue(2, AFTAPIParameters.APIParamPipeOutput.PressureStaticInlet, "psia"), [Is].EqualTo(70).Within(0.1).Percent)
        Assert.That(PipeValue(2, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(3.08).Within(0.5).Percent)
        Assert.That(PipeValue(1, AFTAPIParameters.APIParamPipeOutput.PressureStaticOutlet, "psia"), [Is].EqualTo(92.75).Within(0.5).Percent)
    End Sub

    ' A compressor with a fixed 20 psid rise, J3 90 psia. By hand: 4.48 lbm/s, P1
    ' 99.44 -> 84.0 psia static, P2 104.0 -> 89.37 psia.
    <Test>
    Public Sub CompressorRaisesThePressureBy20Psi()
        Api = ModelWithJunction(JunctionTypeEnum.PUMP, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Pump_Form)(Sub(F)
                                                          F.OPT_Type_Sizing.Checked = True
                                                          F.OPT_Type_PressureRiseFixed.Checked = True
                                                          TypeInto(F.TXT_AssignedFlowPressure, "20")
                                                      End Sub, Log), [Is].True)
        RunToCompletion("CompressorRun")
        Dim Inlet = J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.PressureStaticInlet, "psia")
        ' The window's default rise is a stagnation rise (Stagnation 0).
        Assert.That(J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.PressureStagnationOutlet, "psia") - J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.PressureStagnationInlet, "psia"), [Is].EqualTo(20).Within(0.5).Percent)
        Assert.That(Inlet, [Is].EqualTo(84.0).Within(0.5).Percent)
        Assert.That(PipeValue(2, AFTAPIParameters.APIParamPipeOutput.PressureStaticInlet, "psia"), [Is].EqualTo(104.0).Within(0.5).Percent)
        Assert.That(PipeValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(4.48).Within(0.5).Percent)
    End Sub

    ' A round-edged orifice of 2.828 in (half the 4 in pipes' area) and r/D 0.1, J3 90 psia.
    ' By the round-edged orifice formula, K = (sqrt(x) (1 - f)^0.375 + (1 - f))^2 / f^2 with
    ' x = 0.03 + 0.47 * 10^(-7.7 r/D) = 0.1098 and f = 0.5: K = 2.284 (at r/D 0 it is the
    ' square-edged 0.707 (1 - f)^0.375 form).
    <Test>
    Public Sub RoundEdgedOrificeTakesItsHandbookK()
        Api = ModelWithJunction(JunctionTypeEnum.ORIFICE, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Orifice_Form)(Sub(F)
                                                             F.OPT_FlowAreaType_Diameter.Checked = True
                                                             F.CMB_FlowAreaUnits.RENVEVIAListSetSelectedItem("inches", True)
                                                             TypeInto(F.TXT_FlowArea, "2.828427")
                                                             F.OPT_OrificeType_Round.Checked = True
                                                             TypeInto(F.TXT_R_D, "0.1")
                                                         End Sub, Log), [Is].True)
        RunToCompletion("RoundOrificeRun")
        Assert.That(J2Value(AFTAPIParameters.APIParamJunctionCommonOutput.LossFactorK, ""), [Is].EqualTo(2.284).Within(0.5).Percent)
    End Sub

    ' A valve's K table read back by value, as an event's start time is (Solver3.GetEventStartTime),
    ' after its Cv set-up (JunctionCommon.InitialSolverData.vb): K 2 at 10 s and K 8 at 20 s put K 8
    ' at 20 s.
    <Test>
    Public Sub ValveKTableIsReadBackByItsK()
        StartBehindLicenceCheck()
        Dim Table As New RawDataSet
        Table.AddXYData(10.0F, 2.0F)
        Table.AddXYData(20.0F, 8.0F)
        Table.SetupArraysInSolverUnits()
        Table.SetupArraysInCvUnits(1)
        Assert.That(Table.GetInterpolatedXValueFromY(8.0F, 1, True, 0, True), [Is].EqualTo(20).Within(0.01))
    End Sub

End Class
