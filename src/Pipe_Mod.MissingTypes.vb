' Stands in for the enumerations that the program's code names as Pipe_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Pipe_Mod
    ''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
    Public Enum ConductivitySourceEnum
        UserSpecified
    End Enum
    ''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
    Public Enum LossCorrelationEnum
        DataBook
        pCV
    End Enum
    ''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
    Public Enum WavespeedSourceEnum
        UserSpecified
    End Enum
End Module
