' Stands in for the enumerations that the program's code names as Units_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Units_Mod
    ''' <summary>Used in AreaChange_Form.JunctionFormInterfaceAndButtons.vb.</summary>
    Public Enum readoutunitsOption
        readoutOptionConnPipeMethod
        readoutOptionMinPipeMethod
        readoutOptionMaxPipeMethod
        readoutOptionConnPipeArea
        readoutOptionUserArea
        readoutOptionUserDiameter
    End Enum
End Module
