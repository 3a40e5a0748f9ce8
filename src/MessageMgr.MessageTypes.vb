' Defines the message-type codes that tag every message the manager holds, and a query that pulls
' out all messages filed at the design-alert warning level. Stored messages sit in a two-level
' store: `messages` is keyed first by warning level, and each level enumerates pairs of message
' type and message list. The query copies the pairs for one level into a new list and leaves the
' store unchanged. Option Strict Off allows implicit narrowing conversions and late binding
' throughout this partial file, so enum members and integers can mix without casts.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Imports Arrow.Utilities.ArrowUtil

Imports CodeBase.Elements
Imports CodeBase.Output_Mod

Partial Friend Class MessageMgr

#Region "design alert interface function"
    ''' <summary>
    ''' Returns every (type, messages) pair recorded under the design-alert level, in the order that
    ''' level's collection enumerates them. The outer list is new on each call, but each pair still
    ''' points at the manager's own List(Of MsgMgrMessage), since List is a reference type. Adding
    ''' to or removing from those inner lists therefore changes the stored messages.
    ''' </summary>
    Friend Function GetAllDesignAlerts() As List(Of KeyValuePair(Of messageTypeEnum, List(Of MsgMgrMessage)))
        ' A fresh list is built so that callers never hold the manager's per-level collection
        ' itself and cannot add or remove message types in it.
        Dim assocList As New List(Of KeyValuePair(Of messageTypeEnum, List(Of MsgMgrMessage)))

        ' Testing the key first means a run with no design alerts returns an empty list instead of
        ' indexing a level that was never created.
        If messages.ContainsKey(warninglevelEnum.warninglevelDesignAlert) Then
            ' Each KeyValuePair is a structure, so the pair is copied, but the list inside it is
            ' the same object the manager keeps.
            For Each kvp As KeyValuePair(Of messageTypeEnum, List(Of MsgMgrMessage)) In messages(warninglevelEnum.warninglevelDesignAlert)
                assocList.Add(kvp)
            Next kvp
        End If

        ' Empty, never Nothing, when no design alerts exist, so callers can loop over the result
        ' without a null check.
        Return assocList
    End Function
#End Region

