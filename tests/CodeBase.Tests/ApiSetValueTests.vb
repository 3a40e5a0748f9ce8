''' <summary>
''' The developer API's set-value routines: what they set reaches the fields the
''' solver reads, in solver units. Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ApiSetValueTests

    ' A new model's assigned pressure (pressure and temperature) and a pipe's length, ID and
    ' roughness, each with units, set through the API as a client sets them, are what the solver
    ' takes: psia, deg. R and feet; a value the pipe's geometry refuses is reported.
    <Test>
    Public Sub AssignedPressureAndPipeValuesReachTheSolver()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200)
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 500, 200)
        Api.AFTAPIAddPipe(1, 1, 2)
        Dim Replies = {
            Api.AFTAPISetAssignedPressureValue(1, AFTAPIParameters.APIParamJunctionAssignedPressureInput.PressureSet, "100", "psia"),
            Api.AFTAPISetAssignedPressureValue(1, AFTAPIParameters.APIParamJunctionAssignedPressureInput.Temperature, "70", "deg. F"),
            Api.AFTAPISetPipeValue(1, AFTAPIParameters.APIParamPipeInput.Length, "1000", "feet"),
            Api.AFTAPISetPipeValue(1, AFTAPIParameters.APIParamPipeInput.ID, "4", "inches"),
            Api.AFTAPISetPipeValue(1, AFTAPIParameters.APIParamPipeInput.RoughnessVal, "0.0018", "inches")}
        Assert.That(Replies, Has.All.Contains("<error>None</error>"))
        ' A duct's height on this cylindrical pipe is refused, and the client is told why.
        Assert.That(Api.AFTAPISetPipeValue(1, AFTAPIParameters.APIParamPipeInput.DuctHeight, "2", "feet"), Does.Contain("incompatible Pipe configuration"))
        With JctObj(1).JPresKnown
            .SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady)
            Assert.That({.PressureSolver, .TemperatureSolver}, [Is].EqualTo({100.0F, 529.67F}).Within(0.01))
        End With
        With PipeObj(1)
            Assert.That({.LengthTotalFeet, CSng(.IDFeet(diaChangeEnum.diaSolver)), .eps(diaChangeEnum.diaSolver)},
                        [Is].EqualTo({1000.0F, 4.0F / 12, 0.0018F / 12}).Within(0.01).Percent)
        End With
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' A tank's and an assigned pressure's inlet elevation and a pipe's ID, set through the API with
    ' units, read back through the API as set, in the units asked for; the tank's is stored. A
    ' junction tag that does not exist is answered with the API's own error.
    <Test>
    Public Sub ElevationsAndPipeIDReadBackAsSet()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 1, 100, 200)
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 500, 200)
        Api.AFTAPIAddPipe(1, 1, 2)
        Dim Elev = AFTAPIParameters.APIParamJunctionCommonInput.ElevIn
        Dim Replies = {
            Api.AFTAPISetJunctionCommonValue(1, Elev, "10", "feet"),
            Api.AFTAPISetJunctionCommonValue(2, Elev, "10", "feet"),
            Api.AFTAPISetPipeValue(1, AFTAPIParameters.APIParamPipeInput.ID, "4", "inches")}
        Assert.That(Replies, Has.All.Contains("<error>None</error>"))
        Assert.That(JctObj(1).JctElevation, [Is].EqualTo(10.0F).Within(0.001))
        Replies = {
            Api.AFTAPIGetJunctionCommonInputValue(1, Elev, "feet"),
            Api.AFTAPIGetJunctionCommonInputValue(2, Elev, "feet"),
            Api.AFTAPIGetPipeInputValue(1, AFTAPIParameters.APIParamPipeInput.ID, "inches")}
        Assert.That(Replies, Has.All.Contains("<error>None</error>"))
        Assert.That(Replies.Take(2), Has.All.Contains(">10</value>").And.Contains("<units>feet</units>"))
        Assert.That(Replies(2), Does.Contain(">4</value>").And.Contain("<units>inches</units>"))
        Assert.That(Api.AFTAPIGetJunctionCommonInputValue(2, AFTAPIParameters.APIParamJunctionCommonInput.Name),
                    Does.Contain("<error>None</error>").And.Contain(">" & JctObj(2).Name & "</value>"))
        Assert.That(Api.AFTAPIGetJunctionCommonInputValue(3, Elev, "feet"), Does.Contain("<error>No Junction with the given tag exists</error>"))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' A screen's CdA and a relief valve's CdA (loss type 1), set through the API in inches2, reach
    ' the junction set: the screen's own CdA, and the relief valve's in the units given.
    <Test>
    Public Sub ScreenAndReliefValveCdAReachTheirJunctions()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.SCREEN_LOSS, 1, 100, 200)
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.RELIEF_VALVE, 2, 500, 200)
        JctObj(2).JReliefValve.LossType = 1
        Dim Replies = {
            Api.AFTAPISetScreenValue(1, AFTAPIParameters.APIParamJunctionScreenInput.CdA, "2", "inches2"),
            Api.AFTAPISetReliefValveValue(2, AFTAPIParameters.APIParamJunctionReliefValveInput.CdA, "3", "inches2")}
        Assert.That(Replies, Has.All.Contains("<error>None</error>"))
        Assert.That(JctObj(1).JScreen.RestrictedArea, [Is].EqualTo(2.0F).Within(0.001))
        Assert.That(JctObj(1).JScreen.RestrictedAreaUnits, [Is].EqualTo("inches2"))
        Assert.That(JctObj(2).JReliefValve.RestrictedArea, [Is].EqualTo(3.0F).Within(0.001))
        Assert.That(JctObj(2).JReliefValve.RestrictedAreaUnits, [Is].EqualTo("inches2"))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' A valve's back pressure (exit to a back pressure) takes pressure units through the API; a
    ' length unit is refused and the back pressure kept.
    <Test>
    Public Sub ValveBackPressureTakesPressureUnitsOnly()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 1, 100, 200)
        JctObj(1).JValve.ExitType = -1
        Dim BackPres = AFTAPIParameters.APIParamJunctionValveInput.BackPres
        Assert.That(Api.AFTAPISetValveValue(1, BackPres, "30", "psia"), Does.Contain("<error>None</error>"))
        Assert.That(Api.AFTAPISetValveValue(1, BackPres, "50", "feet"), Does.Contain("User units are incompatible"))
        Assert.That(JctObj(1).JValve.BackPressure, [Is].EqualTo(30.0F).Within(0.001))
        Assert.That(JctObj(1).JValve.BackPressureUnits, [Is].EqualTo("psia"))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' A tank's surface pressure that is refused (below zero absolute in the units given)
    ' leaves the tank's pressure and its units as they were, so the stored number keeps its meaning.
    <Test>
    Public Sub TankRefusedSurfacePressureKeepsItsUnits()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 1, 100, 200)
        Dim SurfPres = AFTAPIParameters.APIParamJunctionTankInput.SurfPressure
        Assert.That(Api.AFTAPISetTankValue(1, SurfPres, "20", "psia"), Does.Contain("<error>None</error>"))
        Api.AFTAPISetTankValue(1, SurfPres, "-20", "psig")
        Assert.That(JctObj(1).JTank.SurfacePressure, [Is].EqualTo(20.0F).Within(0.001))
        Assert.That(JctObj(1).JTank.SurfacePressureUnits, [Is].EqualTo("psia"))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' Venturi.vb: a venturi's flow area set through the API before any pipe is connected
    ' is stored, as the reply says.
    <Test>
    Public Sub VenturiFlowAreaIsStoredWithNoPipeConnected()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VENTURI, 1, 100, 200)
        Dim Reply = Api.AFTAPISetVenturiValue(1, AFTAPIParameters.APIParamJunctionVenturiInput.FlowArea, "2", "inches2")
        Assert.That(Reply, Does.Contain("<error>None</error>"))
        Assert.That(JctObj(1).JVenturi.FlowArea, [Is].EqualTo(2.0F).Within(0.001))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ' The first fluid's alias, set through the API's analysis setter, is stored in the model and
    ' read back as set.
    <Test>
    Public Sub FluidAliasSetThroughTheApiIsStored()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        With SystemData
            ReDim .ProjectFluid(1) : .ProjectFluid(1) = New Fluid With {.FluidName = "Water"} : .NumberOfProjectFluids = 1
        End With
        Dim AliasName = AFTAPIParameters.APIParamFluidProperties.FirstFluidAliasName
        Assert.That(Api.AFTAPISetFluidPropertiesValue(AliasName, "Brine"), Does.Contain("<error>None</error>"))
        Assert.That(SystemData.ProjectFluid(1).FluidNameAlias, [Is].EqualTo("Brine"))
        Assert.That(Api.AFTAPIGetFluidPropertiesValue(AliasName), Does.Contain(">Brine</value>"))
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

End Class
