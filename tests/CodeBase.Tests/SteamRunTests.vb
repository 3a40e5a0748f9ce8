Imports System.Windows.Forms

''' <summary>
''' A one-pipe model of superheated steam from the ASME '97 steam library, chosen in Analysis >
''' Fluid, its junctions defined in their property windows, run through the Run command.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SteamRunTests

    ' Hand calculation (isothermal Darcy-Weisbach with Colebrook) for steam at 150 psia and 500 deg. F
    ' (v = 3.654 ft3/lbm, viscosity 0.0184 cP) through 1000 ft of 4 in pipe, roughness 0.0018 in,
    ' to 100 psia: Re 1.23E6, f 0.0168.
    Private Const HandMassFlow As Double = 3.968 ' lbm/s

    Private Api As AFTAPI.AFTAPIService

    ''' <summary>SolverStart's new model, its fluid changed in Analysis > Fluid to the ASME '97 steam library.</summary>
    Private Sub NewSteamModel()
        Api = NewAirModel()
        ' The solver's count of pure fluids as the program starts (0): an earlier run in this
        ' process left its own count, which a steam run must not borrow.
        SolveMod.NumberOfPureFluids = 0
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SystemProperties.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                Dim UC As AS_Fluid_GasUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_Fluid_GasUC)().First()
                UC.OPT_Database_ASME.Checked = True
                CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(SystemData.ProjectFluid(1).FluidName, [Is].EqualTo("ASME '97 Steam"))
    End Sub

    ''' <summary>SolverStart's assigned-pressure junction (its fluid chosen in its window), at 500 deg. F.</summary>
    Private Sub AddSteamJunction(ByVal Tag As Integer, ByVal X As Integer, ByVal Psia As String)
        AddAssignedPressure(Api, Tag, X, 200, Psia)
        Assert.That(Api.AFTAPISetAssignedPressureValue(Tag, AFTAPIParameters.APIParamJunctionAssignedPressureInput.Temperature, "500", "deg. F"), Does.Contain("<error>None</error>"))
    End Sub

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    ' The junction window lists the steam library's one fluid, and the junction takes it.
    <Test>
    Public Sub SteamJunctionIsDefinedByItsWindow()
        NewSteamModel()
        AddSteamJunction(1, 100, "150")
        Dim Jct = JctObj(JctTagRegister.GetObjIndexFromTag(1))
        Assert.That(Jct.JPresKnown.FluidName, [Is].EqualTo("ASME '97 Steam"))
        ' Its own data complete (it has no pipe yet).
        Assert.That(Jct.IsJctDefined(True), [Is].True)
    End Sub

    ' J1 (150 psia, 500 deg. F) to J2 (100 psia) through P1, run through the Run command to the
    ' Output window.
    <Test>
    Public Sub SteamRunAgreesWithHandCalculation()
        NewSteamModel()
        AddSteamJunction(1, 100, "150")
        AddSteamJunction(2, 500, "100")
        AddPipe(Api, 1, 1, 2, "1000")
        RunToCompletion("SteamRun")
        Dim Pipe = Function(Parameter As AFTAPIParameters.APIParamPipeOutput, Units As String) OutputValue(Api.AFTAPIGetPipeOutputValue(1, Parameter, Units))
        Assert.That(Pipe(AFTAPIParameters.APIParamPipeOutput.MassFlowRate, "lbm/sec"), [Is].EqualTo(HandMassFlow).Within(2).Percent)
        Assert.That(Pipe(AFTAPIParameters.APIParamPipeOutput.PressureStaticInlet, "psia"), [Is].EqualTo(150).Within(2).Percent)
        Dim OutletPressure = Pipe(AFTAPIParameters.APIParamPipeOutput.PressureStaticOutlet, "psia")
        Assert.That(OutletPressure, [Is].EqualTo(100).Within(2).Percent)
        ' Throttled at nearly constant stagnation enthalpy, superheated steam cools a little.
        Dim OutletTemperature = Pipe(AFTAPIParameters.APIParamPipeOutput.TemperatureStaticOutlet, "deg. F")
        Assert.That(OutletTemperature, [Is].LessThan(500).And.GreaterThan(480))
        ' Superheat over the saturation temperature at the outlet pressure (327.8 deg. F at 100 psia,
        ' 0.73 deg. F less per psi below it).
        Dim Saturation = 327.8 - 0.73 * (100 - OutletPressure)
        Assert.That(Pipe(AFTAPIParameters.APIParamPipeOutput.TemperatureSuperheatOutlet, "deg. F"), [Is].EqualTo(OutletTemperature - Saturation).Within(0.5))
    End Sub

End Class
