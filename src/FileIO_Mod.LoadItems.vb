Partial Module FileIO_Mod

    ''' <summary>
    ''' Read_INI_GeneralPref: load the full defaults before reading (1 loads the True variant, any
    ''' other value none).
    ''' </summary>
    Friend Const LoadAllItems As Integer = -1

End Module
