''' <summary>
''' Building a small model through the program's own in-process API (as its parametric runs do)
''' on the workspace. Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SolveTests

    Private Const InletJctTag As Integer = 1
    Private Const OutletJctTag As Integer = 2
    Private Const PipeTag As Integer = 1

    ''' <summary>A new model: two assigned-pressure junctions joined by one pipe, drawn with the API.</summary>
    Private Shared Function BuildOnePipeModel() As AFTAPI.AFTAPIService
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, InletJctTag, 100, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, OutletJctTag, 500, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(PipeTag, InletJctTag, OutletJctTag), [Is].Empty)
        Return Api
    End Function

    ' Junctions and a pipe added through the program's API are on the workspace diagram.
    <Test>
    Public Sub ModelBuiltThroughApiIsOnWorkspace()
        BuildOnePipeModel()
        Dim Doc = FORMWorkspace.DiagramWS.Document
        Assert.That(MaxJctIndex, [Is].EqualTo(2))
        Assert.That(MaxPipeIndex, [Is].EqualTo(1))
        Assert.That(Doc.Contains(JctObj(1).GoJunction), [Is].True)
        Assert.That(Doc.Contains(JctObj(2).GoJunction), [Is].True)
        Assert.That(Doc.Contains(PipeObj(1).GoPipe), [Is].True)
    End Sub

    ' A pipe drawn from one junction to another is joined to them, inlet to outlet, by the
    ' connection pass the Run command makes first (MNU_AnalysisRun: AutoConnectAll).
    <Test>
    Public Sub PipeDrawnBetweenJunctionsIsConnectedToThem()
        BuildOnePipeModel()
        AutoConnectAll(False)
        Assert.That(PipeObj(1).UpstreamJctIndex, [Is].EqualTo(JctTagRegister.GetObjIndexFromTag(InletJctTag)))
        Assert.That(PipeObj(1).DownstreamJctIndex, [Is].EqualTo(JctTagRegister.GetObjIndexFromTag(OutletJctTag)))
    End Sub

    ' A junction or pipe number already in use is refused, and nothing is added.
    <Test>
    Public Sub NumberAlreadyInUseIsRefused()
        Dim Api = BuildOnePipeModel()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, InletJctTag, 300, 400), [Is].EqualTo("ERR"))
        Assert.That(Api.AFTAPIAddPipeByCoords(PipeTag, 100, 400, 500, 400), [Is].EqualTo("ERR"))
        Assert.That(MaxJctIndex, [Is].EqualTo(2))
        Assert.That(MaxPipeIndex, [Is].EqualTo(1))
    End Sub

    ' The solver's messages format their numbers with FormatNum (SOLVMOD2.TransferJctResultsToPipe.vb, TeeWye.vb): a
    ' negative number keeps its minus sign, -123.456 to four figures -123.5, as 123.456 gives 123.5.
    <Test>
    Public Sub NegativeNumberFormattedForMessagesKeepsItsSign()
        StartBehindLicenceCheck()
        Assert.That(CommonNumbers.FormatNum("123.456", 4, 0), [Is].EqualTo("123.5"))
        Assert.That(CommonNumbers.FormatNum("-123.456", 4, 0), [Is].EqualTo("-123.5"))
    End Sub

    ' Solver3.vb: a cross-flow exchanger whose unmixed stream has the larger capacity rate
    ' (2 against 1, so Cr 0.5), NTU 3, has the effectiveness of the Cmin-mixed relation,
    ' 1 - Exp(-(1 - Exp(-Cr NTU)) / Cr) = 0.7885, whichever stream is the unmixed one (types 4 and 5).
    <Test>
    Public Sub CrossFlowEffectivenessWithTheLargerStreamUnmixed()
        StartBehindLicenceCheck()
        Dim CMax, CMin As Single
        Assert.That(CalcHexEffectiveness(4, 3, 2, 1, CMax, CMin), [Is].EqualTo(0.7885).Within(0.1).Percent)
        Assert.That(CalcHexEffectiveness(5, 3, 1, 2, CMax, CMin), [Is].EqualTo(0.7885).Within(0.1).Percent)
    End Sub

End Class
