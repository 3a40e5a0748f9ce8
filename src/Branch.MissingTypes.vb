' Stands in for the enumerations that the program's code names as Branch.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Branch
    ''' <summary>Used in SOLVMOD2.CompressibilityAndTemperature.vb.</summary>
    Public Enum BranchParams
        Branch_Known_Direction_Flow
    End Enum
End Class
