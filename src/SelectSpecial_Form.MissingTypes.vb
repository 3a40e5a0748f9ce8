' Stands in for the enumerations that the program's code names as SelectSpecial_Form.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class SelectSpecial_Form
    ''' <summary>Used in GraphData_Form.SelectionButtonsAndLegend.vb.</summary>
    Public Enum AllowObjType
        ' Numbers are the AllowOnlyObjType codes: 1 junctions only, 2 pipes only.
        AllowOnlyJunctions = 1
        AllowOnlyPipes = 2
    End Enum
End Class
