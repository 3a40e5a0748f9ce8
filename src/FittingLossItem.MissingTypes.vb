' Stands in for the enumerations that the program's code names as FittingLossItem.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class FittingLossItem
    ''' <summary>Used in Junction_Mod.CommonDataTransfer.vb.</summary>
    Public Enum CustomNameOptionEnum
        useMaxLength
    End Enum
End Class
