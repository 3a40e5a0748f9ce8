' Declares, inside the partial Pump class, a private enumeration of numbered pump list item
' identifiers and a public value structure that groups reference inlet condition values. The
' enumeration only fixes integer codes, and the structure only holds four numbers; neither has any
' behavior of its own.
#Region "Imports"
Imports System
Imports System.Collections.Generic
#End Region

Partial Friend Class Pump

#Region "Enums"
    ''' <summary>
    ''' Members have the default Integer type, and only the first is given an explicit value, so
    ''' each later member takes the previous value plus one. Because the enum is Private, only code
    ''' inside Pump can use these identifiers.
    ''' </summary>
    Private Enum jctpumplistItems
        'NOTE: Each property that does not appear on PropertyTablePump should appear in this list to prevent it from
        '      getting added.
        jctpumplistSpecialCondition = 101
        ''' <summary>
        ''' Traced from the 101 above, jctpumplistPumpType is 102, jctpumplistCurrentConfig is 103,
        ''' and so on one per member.
        ''' </summary>
        jctpumplistPumpType
        jctpumplistCurrentConfig
        jctpumplistAllConfigs
        jctpumplistDesignFlow
        jctpumplistSpeed
        jctpumpListControlType
        jctpumplistViscCorrect
        jctpumplistMaxEfficiency
        jctpumplistThermalPercent
        jctpumplistSealDrag
        jctpumplistShaftSize
        jctpumplistMaxMinImpellerDia
        jctpumplistRefDensity
        jctpumplistOptFlag
        jctpumplistOptPumpList
        jctpumplistOptConstraint
        jctpumplistCurveParams
        jctpumplistPumpConstants
        jctpumplistNPSHConstants
        jctpumplistEffCurveConstants
        jctpumplistNPSHAffinityExp
        jctpumplistRunoutFlow
        jctpumplistPolyConst
        jctpumplistRempoteJct
        jctpumplistOptLink
        jctpumplistNPSHRefElev
        jctpumplistNomEfficiency
        jctpumplistNomNPSH
        ''' <summary>
        ''' The members ending in _DEAD still take values 130 through 138. Removing or inserting any
        ''' member before the end renumbers every member after it.
        ''' </summary>
        jctpumplistCostDBDesc_DEAD
        jctpumplistCostFractionOperation_DEAD
        jctpumplistCostFractionMaterial_DEAD
        jctpumplistCostFractionInstallation_DEAD
        jctpumplistCostFractionMaintenance_DEAD
        jctpumplistCostGroupMaterial_DEAD
        jctpumplistCostGroupInstallation_DEAD
        jctpumplistCostGroupMaintenance_DEAD
        jctpumplistCostGroupOperation_DEAD
        jctpumplistMotorVFDEff
        jctpumplistNumParallelPumps
        jctpumplistImpellerRatio
        jctpumplistFirstTransientData
        jctpumplistSecondTransientData
        jctpumplistPctValues
        jctpumplistTransientSpecialCondition
        jctpumplistRepeatTransient
        jctpumplistAbsoluteTime
        jctpumplistFirstEvent
        jctpumplistSecondEvent
        jctpumplistCheckValve
        jctpumplistStagStaticRise
        jctpumpListControlSetting
        jctpumplistRatedPumpSpeedRPM
        jctpumplistSlurryDeRate
        jctpumplistSlurryEffDeRate
        jctpumplistSubmergedPump
        jctpumplistPeriodic
        jctpumplistChoppedSine
        jctpumplistFrequency
        jctpumplistAmplitude
        jctpumplistInertia
        jctpumplistRatedSpeed
        jctpumplistTransientModel
        jctpumplistFourQuadData
        jctpumplistBackwardsRotation
        jctpumplistUserPumpCH
        jctpumplistUserPumpCQ
        jctpumplistUserPumpCE
        jctpumplistFourQuadRatedConditions
        jctpumplistSubmergedPumpPressure
        jctpumplistSubmergedPumpDepth
        jctpumplistSubmergedPumpTemperature
        jctpumplistPORSource
        jctpumplistPORUpper
        jctpumplistPORLower
        jctpumplistAORSource
        jctpumplistAORLowFull
        jctpumplistAORLowMin
        jctpumplistAORHighFull
        jctpumplistAORHighMin
        jctpumplistAORFlowUnits
        jctpumplistMinSpeed
        jctpumplistPipeGroup
        jctpumplistPumpCategory
        jctpumplistPumpBleedLinking
        jctpumplistPDPumpAccHead
        jctpumplistReverseFlowAllowed
        jctpumplistPerformanceCurveUsed
        ''' <summary>
        ''' jctpumplistTransientType works out to 189.
        ''' </summary>
        jctpumplistTransientType

        'Positive Displacement properties
        jctpumplistPDFlowRateType
        jctpumplistPDNumHeads
        jctpumplistPDSpeedRPM
        jctpumplistPDBore
        jctpumplistPDStroke
        jctpumplistPDRodLength
        jctpumplistPDPeriodicData
        jctpumplistRefInletConditions
        jctpumplistPDCylinderClearance
        jctpumplistPDSuctionValveOpenAngle
        jctpumplistPDSuctionValveCloseAngle
        jctpumplistPDDischargeValveOpenAngle
        jctpumplistPDDischargeValveCloseAngle
        jctpumplistPDCrankAngleOffset
        jctpumplistPDRodDiameter
        jctpumplistPDCrankEndClearanceVolume
        jctpumplistPDCylinderArrangement
        jctpumplistPDIsDoubleActing
        jctpumplistPDRecipCompressorSettings
        jctpumplistIsValveTimingEstimated
        jctpumplistClearancePercentForValveTimingEstimate
        ''' <summary>
        ''' This last member is 211. Adding new members after it leaves every existing value
        ''' unchanged.
        ''' </summary>
        jctpumplistPressureRiseForValveTimingEstimate
    End Enum

#End Region

    ''' <summary>
    ''' As a Structure this is a value type, so assigning it copies all four fields, and a new
    ''' instance starts with every field at zero. gamma is stored as Double, while the other three
    ''' fields are Single.
    ''' </summary>
    Public Structure referenceInletConditions
        Public pressure As Single
        Public temperature As Single
        Public specificGasConstant As Single
        Public gamma As Double
    End Structure

End Class
