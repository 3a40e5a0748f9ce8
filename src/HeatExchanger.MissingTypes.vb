' Stands in for the enumerations that the program's code names as HeatExchanger.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class HeatExchanger
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
    Public Enum HeatModelType
        ' HexType, HexEnum's (GlobalDeclarations.vb:2474; HeatExchanger.ChangeJctSpecificParams.vb:149, 172): 0 heat rate, 7/8 controlled
        ' discharge temperature static/stagnation, 10 temperature rise, 11 enthalpy rise, 12 variable heat rate;
        ' the exchanger types 1-6 and 9 take the secondary flow (which name is which: Guessed).
        FIXED_HEATRATE_PRIMARY_PIPE = 0
        SET_DISCHARGE_TEMP_PRIMARY = 7
        SET_DISCHARGE_TEMP_TOTAL_PRIMARY_PIPE = 8
        TEMPERATURE_RISE_PRIMARY_PIPE = 10
        ENTHALPY_RISE_PRIMARY_PIPE = 11
        FLOW_VARIATION_HEATRATE = 12
        CALCULATED_F_VALUE = 6
        SPECIFIED_U_VALUE = 1
        GEOMETRY_LINE = 2
        GEOMETRY_TUBE = 9
    End Enum
End Class