#Region "message types"


    ''' <summary>
    ''' Apart from the few members given explicit values at the end, every member takes its value
    ''' from its position: one more than the member before it, starting after UnknownMessage = 0.
    ''' Inserting, removing or reordering a member shifts the value of every member after it,
    ''' including maxEnum, which is tied by name to the last member.
    ''' </summary>
    Public Enum messageTypeEnum
        ''' <summary>
        ''' Unknown message.
        ''' </summary>
        UnknownMessage = 0

        ''' <summary>
        ''' First implicit value, 1, so any default or unset field of this type reads as
        ''' UnknownMessage.
        ''' </summary>
        PumpCombinedCheckValveClosedInSteadySt
        PumpEst4QSet
        Pump4QAutoSelectSet
        Pump4QBestEffPtCurve
        Pump4QSteadyStOperatingPtCurve
        Pump4QSteadyStToBestEffCurve
        ATKFChangedToImproved
        GasLaminarFlow
        TransientSolverTerminated
        SolverHadNoEventOrDA
        PipeDiamLowerEdge
        PipeDiamUpperEdge
        PipeDuctWidthLowerEdge
        PipeDuctWidthUpperEdge
        PipeDuctHeightLowerEdge
        PipeDuctHeightUpperEdge
        ''' <summary>
        ''' Value 17; counting continues unbroken across the blank lines, which group members but do
        ''' not reset numbering.
        ''' </summary>
        JctMaxMsgs

        ConstFrictionFactorsUsedInTransAnalysisFrictionEstimated
        ConstFrictionFactorsUsedInTransAnalysisSteadyStFriction

        PumpZeroFlowSteadySt
        AssignedFlowConstFlowDuringTrans
        ImpVacValveRunWithShorterTimeStepAndPipeSections
        PumpNoEffCurve
        PumpNoEffCurveNoNominalEffData
        PumpPropOutsideValidRangeViscCorrection
        PipeNegFlow
        JctNegFlow
        PipeShortElevChange
        PipeSegShortElevChange
        PumpChkValveClose
        PumpAffectedByVisc
        PumpExceedFlowCurve4QSuggested
        PumpExceedFlowCurve4QSuggestedModifiedSpeed
        SteadyResultsPumpAffectedByVisc
        Pump4QUseWithCaution
        CompFanChkValveClosed
        ChkValveClosed
        JctDefaultActionsUsed
        JctFlowRateMin
        JctFlowRateMax

        PrandtlReynoldsProductLow
        RayleighsOutsideRange
        PipeDiamLenRatio
        MeaninglessInZeroG
        HeadRiseRefToSysGLevel
        LaminarOrNonNewtonianCorrectionWasApplied
        LaminarOrNonNewtonianCorrectionShouldBeApplied
        LaminarPipesCorrectionsOff
        LaminarPipesCorrectionsOnDefault
        LaminarPipesCorrectionsOnModified
        RunStartedFromCheckpoint
        UserCancelledPartialOutput

        MultiScenarioOutputNoValidOutput
        MultiScenarioOutputNoneSelected
        MultiScenarioOutputCurrentNotDisplayed
        MultiScenarioOutputScenarioList
        MultiScenarioOutputCurrentNoOutput
        ''' <summary>
        ''' Value 58, the last of the multi-scenario output group.
        ''' </summary>
        MultiScnearioOutputErrorList

        PipeElevBelowResevElev
        TransNotExtendToStop
        DownStreamOfShockStatic
        DownStreamOfShockStag
        DownStreamOfShockStagSonicChoke
        SonicChokingAtPipe
        SonicChokingAtJct
        SonicChokingAtJctDischarge
        ''' <summary>
        ''' Value 67.
        ''' </summary>
        SysLifeXTSDiff


        PipeVelocityBelowDeposition
        WaspDurandPseudoHomogeneousRange
        WaspDurandBelowHeterogeneousRange
        WaspDurandLiuDezhongHomogeneousRange
        WaspDurandAngleLimitationSmall
        WaspDurandAngleLimitationMedium
        WaspDurandAngleLimitationSmallIntermediateElevations
        WaspDurandAngleLimitationMediumIntermediateElevations

        JctDensityChange
        AppPerformsMassBalance
        PipeOutNFPAEquivLenTableRange
        ReliefValveOpenedPressureDiffAcrossValve
        ReliefValveOpenedPressureAtValve
        ReliefValveOpenedPressureAtPipeOutlet
        ReliefValveOpenedPressureAtPipeInlet
        AssignedFlowTransChoking
        MaxMachBelowEst
        MaxMachAboveSteadyMach

        TransTempNearFluidMaxTemp
        TransTempNearFluidMinTemp
        TransTempNearSatTemp
        MOCSteadyMode
        TransientJunctionBehaviorDisabled

        VBVAirVolumeExceedingPipeVolume
        VBVAirVolumeExceedingSectionVolume
        CheckValveTypeRefSizeNotMatchedNoRecommendation
        CheckValveTypeRefSizeNotMatchedWithRecommendation
        DeadPipesWithHeatTransferInputs
        ''' <summary>
        ''' Value 96.
        ''' </summary>
        PipeReNumberLow

        SprayClosed
        PipeHasVaporVolume
        OrificeDischargeCoefficientModel
        PerryCriticalPressureRatio
        FlowAreaGreaterThanPipeArea
        RecSolutionTolerancesOrGSCParamsBeAdjusted
        PipeMaxPeakToPeakPressureLimit
        PipeVaporPressure

        SurgeTankDrained
        TankDrained
        PipeDrained
        SurgeTankOverflow
        TankOverflow

        PipeUnreliableForceCalcs
        VacBreakValvSteadyStPressureBelowCracking
        JctCavitates
        JctCavitatesPumpAsTurbine
        ReliefValveCyclesNoUniqueSolution

        FlowIntoSystemAtTank
        FlowIntoSystemAtReservoir
        PipeInletStaticPressureLowerVapor
        PipeInletStagPressureLowerVapor
        PipeOutletStaticPressureLowerVapor
        PipeOutletStagPressureLowerVapor
        PipeIntermediateElevStaticPressureLowerVapor
        PipeIntermediateElevStagPressureLowerVapor
        StaticPressureLowerVaporWithinPipe
        StagPressureLowerVaporWithinPipe
        PipeTransStaticPressureLowerVapor
        PipeTransStagPressureLowerVapor
        JctInletStaticPressureLowerVapor
        PumpInsufficientNPSH
        ''' <summary>
        ''' Value 129.
        ''' </summary>
        PumpInsufficientNPSP

        JctBEPBelowPORRange
        JctBEPAbovePORRange
        JctBEPBelowPORRangeSteadySt
        JctBEPAbovePORRangeSteadySt
        JctFlowBelowAORRange
        JctFlowAboveAORRange
        JctFlowBelowAORRangeSteadySt
        JctFlowAboveAORRangeSteadySt
        PumpAddedNegPressure
        JctExceededRunoutFlow
        ImpPumpIsufficientNPSH
        ImpPumpIsufficientNPSP
        PosDispPumpAddedNegPressure

        PumpStandardCurveHeadRiseNeg4QSuggested
        PumpStandardCurveHeadRiseNegSetToZero4QSuggested
        PumpExceedCurveQuadrantNotClosed4QSuggested
        PumpStandardCurveHeadRisePowerEstimated4QSuggested
        PumpStandardCurveNegPower4QSuggested
        PumpOver100Efficiency
        PumpOver100EfficiencyFathom

        PRVCouldntControlPressure
        PSVCouldntControlPressure
        FCVCouldntControlFlow

        PipeInletTempAboveMaxFluidTemp
        PipeExitTempAboveMaxFluidTemp
        PipeInletTempBelowMinFluidTemp
        PipeExitTempBelowMinFluidTemp

        PipeInletAmbFluidFilmTempLow
        PipeOutletAmbFluidFilmTempLow
        PipeInletAmbFluidFilmTempHigh
        PipeOutletAmbFluidFilmTempHigh

        JctEnergyImbalance
        JctInletOutletStagEnthalpyDiff
        ExceededEnthalpyTableMaxPressure

        JctFlowImbalance
        JctFlowRateDropoff
        UserEarlyTermination
        NotMeaningfulInVariableDensity
        JctExtrapolatedTrans

        PipeReynoldsExceedsMax
        CtrValveOutsideValidRange
        ''' <summary>
        ''' Value 225, shared with the alias WARN_SPL below.
        ''' </summary>
        JctPossibleCavitation
        InvalidGSCGoal
        PipeTempAtOrBeloweUserMinTemp
        PipeTempAtOrAboveUserMaxTemp
        PipePresAtOrBelowUserMinPres
        PipePresAtOrAboveUserMaxPres
        ''' <summary>
        ''' Value 177.
        ''' </summary>
        PumpBackwardsFlowUnrelialeHeadData

        PipeLargeVaporVolume
        PipeNegFlowInNFPAPath

        ChempakPipeTempBelowSaturation
        SteamCalcPipeTempBelowSaturation
        AFTStandardPipePressAboveSaturation

        SeparatorNoneEntering
        SeparatorOnlyAAAAEntering
        JctIgnoredSonicChoking
        CompFanAddedNegPressure
        CompFanOver100Efficiency

        ArrowIterMessage
        FlowBalanceDisabled
        EnergyBalanceDisabled

        CPPipeInletTempLow
        CPPipeOutletTempLow
        CPPipeInletTempHigh
        CPPipeOutletTempHigh
        CPPipeInletPressureLow
        CPPipeOutletPressureLow
        CPPipeInletPressureHigh
        CPPipeOutletPressureHigh

        MultiplePipesCanSetStatPressure
        MOCSteadyVelocityDiff
        ArtificialTransientResolutionDisabled
        AFTArrowSteadyBypassed

        CompressorReverseFlow
        MaxTempAboveEst
        MaxTempBelowEst
        AutoSecNotDesiredError
        TransTempAboveFluidMaxTemp
        TransTempBelowFluidMinTemp
        TransTempBelowSatTemp

        TankFlowIntoSystem
        TankFlowIntoSystemTrans

        PFANumMaxPeakExceeded
        PFAMaxPeakPresAt
        PFALargestPeakPresOverLimit
        PFAAllPeakPressOK
        PFAVaporPress
        PFAAllVaporPressOK

        CompFanHadNegPower
        CompFanExceedFlowCurve
        CompFanHadNegHead

        TransientThermalStabilityCriteriaExceeded
        SprayClosedButShouldBeOpen
        SprayinNFPAPathClosed
        TransRestrAreaBelowVaporPressure

        SoundPowerLevelExceedsGuideline
        CompressorMapLowSpeed
        CompressorMapHighSpeed
        CompressorMapLowFlow
        ''' <summary>
        ''' Value 229.
        ''' </summary>
        CompressorMapHighFlow

        SectioningSchemeHasHighVariance
        WeirOverflowUpstream
        WeirOverflowDownstream
        WeirOverflowTransient

        FourQPumpSpecialConditionOffwithFlow

        PipeDesignReqViolated
        JctDesignReqViolated
        JctCavitatesInfinitePipeUnsupporded
        ImpArtificialTransPipeUnsteadyInitialPressure
        ImpArtificialTransPipeUnsteadyInitialFlow
        ImpJctFixedStagPressureNotMaintained
        JctRevFlowHeadUncalculated

        RelaxationLowerPressureTolerance
        RelaxationLowerFlowTolerance

        PRVCouldntControlPressurePressureAdded
        PRVCouldntControlPressurePressureAddedFullOpenDp
        PRVCouldntControlPressureReverseFlow
        PRVCouldntControlPressureReverseFlowPressureAdded
        PRVCouldntControlPressureFlowChoked
        PSVCouldntControlPressurePressureAdded
        PSVCouldntControlPressurePressureAddedFullOpenDp
        PSVCouldntControlPressureReverseFlow
        PSVCouldntControlPressureReverseFlowPressureAdded
        PSVCouldntControlPressureFlowChoked
        FCVCouldntControlFlowPressureAdded
        ''' <summary>
        ''' Value 255, closing the pressure and flow control valve group.
        ''' </summary>
        FCVCouldntControlFlowPressureAddedFullOpenDp

        GlobalMassBalanceDisabled
        GlobalEnergyBalanceDisabled
        InvalidAutoSizingResult
        NotConvergedResults
        PipeVaporVolumeOver100
        JctSpecifiedFlowOutAboveSonicFlow
        JctSpecifiedFlowThroughAboveSonicFlow
        CtrValveRequiredSupplyFlowAboveSonicFlow

        PipePathFlowAboveSonicFlow

        JctNormStandardFlowUnitsInDynamicGasMixingPath
        JctRevFlowCompFanPressureRiseNotPredicted
        InitialCostDesignReqViolated
        SolverError
        MOCSteadyNotSettled
        MaxMachAboveEst
        MOCInterpolationAbove1
        PipeMachAbove1
        DynamicMixingOver5MolePercentH2O
        DynamicMixingWithDryAir
        FiniteTankExperiencesDynamicMixing
        ZeroLengthConnectorHadCavitation
        DetailedTeeAutoOrientationInconsistencies
        ''' <summary>
        ''' Value 278.
        ''' </summary>
        PressureBelowAbsZero

        VersionIsPreRelease
        ChkValveNegPressure
        ReliefValveUpstreamPressureAboveCracking
        CtrlValveAddedPressure

        ''' <summary>
        ''' Value 283, immediately before the block of DA members.
        ''' </summary>
        TransientSolverHaltedOnError

        ''' <summary>
        ''' DA block runs from 284 here to 324 at DAForceMaxWH. Most element kinds have a Min,
        ''' MinSteady, Max and MaxSteady member in that order, and the WH members at the end have
        ''' only Min and Max.
        ''' </summary>
        DAPipeMin
        DAPipeMinSteady
        DAPipeMax
        DAPipeMaxSteady
        DAJctMin
        DAJctMinSteady
        DAJctMax
        DAJctMaxSteady
        DAPumpMin
        DAPumpMinSteady
        DAPumpMax
        DAPumpMaxSteady
        DACompFanMin
        DACompFanMinSteady
        DACompFanMax
        DACompFanMaxSteady
        DAValveMin
        DAValveMinSteady
        DAValveMax
        DAValveMaxSteady
        DAHeatExMin
        DAHeatExMinSteady
        DAHeatExMax
        DAHeatExMaxSteady
        ''' <summary>
        ''' These four take their positional values whatever file type is loaded, so members after
        ''' them keep the same numbers in every case.
        ''' </summary>
        DATankMin       'Arrow files only (variable vapor pressure)
        DATankMinSteady 'Arrow files only
        DATankMax       'Arrow files only (variable vapor pressure)
        DATankMaxSteady 'Arrow files only
        DAReservoirMin
        DAReservoirMinSteady
        DAReservoirMax
        DAReservoirMaxSteady
        DAPipeMinWH
        DAPipeMaxWH
        DAGenJctMinWH
        DAGenJctMaxWH
        DAPumpMinWH
        DAPumpMaxWH
        DAValveMinWH
        DAValveMaxWH
        ''' <summary>
        ''' Value 324, the last DA member.
        ''' </summary>
        DAForceMaxWH

        'Sonic Choking Tabular Report
        SCTabSonicChokingAtJct
        ''' <summary>
        ''' Values 325 for the member above, 326 here and 327 on the next line.
        ''' </summary>
        SCTabSonicChokingAtPipeConnectToJct
        SCTabSonicChokingAtJctDischarge

        ''' <summary>
        ''' Value 328, first of the PS group, which ends at 335.
        ''' </summary>
        PSAllOK
        PSNumItems
        PSMostSevere
        PSItemsPSI
        PSItemsKPA
        PSAllVaporMarginsOK
        PSBelowVaporMargins
        PSLocationsBelowVaporMargins

        ForcePipeNotInScenario
        ForceDupStartEndStations
        ForceMovedEndNode
        ForceInvalidLength
        ForceInvalidPath
        ''' <summary>
        ''' Value 341.
        ''' </summary>
        APIMessage

        ReciprocatingPumpWithoutSteadying

        ForcePathIsBranching

        FillingDrainingInvalidDrainedJunction
        FillingDrainingTwoPhaseCondition
        ''' <summary>
        ''' Value 346, the highest positional value.
        ''' </summary>
        FillingDrainingMultipleGasBubblesAtStation

        ''' <summary>
        ''' maxEnum equals 346 as an alias, not a new value. A loop from 0 to maxEnum covers every
        ''' positional member once. An explicitly valued member above it, such as
        ''' TurbEnFricATKFButLamFricDB, falls outside that loop.
        ''' </summary>
        maxEnum = FillingDrainingMultipleGasBubblesAtStation
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        MSG_LAST = 347
        ''' <summary>
        ''' Declaring an alias equal to an existing member gives two names one value. ToString or
        ''' Enum.GetName on that value may return either name, so output that shows names should not
        ''' rely on which one appears.
        ''' </summary>
        WARN_SPL = SoundPowerLevelExceedsGuideline ' posted for junctions above 155 dB (SOLVMOD2.PipeInternalVarsAndSoundPower.vb:587-595)
        ''' <summary>
        ''' Same value as GasLaminarFlow, which is 2. Comparing against either name gives the same
        ''' result.
        ''' </summary>
        cmmnOREAR = GasLaminarFlow ' posted by CheckLaminarGasFlow (SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb:727-761)
        ' Guessed: no member shows its meaning; above 346, so addMessage drops it.
        TurbEnFricATKFButLamFricDB = 350
    End Enum
#End Region

End Class
