' Stands in for the enumerations that the program's code names as Compare_Export.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Compare_Export
    ''' <summary>Used in SolveMod.41.vb.</summary>
    Public Enum CompareExport
        CreateParameter
    End Enum
End Class
