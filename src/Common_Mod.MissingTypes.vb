' Stands in for the enumerations that the program's code names as Common_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Common_Mod
    ''' <summary>Used in Scenario.GroupManagerAndReportStrings.vb.</summary>
    Public Enum runmodenum
        runmodsteady = 1 ' ScenarioAnalysisType 1 steady, 2 transient (Scenario.GroupManagerAndReportStrings.vb:876-884, Scenario.SysPropsAndFileWrites.vb:416-419), as analysisTypeEnum
        runmodtransient = 2
        runmodsstransient = 3
    End Enum
End Module
