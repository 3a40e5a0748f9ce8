' Stands in for the enumerations that the program's code names as Tank.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Tank
    ''' <summary>Used in SOLVMOD2.TransientTankUpdate.vb.</summary>
    Public Enum FiniteTankAllowableType
        InfiniteUpperSource
        FiniteDepth
    End Enum
    ''' <summary>Used in SolveMod.ForwardFlowAndResultChecks.vb.</summary>
    Public Enum TankTypes
        TankTypeNormal
    End Enum
End Class
