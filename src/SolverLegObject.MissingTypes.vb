' Stands in for the enumerations that the program's code names as SolverLegObject.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class SolverLegObject
    ''' <summary>Used in SolveMod.TeeLossAndFVector.vb.</summary>
    Public Enum chokeStatEnum
        chokedOff
    End Enum
    ''' <summary>Used in SolveMod.TeeLossAndFVector.vb.</summary>
    Public Enum critPressEnum
        PipeIsCriticalNormal
    End Enum
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
    Public Enum statusEnum
        statusUnknown
        statusOpen
        statusClosed
    End Enum
End Class
