' Stands in for the enumerations that the program's code names as OutputParameter.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class OutputParameter
    ''' <summary>Used in Output_Mod.ChangeOutputControl.vb.</summary>
    Public Enum DisplayStatusEnum
        displaystatusInactive
        displaystatusDefault
    End Enum
End Class
