' Stands in for the enumerations that the program's code names as DatabaseObject.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class DatabaseObject
    ''' <summary>Used in PumpSuggestForm.SourceDBAndPumpArray.vb.</summary>
    Public Enum dbactivityEnum
        dbactivityEngineering
    End Enum
    ''' <summary>Used in DBManage_Material_Form.SetDefaultsAndDataSetLists.vb.</summary>
    Public Enum dbstructureorigin
        Custom
        Size
        Material
    End Enum
    ''' <summary>Used in DBCustom_Mod.UserDataAndMaterialLibs.vb.</summary>
    Public Enum dbwriteprivilegeEnum
        ' SetStaticDatabases writes these in the source-type field of the internal library (read
        ' only) and the local user library (writable), which the library lists give
        ' dbsourcetypeInternal (1) and dbsourcetypeLocalUser (2) (LoadAvailableEngDBs).
        dbwriteprivilegeReadOnly = 1
        dbwriteprivilegeWrite = 2
    End Enum
End Class
