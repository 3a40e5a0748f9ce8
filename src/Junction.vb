''' <summary>
''' Enumerations that junction code names through the Junction qualifier (Junction.ModelDataEnum and
''' the like). Only the enumerations and members the code uses are here.
''' </summary>
Friend NotInheritable Class Junction

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Model-data item IDs of the heat exchanger (HeatExchanger.GetMDParameterValue). They share
    ''' the numbering of HeatExchanger.jctheatexchlistItems, which starts at 101 with the special
    ''' condition; each item takes the number of the list row it reports. Default3 to Default10
    ''' fill 117 to 124. 125 and 126 (tube length, tube fittings) have no model-data item.
    ''' </summary>
    Public Enum ModelDataEnum
        mDHeatLossType = 102
        mDHeatLossValue = 103
        mDHeatFlowNature = 104
        mDHeatVariableKNature = 105
        mDHeatExchangerType = 106
        mDHeatHeatRate = 107
        ''' <summary>Heat rate shown as a temperature (exit temperature row).</summary>
        mDHeatHeatRateQ = 108
        mDHeatSecondFluidFlowRate = 109
        mDHeatSecondFluidSpecificHeat = 110
        mDHeatSecondFluidInletTempDisplayOnly = 111
        mDHeatSecondArea = 112
        mDHeatSecondConvCoeff = 113
        mDHeatHeatTransferDesignFactor = 114
        ''' <summary>Base area.</summary>
        mDHeatDefault1 = 115
        ''' <summary>Optimization (cost/sizing) flag.</summary>
        mDHeatDefault2 = 116
        mDHeatDefault3 = 117
        mDHeatDefault4 = 118
        mDHeatDefault5 = 119
        mDHeatDefault6 = 120
        mDHeatDefault7 = 121
        mDHeatDefault8 = 122
        mDHeatDefault9 = 123
        mDHeatDefault10 = 124
        ''' <summary>Temperature rise (hxTRSet).</summary>
        mDHeatHeatRateAlt = 127
        ''' <summary>Enthalpy rise (hxESet).</summary>
        mDHeatHeatRateCalculated = 128
        ''' <summary>Heat rate table (hxRawDataHeatRate).</summary>
        mDHeatExchangerFixedHeat = 129
        mDHeatCreateNewInitialConditions = 130
        mDHeatApplyInitialConditionsToParent = 131
        mDHeatReferenceDensity = 132
        mDHeatTransientHeatRate = 133
        mDHeatTransientSecondaryInletTemperature = 134
        mDHeatTransientValuesPctDependent = 135
        ''' <summary>Reports the transient special condition.</summary>
        mDHeatTransientRepeatTime = 136
        mDHeatTransientRepeat = 137
        mDHeatTransientAbsoluteTime = 138
        mDHeatTransientStartEvent = 139
        mDHeatTransientStopEvent = 140
    End Enum

    ''' <summary>
    ''' Index into a heat exchanger's transient data sets: element 0 is the heat-rate ("First")
    ''' table and element 1 the secondary inlet temperature ("Second") table.
    ''' </summary>
    Public Enum TransientValuesEnum
        EnumHeatRate = 0
        EnumSecondaryInletTemp = 1
    End Enum

    ''' <summary>
    ''' Base-area setting of a heat exchanger, numbered as its reports read it (0 upstream pipe,
    ''' 1 downstream pipe, 2 user area, 3 user diameter/calculated).
    ''' </summary>
    Public Enum BaseAreaTypeEnum
        bsUpstreamConnection = 0
        bsDownstreamConnection = 1
        bsUserDefined = 2
        bsCalculate = 3
    End Enum

    ''' <summary>
    ''' Transient special condition of a heat exchanger. Its reports read 0 as "None" and 1 as
    ''' "Ignore Transient Data"; the other two have no stored value to follow.
    ''' </summary>
    Public Enum TransientHrSpecialCombEnum
        dsNORMAL = 0
        dsIGNORE = 1
        dsINFINITEPIPE = 2
        dsNOTRAN = 3
    End Enum

    ''' <summary>Junction types, numbered as JunctionTypeEnum.</summary>
    Public Enum jcttype
        TeeWye = JunctionTypeEnum.TEE_AND_WYE
    End Enum

End Class
