' Stands in for the enumerations that the program's code names as CommonControls.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module CommonControls
    ''' <summary>Used in AS_EnvironmentalProperties_GasUC.vb.</summary>
    Public Enum ControlArrangeModeEnum
        pad_screen_top
    End Enum
End Module
