' Stands in for the enumerations that the program's code names as FileIO_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module FileIO_Mod
    ''' <summary>Used in GraphFormat_Form.ButtonsAndHighlight.vb.</summary>
    Public Enum INIFileDirectoryTypeEnum
        INIFileDirectory_User
    End Enum
End Module
