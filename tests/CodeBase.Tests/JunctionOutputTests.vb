''' <summary>
''' The junction output's flags after a steady run, built with the program's API and the
''' junctions' property windows and run through the Run command (SolverStart in SteadyRunTests.vb).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class JunctionOutputTests

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' J1 100 psia -> P1 (1000 ft) -> valve J2, closed in its window -> P2 (500 ft) -> J3 90 psia: the
    ' valve's stagnation pressure loss reads N/A, DP_Jct's flag for a closed junction, not No Solution,
    ' and its pipes carry no flow (open, the valve passes about 2.1 lbm/s).
    <Test>
    Public Sub ClosedValveReadsAsClosed()
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 2, 400, 200), [Is].Empty)
        AddAssignedPressure(Api, 3, 700, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        AddPipe(Api, 2, 2, 3, "500")
        Assert.That(Api.AFTAPISetJunctionCommonValue(2, AFTAPIParameters.APIParamJunctionCommonInput.ElevIn, "0", "feet"), Does.Contain("<error>None</error>"))
        FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(2)
        Dim Cancel As Boolean
        Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
                Function(F)
                    Dim VForm = TryCast(F, Valve_Form)
                    If VForm Is Nothing Then Return False
                    VForm.OPT_Loss_CvConstant.Checked = True
                    VForm.TXT_Loss.Text = "500"
                    VForm.TXT_xt.Text = "0.7"
                    VForm.OPT_SpecialCondition_Closed.Checked = True
                    VForm.BTN_OK.PerformClick()
                    Return True
                End Function)
        Assert.That(Log.Messages, [Is].Empty)
        RunToCompletion("ClosedValve")
        Dim Loss = OutputValue(Api.AFTAPIGetJunctionCommonOutputValue(2, AFTAPIParameters.APIParamJunctionCommonOutput.PressureLossStagnationTotal, "psid"))
        Assert.That(GetSpecialOutputText(Loss), [Is].EqualTo("N/A"))
        For Pipe = 1 To 2
            Assert.That(OutputValue(Api.AFTAPIGetPipeOutputValue(Pipe, AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec")), [Is].EqualTo(0).Within(0.001))
        Next
    End Sub

End Class
