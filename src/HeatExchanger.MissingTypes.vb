' Stands in for the enumerations that the program's code names as HeatExchanger.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class HeatExchanger
    ''' <summary>Used in SOLVMOD2.13.vb.</summary>
    Public Enum HeatModelType
        FIXED_HEATRATE_PRIMARY_PIPE
        SET_DISCHARGE_TEMP_PRIMARY
        SET_DISCHARGE_TEMP_TOTAL_PRIMARY_PIPE
        TEMPERATURE_RISE_PRIMARY_PIPE
        ENTHALPY_RISE_PRIMARY_PIPE
        FLOW_VARIATION_HEATRATE
        CALCULATED_F_VALUE
        SPECIFIED_U_VALUE
        GEOMETRY_LINE
        GEOMETRY_TUBE
    End Enum
End Class
