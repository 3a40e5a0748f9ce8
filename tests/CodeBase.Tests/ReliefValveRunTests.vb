''' <summary>
''' Runs through a relief valve: J1 -> P1 500 ft -> J2 relief valve -> P2 500 ft -> J3
''' 90 psia, air at 70 deg. F, 4 in pipes (ModelWithJunction in JunctionWindowTests.vb), the valve
''' set up in its property window: crack 95, blowdown 90 in the units the window offers (psia),
''' Cv 50, xT 0.7. Analysis > Run from behind the licence check.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ReliefValveRunTests

    Private Api As AFTAPI.AFTAPIService

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    Private Function P1MassFlow() As Double
        Return OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"))
    End Function

    ''' <summary>J1 at Psia1, J2 the relief valve filled in its window, run.</summary>
    Private Sub RunReliefValveModel(ByVal Psia1 As String)
        Api = ModelWithJunction(JunctionTypeEnum.RELIEF_VALVE, "90")
        Assert.That(Api.AFTAPISetAssignedPressureValue(1, AFTAPIParameters.APIParamJunctionAssignedPressureInput.PressureSet, Psia1, "psia"), Does.Contain("<error>None</error>"))
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of ReliefValve_Form)(Sub(F)
                                                                 F.OPT_Loss_CvConstant.Checked = True
                                                                 TypeInto(F.TXT_Pressure, "95")
                                                                 TypeInto(F.TXT_BlowdownPressure, "90")
                                                                 TypeInto(F.TXT_Loss, "50")
                                                                 TypeInto(F.TXT_xt, "0.7")
                                                             End Sub, Log), [Is].True)
        Assert.That(Log.Messages, [Is].Empty)
        RunToCompletion("ReliefValveRun")
    End Sub

    ' The run takes the valve's settings as the pressures the window offered (its OK
    ' stored them as head, so the run stopped behind a length conversion window), and with J1 at
    ' 92 psia, below the 95 psia crack pressure, the valve stays closed.
    <Test>
    Public Sub ReliefValveBelowItsCrackPressureRunsClosed()
        RunReliefValveModel("92")
        Assert.That(JctObj(JctTagRegister.GetObjIndexFromTag(2)).JReliefValve.CrackPressureType, [Is].EqualTo(CInt(JReliefValvePressureTypeEnum.Pressure)))
        Assert.That(P1MassFlow(), [Is].EqualTo(0).Within(0.001))
    End Sub

    ' Above its crack pressure the valve opens. By the ISA gas-valve formula and
    ' isothermal Darcy-Weisbach, Cv 50 wide open passes 1.53 lbm/s with 98.2 psia static at its
    ' inlet.
    <Test>
    Public Sub ReliefValveOpensAboveItsCrackPressure()
        RunReliefValveModel("100")
        Assert.That(P1MassFlow(), [Is].EqualTo(1.53).Within(1).Percent)
        Assert.That(OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.PressureStaticOutlet, "psia")), [Is].EqualTo(98.2).Within(0.5).Percent)
    End Sub

    ' The window opens with the empty blowdown box marked as wanted; typing 90 under the 95 set
    ' pressure clears the mark there and then.
    <Test>
    Public Sub TypedBlowdownClearsItsMark()
        Api = ModelWithJunction(JunctionTypeEnum.RELIEF_VALVE, "90")
        Dim Marked As Boolean
        Dim Log As DialogLog = Nothing
        EnterJunctionWindow(Of ReliefValve_Form)(Sub(F)
                                                     TypeInto(F.TXT_Pressure, "95")
                                                     TypeInto(F.TXT_BlowdownPressure, "90")
                                                     Marked = Not ControlDefined(F.TXT_BlowdownPressure)
                                                 End Sub, Log)
        Assert.That(Marked, [Is].False, "blowdown box still marked")
    End Sub

End Class
