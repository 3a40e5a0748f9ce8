' Stands in for the enumerations that the program's code names as Pump_Mod.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module Pump_Mod
    ''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
    Public Enum PumpPressureRiseEnum
        REFERENCE_PRESSURE_RATIO
        COMPRESSOR_PRESSURE_HEAD
    End Enum
End Module
