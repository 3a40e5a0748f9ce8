' Stands in for the enumerations that the program's code names as Workspace_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Workspace_Mod
    ''' <summary>Used in Pump_Form.PumpDiagram.vb.</summary>
    Public Enum slurry
        none
    End Enum
End Module
