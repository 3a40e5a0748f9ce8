' Stands in for the enumerations that the program's code names as ViscosityModel.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class ViscosityModel
    ''' <summary>Used in AnalysisSetup/FluidPropertiesData.vb.</summary>
    Public Enum ViscosityModelEnum
        VISCOS_NHNC
        VISCOS_DUFFY
        VISCOS_BRECHT
        VISCOS_POWLAW
        VISCOS_BINGHAM
        VISCOS_MISSING
        VISCOS_HOMO_SCALEUP
        VISCOS_HERSCHEL_BULKLEY = 8 ' model number of chb and GetViscText
    End Enum
End Class
