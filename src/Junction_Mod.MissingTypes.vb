' Stands in for the enumerations that the program's code names as Junction_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Junction_Mod
    ''' <summary>Used in CheckValve.vb.</summary>
    Public Enum CurveFitTypeEnum
        udefCurveCharnEnum
        cfDienerEnum
        udefCurveXYFofPositionEnum
    End Enum
    ''' <summary>Used in Tank_Form.ThermoAndInitialConditions.vb.</summary>
    Public Enum eAppCode
        ECLIPSEPlus
        Forza
    End Enum
    ''' <summary>Used in Tank_Form.ThermoAndInitialConditions.vb.</summary>
    Public Enum eEventOperator
        ' Compared with list index 2, the "Equal To" operator (optOperatorTypeEqual; the twin forms compare 2).
        Not_Equal = 2
    End Enum
    ''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
    Public Enum PRVLTEnum
        prvlossYES
    End Enum
    ''' <summary>Used in CheckValve.ModelDataValues.vb.</summary>
    Public Enum specialConditionType
        Dynamic
    End Enum
End Module
