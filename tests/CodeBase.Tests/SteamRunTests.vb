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

    ''' <summary>One property of the ASME '97 routine, from two known ones in psia, deg. R, Btu/lbm or kJ/kg-K.</summary>
    Private Function Steam(ByVal Type1 As Integer, ByVal Value1 As Double, ByVal Units1 As String, ByVal Type2 As Integer, ByVal Value2 As Double, ByVal Units2 As String, ByVal Wanted As Integer) As Double
        Dim Types() As Integer = {0, Wanted}
        Dim Values(1) As Double
        Dim ErrorCode As Integer
        ASME97Steam_Mod.CalcASME97Props(Type1, Value1, Units1, Type2, Value2, Units2, 1, Types, Values, Fluid_Mod.allowphaseEnum.allowphaseAny, ErrorCode)
        Assert.That(ErrorCode, [Is].EqualTo(0))
        Return Values(1)
    End Function

    ' IAPWS-IF97 check value for region 5: at 0.5 MPa (72.51885 psia) and 1500 K (2700 deg. R) the
    ' specific volume is 1.38455354 m3/kg (returned in m3/kg).
    <Test>
    Public Sub Region5VolumeMatchesTheStandard()
        NewSteamModel()
        Assert.That(Steam(1, 72.51885, "psia", 2, 2700, "deg. R", 5), [Is].EqualTo(1.38455354).Within(0.01).Percent)
    End Sub

    ' The same region 5 state from its entropy, 9.65408431 kJ/kg-K at 0.5 MPa: 1500 K, returned as
    ' 2700 deg. R.
    <Test>
    Public Sub Region5TemperatureFromEntropyMatchesTheStandard()
        NewSteamModel()
        Assert.That(Steam(1, 72.51885, "psia", 6, 9.65408431, "kJ/kg-K", 2), [Is].EqualTo(2700).Within(0.1).Percent)
    End Sub

    ' Saturated vapour of 1160 Btu/lbm (2698 kJ/kg, above the 2500.9 kJ/kg of the coldest saturated
    ' vapour, so two saturation temperatures have it): the state found has that enthalpy again.
    <Test>
    Public Sub SaturatedVapourFromEnthalpyHasThatEnthalpy()
        NewSteamModel()
        Dim T = Steam(3, 1160, "Btu/lbm", 10, 1, "", 2)
        Assert.That(T, [Is].GreaterThan(491.67))
        Assert.That(Steam(2, T, "deg. R", 10, 1, "", 3), [Is].EqualTo(1160).Within(0.1).Percent)
    End Sub

    ' Half vapour by mass at 640 K (1152 deg. R), where both phases lie in region 3: each kilogram
    ' fills half a kilogram of saturated liquid and half of saturated vapour, so the volumes add.
    <Test>
    Public Sub NearCriticalMixtureDensityAddsTheVolumes()
        NewSteamModel()
        Dim Liquid = Steam(2, 1152, "deg. R", 9, 0, "", 4)
        Dim Vapour = Steam(2, 1152, "deg. R", 10, 1, "", 4)
        Assert.That(Steam(2, 1152, "deg. R", 8, 0.5, "Decimal", 4), [Is].EqualTo(2 / (1 / Liquid + 1 / Vapour)).Within(0.5).Percent)
    End Sub

End Class
