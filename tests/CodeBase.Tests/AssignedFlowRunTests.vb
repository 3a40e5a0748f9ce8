''' <summary>
''' A steady run from an assigned-flow junction: J2, an assigned flow of air at 70 deg. F
''' set in its property window (JunctionWindows in JunctionWindowTests.vb opens J2's), through P1
''' (1000 ft of 4 in pipe, roughness 0.0018 in) into J1, assigned pressure 90 psia; Analysis > Run
''' from behind the licence check (SolverStart in SteadyRunTests.vb).
''' Hand calculation: isothermal Darcy-Weisbach with Colebrook, J1's 90 psia as stagnation.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AssignedFlowRunTests

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' 5 lbm/s set in the window is the pipe's flow; by hand it needs 122.5 psia static at
    ' P1's inlet.
    <Test>
    Public Sub AssignedFlowJunctionHoldsItsFlow()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 500, 200, "90")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.FLOW_KNOWN, 2, 100, 200), [Is].Empty)
        AddPipe(Api, 1, 2, 1, "1000")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of AssignedFlow_Form)(Sub(F)
                                                                  F.CMB_Fluid.SelectedIndex = 0
                                                                  F.OPT_Flow_Mass.Checked = True
                                                                  Assert.That(Change_ComboBox_ListIndex(F.CMB_FlowUnits, "lbm/sec"), [Is].True)
                                                                  TypeInto(F.TXT_Flow, "5")
                                                                  Assert.That(Change_ComboBox_ListIndex(F.CMB_TemperatureUnits, "deg. F"), [Is].True)
                                                                  TypeInto(F.TXT_Temperature, "70")
                                                              End Sub, Log), [Is].True)
        RunToCompletion("AssignedFlowRun")
        Assert.That(OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")), [Is].EqualTo(5).Within(0.1).Percent)
        Assert.That(OutputValue(Api.AFTAPIGetPipeOutputValue(1, AFTAPIParameters.APIParamPipeOutput.PressureStaticInlet, "psia")), [Is].EqualTo(122.5).Within(0.5).Percent)
    End Sub

End Class
