''' <summary>
''' The developer API's set-value routines (issue 33, point 8): what they set reaches the fields the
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

End Class
