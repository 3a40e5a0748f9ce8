' Stands in for the enumerations that the program's code names as PumpConfig.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class PumpConfig
    ''' <summary>Used in Pump.EfficiencyPowerAndBEP.vb.</summary>
    Public Enum effcurveSourceCons
        effCurveEquation
        effCurveData
    End Enum
    ''' <summary>Used in Pump.EfficiencyPowerAndBEP.vb.</summary>
    Public Enum pumpUnitsCons
        pumpUnitsInput
        pumpUnitsPressure
    End Enum
End Class
