' Stands in for the enumerations that the program's code names as ControlValve.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class ControlValve
    ''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
    Public Enum controlvalveFailureStates
        failureControlvalveopen
        NoFailure
    End Enum
    ''' <summary>Used in SolveMod.CreateLegsAndPipeHTOutput.vb.</summary>
    Public Enum CtrlValveType
        CVFIXED_D
    End Enum
    ''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
    Public Enum solverfailurestateEnum
        CouldntControlPressurePressureAdded
        CouldntControlPressureReverseFlow
        CouldntControlPressureReverseFlowPressureAdded
        CouldntControlPressureFlowChoked
        SCVCouldntControlPressureAddCase
        SCVCouldntControlPressureReverseFlowCase
        SCVCouldntControlPressureReverseFlowAddCase
    End Enum
    ''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
    Public Enum valvetypeEnum
        ReducingValve
        SustainingValve
        FlowControlValve
    End Enum
End Class
