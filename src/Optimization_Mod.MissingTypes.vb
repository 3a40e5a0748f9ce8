' Stands in for the enumerations that the program's code names as Optimization_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Optimization_Mod
    ''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
    Public Enum MethodEnum
        GAOptimization
    End Enum
    ''' <summary>Used in SizingDesignRequirements_UC.EnumsAndLockStatus.vb.</summary>
    Public Enum objSizePanel
        DesignReqDefinePanel
    End Enum
    ''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
    Public Enum optimizationEnum
        optNoOptimization
    End Enum
End Module
