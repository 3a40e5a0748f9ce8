Partial Module Optimization_Mod

    ''' <summary>
    ''' Limits how far one optimizer step may move each design variable (a pipe diameter or duct
    ''' dimension): at most DiameterRelaxationIncreasing above and DiameterRelaxationDecreasing
    ''' below its value before the step, as fractions of that value. A fraction of zero or less
    ''' sets no limit on that side, and a variable whose value before the step is not known (0)
    ''' keeps what the optimizer gave it. The result stays within the variable's bounds.
    ''' </summary>
    Friend Sub ApplyDiameterRelaxation(ByRef OldValues() As Double)
        Dim Index As Integer
        Dim Limit As Double

        If OldValues Is Nothing Then Exit Sub
        For Index = 1 To Math.Min(NumDesignVariables, OldValues.Length - 1)
            If OldValues(Index) > 0 Then
                If DiameterRelaxationIncreasing > 0 Then
                    Limit = Math.Min(OldValues(Index) * (1 + DiameterRelaxationIncreasing), DesignVariableUpperBound(Index))
                    If DesignVariableValue(Index) > Limit Then DesignVariableValue(Index) = Limit
                End If
                If DiameterRelaxationDecreasing > 0 Then
                    Limit = Math.Max(OldValues(Index) * (1 - DiameterRelaxationDecreasing), DesignVariableLowerBound(Index))
                    If DesignVariableValue(Index) < Limit Then DesignVariableValue(Index) = Limit
                End If
            End If
        Next Index
    End Sub

End Module
