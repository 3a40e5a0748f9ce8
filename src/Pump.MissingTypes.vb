' Stands in for the enumerations that the program's code names as Pump.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class Pump
    ''' <summary>Used in Pump.10.vb.</summary>
    Public Enum DerateMethodEnum
        FromPercentFines
    End Enum
    ''' <summary>Used in CurveFit_Form.20.vb.</summary>
    Public Enum eDefinedBy
        EfficiencyDefined
        PowerDefined
    End Enum
    ''' <summary>Used in CurveFit_Form.20.vb.</summary>
    Public Enum eParameterVariants
        flowCorrectedVolumeFlow
        flowNonDimensionalSpeed
        flowVolMassFlow
    End Enum
    ''' <summary>Used in CurveFit_Form.20.vb.</summary>
    Public Enum ePressureParameterVariants
        pressureOutletStagnationPressureRatio
        pressureDPGage
        pressureInletStagnationPressureRatio
    End Enum
End Class
