' Stands in for the enumerations that the program's code names as ScenarioManager.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class ScenarioManager
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum eScenarioNumber
        ONLY_ONE
    End Enum
End Class
