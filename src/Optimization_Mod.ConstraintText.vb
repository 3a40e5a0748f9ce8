Partial Module Optimization_Mod

    ''' <summary>
    ''' Text of a constraint bound, the reverse of the design requirement grid's text lookup:
    ''' "Maximum", "Minimum", or "" when undefined.
    ''' </summary>
    Friend Function GetConstraintMaxMinText(ByVal MaxMin As ConstraintMinMaxEnum) As String
        Select Case MaxMin
            Case ConstraintMinMaxEnum.ConstraintMax
                Return "Maximum"
            Case ConstraintMinMaxEnum.ConstraintMin
                Return "Minimum"
            Case Else
                Return ""
        End Select
    End Function

End Module
