' Provides solver helpers: a pump speed lookup, a temperature-units code lookup, temperature
' clamping between configured limits, and a diameter-dependent setup that resets conductivity
' before updating loss factors. Option Compare Text makes the unit string matches below
' case-insensitive.
Option Compare Text

Partial Module SolveMod

    Friend Function GetPumpSpeed(ByVal JctIndex As Integer, Optional ByVal IgnoreSpecialCondition As Boolean = False) As Single
        Err.Clear()
        Dim PumpSpeed As Single
        With GlobalDeclarations.JctObj(JctIndex).JPump
            ' A special condition of 1 or more forces zero speed unless the caller ignores it, and
            ' this check overrides every later branch.
            If GlobalDeclarations.JctObj(JctIndex).SpecialConditionSolver >= 1 And Not IgnoreSpecialCondition Then
                PumpSpeed = 0
            ElseIf .CurrentConfig = 0 Then
                PumpSpeed = 1
            ' A fixed-flow pump whose runout flow units are missing runs at speed 1.
            ElseIf .IsFixedFlowPump And Not CommonStrings.UnitsExist(.PumpConfig(.CurrentConfig).RunoutFlowUnits) Then
                PumpSpeed = 1
            ElseIf .IsPumpControlling Then
                ' The controller calculation gets 1 during transient running and 0 otherwise, and
                ' its result is stored in both SpeedSolver and LastSpeed.
                If GlobalDeclarations.SolutionStage = GlobalDeclarations.SolutionStageEnum.TransientRunning Then
                    PumpSpeed = Solver3.CalcCtrlPumpSpeed(JctIndex, 1)
                Else
                    PumpSpeed = Solver3.CalcCtrlPumpSpeed(JctIndex, 0)
                End If
                .SpeedSolver = PumpSpeed
                .LastSpeed = PumpSpeed
            Else
                PumpSpeed = .SpeedSolver
            End If
        End With
        ' A negative speed or a recorded error yields 1, so -0.2 returns 1.
        If PumpSpeed < 0 Or Err.Number > 0 Then PumpSpeed = 1
        Return PumpSpeed
    End Function

    Friend Function ViscousPumpCorrectionsExist(Optional ByRef JctIndex As Integer = 0) As Boolean
        Return False
    End Function

    Private Function CalcPipeExitTemperature(ByRef PipeIndex As Integer) As Double
        Dim ExitTemperature As Double
        Return ExitTemperature
    End Function

    Private Sub SetupSolverOnlyArrays_DiameterDependent()
        ConductivityObj.SetupObj()
        UpdateSolverLossFactors()
    End Sub

    Friend Function GetTemperatureUnitsIndex(Optional ByRef TempUnits As String = "") As Integer
        Select Case TempUnits
            Case "deg. C"
                Return 1
            Case "deg. F"
                Return 2
            Case CP_TEMPERATURE_UNITS
                Return 3
            Case "deg. R"
                Return 4
            ' Unrecognised units get 4, the same code as deg. R.
            Case Else
                Return 4
        End Select
    End Function

    Friend Function TemperatureLimitVariant(ByRef InTemp As Object) As Object
        Dim OutTemp As Object = InTemp
        ' With limits applied and a maximum of 500, an input of 620 returns 500.
        If IgnoreTPLimits Then
        Else
            If InTemp > MaxTemperatureLimit Then OutTemp = MaxTemperatureLimit
            If InTemp < MinTemperatureLimit Then OutTemp = MinTemperatureLimit
        End If
        Return OutTemp
    End Function

End Module
