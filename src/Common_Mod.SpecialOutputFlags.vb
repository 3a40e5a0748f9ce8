Partial Module Common_Mod

    ''' <summary>
    ''' Output types for GetSpecialOutputFlags: a value that does not apply to the object is shown
    ''' as "n/a" (output type 3).
    ''' </summary>
    Friend Const specialFlagNAInAllValuesCalc As Integer = 3
    Friend Const specialFlagNAInClosedJct As Integer = 3

End Module
