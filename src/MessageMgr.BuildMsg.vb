' Builds the contents of one MsgMgrMessage from a message type, its string parameters and the
' object it refers to. buildMsg takes the level from msgLevel, the object kind from msgObjType and
' the leading words from msgText. It then splits the parameters into fragments of at most six,
' each fragment's text written by msgPlaceholders and its values bound by newMsgFragment. Both of
' those read msgParamKeys, so the nth placeholder written into a fragment's text is always the key
' its nth value is stored under. The three lookups are Select Case tables with no state, so a new
' message type must be added to each table where it should not get the default.
Partial Friend Class MessageMgr

#Region "Build messages"
    ' Placeholder keys of a message fragment, in the order the parameters fill them.
    Private Shared ReadOnly msgParamKeys() As String = {"xxxx", "yyyy", "zzzz", "aaaa", "bbbb", "cccc"}

    ''' <summary>
    ''' Fills a new message for its type: level, object type and ID, output type and the text
    ''' fragments. The text is the type's name in words followed by the parameters, six to a
    ''' fragment. Multi-object types (moList) keep the words as a header fragment and put each
    ''' object's parameters on their own row, so later messages of the type add only that row.
    ''' </summary>
    Private Sub buildMsg(msg As MsgMgrMessage, msgType As messageTypeEnum, params As List(Of String), refTo As Integer, transOrXTS As Boolean)
        ' The type is stored first; the level and object kind set next are derived only from it
        ' and refTo, never from params.
        msg.msgType = msgType
        msg.warningLevel = msgLevel(msgType)
        ' refTo is appended as given, -1 included, so the ID list records exactly what the caller
        ' passed even for a message that has no object.
        msg.objID.Add(refTo)
        ' A message tied to an object is kept once per object. One with no object (-1) may be
        ' added again with other parameters.
        If refTo = -1 Then
            ' Only the exact value -1 selects mtBadForm; every other refTo, including other
            ' negative numbers such as the negative pipe numbers of the iteration message, gives
            ' mtSmoothForm.
            msg.outputType = MsgMgrMessage.messageOutputTypeEnum.mtBadForm
        Else
            msg.outputType = MsgMgrMessage.messageOutputTypeEnum.mtSmoothForm
        End If
        ' msgObjType tests refTo = -1 before it looks at the type, so an objectless message is
        ' objtypeBoth whatever its type.
        msg.objtype = msgObjType(msgType, refTo)

        ' numShown is how many parameters become placeholders. It starts as all of them, and only
        ' the water hammer design alert case below lowers it. Parameters past numShown stay in
        ' params, but no fragment reads them.
        Dim numShown As Integer = params.Count
        Select Case msgType
            ' Math.Min only lowers the count. Eight parameters give numShown 5, so only xxxx to
            ' bbbb are written and params 5 to 7 never reach the text. Four parameters stay at 4.
            ' DAForceMaxWH is not in this list, so all of its parameters are shown.
            Case messageTypeEnum.DAPipeMinWH, messageTypeEnum.DAPipeMaxWH, messageTypeEnum.DAGenJctMinWH, messageTypeEnum.DAGenJctMaxWH,
                 messageTypeEnum.DAPumpMinWH, messageTypeEnum.DAPumpMaxWH, messageTypeEnum.DAValveMinWH, messageTypeEnum.DAValveMaxWH
                ' Transient design alert hits carry output name, value, object, location and time,
                ' then the time step, violating value and alert set ID, which are not shown.
                numShown = Math.Min(numShown, 5)
            ' This case and the next build a fixed two-fragment shape and return early. They
            ' bypass the moList test and the six-per-fragment split whatever the parameter count.
            ' This case needs at least two entries in params, or params(1) throws
            ' ArgumentOutOfRangeException.
            Case messageTypeEnum.MultiScnearioOutputErrorList
                ' The caller passes the header line (empty after the first scenario), then the
                ' scenario's line. Both are already in the output language.
                msg.msgFragments.Add(newMsgFragment(params(0), LangGroupEnum.langgroupCONSTRAINTS, Nothing, 0, 0))
                ' The scenario line is a row fragment, so it goes on its own indented line under
                ' the header. Both fragments here pass params as Nothing with count 0, so
                ' newMsgFragment binds no placeholder values to them.
                msg.msgFragments.Add(newMsgFragment(params(1), LangGroupEnum.langgroupCONSTRAINTS, Nothing, 0, 0, True))
                ' Exactly one fragment, the header, comes before the row, so the skip is 1, the
                ' same value the moList path uses.
                msg.multiObjFgmntSkip = 1
                ' Returning here stops the generic code below from appending a second set of
                ' fragments built from the same parameters.
                Exit Sub
            ' Unlike the error list, the header here is the type's own words from msgText. Only
            ' params(0), the scenario line, is used, and any further parameters are ignored. An
            ' empty params list throws at params(0).
            Case messageTypeEnum.MultiScenarioOutputScenarioList
                ' The header is tagged langgroupGENERAL like every msgText fragment, while the
                ' scenario row below keeps langgroupCONSTRAINTS, as both error list fragments do.
                msg.msgFragments.Add(newMsgFragment(msgText(msgType), LangGroupEnum.langgroupGENERAL, Nothing, 0, 0))
                msg.msgFragments.Add(newMsgFragment(params(0), LangGroupEnum.langgroupCONSTRAINTS, Nothing, 0, 0, True))
                msg.multiObjFgmntSkip = 1
                ' The early exit matters here too: without it this type would fall through to the
                ' moList or plain path and add fragments built from the scenario line as a
                ' parameter.
                Exit Sub
        End Select

        ' Membership in moList decides the layout. A type in it never gets the ": " separator,
        ' because its words and its values sit in different fragments.
        If moList.Contains(msgType) Then
            ' The header holds the type's words with no placeholders and no parameters, so it does
            ' not depend on any one object's values.
            msg.msgFragments.Add(newMsgFragment(msgText(msgType), LangGroupEnum.langgroupGENERAL, Nothing, 0, 0))
            ' The skip counts the one header fragment that comes before the row fragments added in
            ' the loop.
            msg.multiObjFgmntSkip = 1
            ' With zero parameters this loop does not run, and the message is the header alone.
            ' With numShown 8, first = 0 builds a row "xxxx, yyyy, zzzz, aaaa, bbbb, cccc" bound
            ' to params 0 to 5, and first = 6 builds ", xxxx, yyyy" bound to params 6 and 7.
            For first As Integer = 0 To numShown - 1 Step 6
                ' Only the group with first = 0 is a row start. Later groups pass newRow False and
                ' open with ", ", so they continue the same object's line instead of starting a
                ' new one. Each group's placeholders restart at xxxx because every fragment holds
                ' its own set of keys.
                msg.msgFragments.Add(newMsgFragment(If(first = 0, "", ", ") & msgPlaceholders(numShown - first), LangGroupEnum.langgroupGENERAL, params, first, numShown - first, first = 0))
            Next first
        Else
            ' Math.Max keeps the upper bound at 0 when there are no parameters, so the loop still
            ' runs once and the type's words are emitted. With the plain bound the range 0 To -1
            ' would add no fragment, and the message would have no text.
            For first As Integer = 0 To Math.Max(numShown - 1, 0) Step 6
                ' Only the first fragment carries the type's words; a later fragment starts from
                ' an empty string and holds only placeholders.
                Dim fragText As String = If(first = 0, msgText(msgType), "")
                ' The separator is ": " after the words and ", " between groups. Three parameters
                ' on PipeNegFlow give "Pipe negative flow: xxxx, yyyy, zzzz", and seven give the
                ' six-placeholder first fragment followed by ", xxxx" bound to params(6). The
                ' numShown > 0 test keeps a parameterless message from ending in a bare colon.
                If numShown > 0 Then fragText &= If(first = 0, ": ", ", ") & msgPlaceholders(numShown - first)
                ' The count passed is everything still remaining from first. newMsgFragment binds
                ' at most six of them, which matches the at most six keys msgPlaceholders wrote
                ' into this fragment's text.
                msg.msgFragments.Add(newMsgFragment(fragText, LangGroupEnum.langgroupGENERAL, params, first, numShown - first))
            Next first
        End If
    End Sub

    ''' <summary>
    ''' "xxxx, yyyy, ..." for up to six parameters.
    ''' </summary>
    Private Shared Function msgPlaceholders(count As Integer) As String
        ' String.Join with a start index and a count joins that many keys from the front of
        ' msgParamKeys, so count 2 gives "xxxx, yyyy" and count 0 gives an empty string. The cap
        ' of 6 keeps a larger count from running past the six-key array. A negative count would
        ' throw, but buildMsg only calls this inside loops where numShown - first is positive, or
        ' behind numShown > 0.
        Return String.Join(", ", msgParamKeys, 0, Math.Min(count, 6))
    End Function

    ''' <summary>
    ''' A fragment whose placeholders take up to six parameters from params, starting at first.
    ''' A row fragment (newRow) starts a new line for one object under the message's first line.
    ''' </summary>
    Private Shared Function newMsgFragment(text As String, langGroup As LangGroupEnum, params As List(Of String), first As Integer, count As Integer, Optional newRow As Boolean = False) As MsgMgrMessage.messageFragment
        Dim fragment As New MsgMgrMessage.messageFragment
        ' The text is stored as the caller built it. Its placeholders are tied to values only
        ' through the keys set in the loop below, so text and keys must come from the same count.
        fragment.FragmentString = text
        fragment.langGroup = langGroup
        ' The three layout flags always move together. A row fragment starts a new line, is
        ' indented and marks a new object, while a header or continuation fragment sets none of
        ' them.
        fragment.addNewline = newRow
        fragment.addTab = newRow
        fragment.newObj = newRow
        ' Math.Min keeps the loop within the six keys. params may be Nothing only when count is 0,
        ' as in the multi-scenario calls, because the loop body then never runs. With first = 6
        ' and count = 2, params(6) is stored under xxxx and params(7) under yyyy; the caller must
        ' keep first plus the bound count within params.
        For i As Integer = 0 To Math.Min(count, 6) - 1
            ' An empty parameter would switch off all substitution when it is the first one, so
            ' it is shown as a space.
            fragment.params(msgParamKeys(i)) = If(String.IsNullOrEmpty(params(first + i)), " ", params(first + i))
        Next i
        Return fragment
    End Function

    ''' <summary>
    ''' The object a message points at: none when refTo is -1 (or for the multi-scenario list,
    ''' whose refTo is a scenario position), a pipe for the pipe types, else a junction.
    ''' </summary>
    Private Shared Function msgObjType(msgType As messageTypeEnum, refTo As Integer) As ComponentData.objtypesEnum
        ' This test comes before the type lookup, so refTo -1 yields objtypeBoth for every type,
        ' including the pipe types and the iteration message below.
        If refTo = -1 Then Return ComponentData.objtypesEnum.objtypeBoth
        Select Case msgType
            ' These multi-scenario types return objtypeBoth for any refTo, so a non-negative refTo
            ' on them is never read as a pipe or junction number.
            Case messageTypeEnum.MultiScenarioOutputNoValidOutput, messageTypeEnum.MultiScenarioOutputNoneSelected,
                 messageTypeEnum.MultiScenarioOutputCurrentNotDisplayed, messageTypeEnum.MultiScenarioOutputScenarioList,
                 messageTypeEnum.MultiScenarioOutputCurrentNoOutput, messageTypeEnum.MultiScnearioOutputErrorList
                Return ComponentData.objtypesEnum.objtypeBoth
            ' Being in this list is the only way a message points at a pipe. A type left out falls
            ' to Case Else and is treated as a junction, even one whose name mentions a pipe, such
            ' as VBVAirVolumeExceedingPipeVolume.
            Case messageTypeEnum.GasLaminarFlow, messageTypeEnum.PipeDiamLowerEdge, messageTypeEnum.PipeDiamUpperEdge, messageTypeEnum.PipeDuctWidthLowerEdge,
                 messageTypeEnum.PipeDuctWidthUpperEdge, messageTypeEnum.PipeDuctHeightLowerEdge, messageTypeEnum.PipeDuctHeightUpperEdge,
                 messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisFrictionEstimated, messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisSteadyStFriction,
                 messageTypeEnum.PipeNegFlow, messageTypeEnum.PipeShortElevChange, messageTypeEnum.PipeSegShortElevChange, messageTypeEnum.PrandtlReynoldsProductLow,
                 messageTypeEnum.RayleighsOutsideRange, messageTypeEnum.PipeDiamLenRatio, messageTypeEnum.LaminarOrNonNewtonianCorrectionWasApplied,
                 messageTypeEnum.LaminarOrNonNewtonianCorrectionShouldBeApplied, messageTypeEnum.PipeElevBelowResevElev, messageTypeEnum.SonicChokingAtPipe,
                 messageTypeEnum.PipeVelocityBelowDeposition, messageTypeEnum.WaspDurandPseudoHomogeneousRange, messageTypeEnum.WaspDurandBelowHeterogeneousRange,
                 messageTypeEnum.WaspDurandLiuDezhongHomogeneousRange, messageTypeEnum.WaspDurandAngleLimitationSmall,
                 messageTypeEnum.WaspDurandAngleLimitationMedium, messageTypeEnum.WaspDurandAngleLimitationSmallIntermediateElevations,
                 messageTypeEnum.WaspDurandAngleLimitationMediumIntermediateElevations, messageTypeEnum.PipeOutNFPAEquivLenTableRange,
                 messageTypeEnum.DeadPipesWithHeatTransferInputs, messageTypeEnum.PipeReNumberLow, messageTypeEnum.PipeHasVaporVolume,
                 messageTypeEnum.PipeMaxPeakToPeakPressureLimit, messageTypeEnum.PipeVaporPressure, messageTypeEnum.PipeDrained,
                 messageTypeEnum.PipeUnreliableForceCalcs, messageTypeEnum.PipeInletStaticPressureLowerVapor, messageTypeEnum.PipeInletStagPressureLowerVapor,
                 messageTypeEnum.PipeOutletStaticPressureLowerVapor, messageTypeEnum.PipeOutletStagPressureLowerVapor,
                 messageTypeEnum.PipeIntermediateElevStaticPressureLowerVapor, messageTypeEnum.PipeIntermediateElevStagPressureLowerVapor,
                 messageTypeEnum.StaticPressureLowerVaporWithinPipe, messageTypeEnum.StagPressureLowerVaporWithinPipe,
                 messageTypeEnum.PipeTransStaticPressureLowerVapor, messageTypeEnum.PipeTransStagPressureLowerVapor, messageTypeEnum.PipeInletTempAboveMaxFluidTemp,
                 messageTypeEnum.PipeExitTempAboveMaxFluidTemp, messageTypeEnum.PipeInletTempBelowMinFluidTemp, messageTypeEnum.PipeExitTempBelowMinFluidTemp,
                 messageTypeEnum.PipeInletAmbFluidFilmTempLow, messageTypeEnum.PipeOutletAmbFluidFilmTempLow, messageTypeEnum.PipeInletAmbFluidFilmTempHigh,
                 messageTypeEnum.PipeOutletAmbFluidFilmTempHigh, messageTypeEnum.PipeReynoldsExceedsMax, messageTypeEnum.PipeTempAtOrBeloweUserMinTemp,
                 messageTypeEnum.PipeTempAtOrAboveUserMaxTemp, messageTypeEnum.PipePresAtOrBelowUserMinPres, messageTypeEnum.PipePresAtOrAboveUserMaxPres,
                 messageTypeEnum.PipeLargeVaporVolume, messageTypeEnum.PipeNegFlowInNFPAPath, messageTypeEnum.ChempakPipeTempBelowSaturation,
                 messageTypeEnum.SteamCalcPipeTempBelowSaturation, messageTypeEnum.AFTStandardPipePressAboveSaturation, messageTypeEnum.CPPipeInletTempLow,
                 messageTypeEnum.CPPipeOutletTempLow, messageTypeEnum.CPPipeInletTempHigh, messageTypeEnum.CPPipeOutletTempHigh,
                 messageTypeEnum.CPPipeInletPressureLow, messageTypeEnum.CPPipeOutletPressureLow, messageTypeEnum.CPPipeInletPressureHigh,
                 messageTypeEnum.CPPipeOutletPressureHigh, messageTypeEnum.PipeDesignReqViolated, messageTypeEnum.ImpArtificialTransPipeUnsteadyInitialPressure,
                 messageTypeEnum.ImpArtificialTransPipeUnsteadyInitialFlow, messageTypeEnum.PipeVaporVolumeOver100, messageTypeEnum.PipePathFlowAboveSonicFlow,
                 messageTypeEnum.PipeMachAbove1, messageTypeEnum.DAPipeMin, messageTypeEnum.DAPipeMinSteady, messageTypeEnum.DAPipeMax,
                 messageTypeEnum.DAPipeMaxSteady, messageTypeEnum.DAPipeMinWH, messageTypeEnum.DAPipeMaxWH
                ' Among the design alert types only the pipe ones are here. DAJct, DAPump,
                ' DAValve, DAGenJct, DAForceMaxWH and the other DA types reach Case Else and point
                ' at a junction.
                Return ComponentData.objtypesEnum.objtypePipe
            ' Because -1 has already returned objtypeBoth, this branch never sees it. A negative
            ' refTo here is -2 or lower and gives a pipe, while zero and above give a junction.
            Case messageTypeEnum.ArrowIterMessage
                ' Local iterations store pipes as negative numbers.
                Return If(refTo < 0, ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypeJct)
            Case Else
                ' Junction is the default, so every type without its own case above, old or new,
                ' is treated as a junction message.
                Return ComponentData.objtypesEnum.objtypeJct
        End Select
    End Function

    ''' <summary>
    ''' Warning level of each message type. Design alert (DA), sonic choking table (SCTab) and
    ''' pulsation summary (PS) types go to their own levels. Types not listed are warnings.
    ''' </summary>
    Private Shared Function msgLevel(msgType As messageTypeEnum) As warninglevelEnum
        ' Select Case takes the first Case that matches. A type listed twice would keep the
        ' earlier level, so moving a type to another level means removing it from its old list.
        Select Case msgType
            ' The non-table sonic choking types (SonicChokingAtPipe, SonicChokingAtJct,
            ' SonicChokingAtJctDischarge) are info here. The SCTab types with the same words go to
            ' warninglevelSonicChoking below, so the level is what tells them apart.
            Case messageTypeEnum.UnknownMessage, messageTypeEnum.PumpEst4QSet, messageTypeEnum.Pump4QAutoSelectSet, messageTypeEnum.Pump4QBestEffPtCurve,
                 messageTypeEnum.Pump4QSteadyStOperatingPtCurve, messageTypeEnum.Pump4QSteadyStToBestEffCurve, messageTypeEnum.ATKFChangedToImproved,
                 messageTypeEnum.SolverHadNoEventOrDA, messageTypeEnum.JctMaxMsgs, messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisFrictionEstimated,
                 messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisSteadyStFriction, messageTypeEnum.AssignedFlowConstFlowDuringTrans,
                 messageTypeEnum.PumpNoEffCurve, messageTypeEnum.PumpNoEffCurveNoNominalEffData, messageTypeEnum.LaminarOrNonNewtonianCorrectionWasApplied,
                 messageTypeEnum.LaminarPipesCorrectionsOff, messageTypeEnum.LaminarPipesCorrectionsOnDefault, messageTypeEnum.LaminarPipesCorrectionsOnModified,
                 messageTypeEnum.RunStartedFromCheckpoint, messageTypeEnum.MultiScenarioOutputScenarioList, messageTypeEnum.DownStreamOfShockStatic,
                 messageTypeEnum.DownStreamOfShockStag, messageTypeEnum.DownStreamOfShockStagSonicChoke, messageTypeEnum.SonicChokingAtPipe,
                 messageTypeEnum.SonicChokingAtJct, messageTypeEnum.SonicChokingAtJctDischarge, messageTypeEnum.SysLifeXTSDiff,
                 messageTypeEnum.AppPerformsMassBalance, messageTypeEnum.ReliefValveOpenedPressureDiffAcrossValve, messageTypeEnum.ReliefValveOpenedPressureAtValve,
                 messageTypeEnum.ReliefValveOpenedPressureAtPipeOutlet, messageTypeEnum.ReliefValveOpenedPressureAtPipeInlet, messageTypeEnum.MOCSteadyMode,
                 messageTypeEnum.TransientJunctionBehaviorDisabled, messageTypeEnum.DeadPipesWithHeatTransferInputs, messageTypeEnum.SprayClosed,
                 messageTypeEnum.PipeHasVaporVolume, messageTypeEnum.OrificeDischargeCoefficientModel, messageTypeEnum.FlowIntoSystemAtTank,
                 messageTypeEnum.FlowIntoSystemAtReservoir, messageTypeEnum.JctIgnoredSonicChoking, messageTypeEnum.MultiplePipesCanSetStatPressure,
                 messageTypeEnum.ArtificialTransientResolutionDisabled, messageTypeEnum.AFTArrowSteadyBypassed, messageTypeEnum.TankFlowIntoSystem,
                 messageTypeEnum.TankFlowIntoSystemTrans, messageTypeEnum.PFAAllPeakPressOK, messageTypeEnum.PFAAllVaporPressOK,
                 messageTypeEnum.DynamicMixingWithDryAir, messageTypeEnum.FiniteTankExperiencesDynamicMixing, messageTypeEnum.VersionIsPreRelease,
                 messageTypeEnum.APIMessage
                ' PumpEst4QSet, for example, returns this level. Its message has the same warning
                ' level for every object it refers to, because the level depends only on the type.
                Return warninglevelEnum.warninglevelInfo
            ' GasLaminarFlow returns warninglevelCaution here and is a pipe type in msgObjType, so
            ' its message is a caution that points at a pipe. Both lookups have to be kept in step
            ' by hand when a type changes.
            Case messageTypeEnum.GasLaminarFlow, messageTypeEnum.PumpPropOutsideValidRangeViscCorrection, messageTypeEnum.PipeShortElevChange,
                 messageTypeEnum.PipeSegShortElevChange, messageTypeEnum.PumpAffectedByVisc, messageTypeEnum.SteadyResultsPumpAffectedByVisc,
                 messageTypeEnum.Pump4QUseWithCaution, messageTypeEnum.JctFlowRateMin, messageTypeEnum.JctFlowRateMax, messageTypeEnum.MeaninglessInZeroG,
                 messageTypeEnum.HeadRiseRefToSysGLevel, messageTypeEnum.TransNotExtendToStop, messageTypeEnum.WaspDurandPseudoHomogeneousRange,
                 messageTypeEnum.WaspDurandBelowHeterogeneousRange, messageTypeEnum.WaspDurandLiuDezhongHomogeneousRange,
                 messageTypeEnum.WaspDurandAngleLimitationSmall, messageTypeEnum.WaspDurandAngleLimitationMedium,
                 messageTypeEnum.WaspDurandAngleLimitationSmallIntermediateElevations, messageTypeEnum.WaspDurandAngleLimitationMediumIntermediateElevations,
                 messageTypeEnum.JctDensityChange, messageTypeEnum.PipeOutNFPAEquivLenTableRange, messageTypeEnum.MaxMachBelowEst,
                 messageTypeEnum.MaxMachAboveSteadyMach, messageTypeEnum.TransTempNearFluidMaxTemp, messageTypeEnum.TransTempNearFluidMinTemp,
                 messageTypeEnum.TransTempNearSatTemp, messageTypeEnum.CheckValveTypeRefSizeNotMatchedNoRecommendation, messageTypeEnum.PipeReNumberLow,
                 messageTypeEnum.PerryCriticalPressureRatio, messageTypeEnum.PipeUnreliableForceCalcs, messageTypeEnum.JctBEPBelowPORRange,
                 messageTypeEnum.JctBEPAbovePORRange, messageTypeEnum.JctBEPBelowPORRangeSteadySt, messageTypeEnum.JctBEPAbovePORRangeSteadySt,
                 messageTypeEnum.PipeInletAmbFluidFilmTempLow, messageTypeEnum.PipeOutletAmbFluidFilmTempLow, messageTypeEnum.PipeInletAmbFluidFilmTempHigh,
                 messageTypeEnum.PipeOutletAmbFluidFilmTempHigh, messageTypeEnum.NotMeaningfulInVariableDensity, messageTypeEnum.JctExtrapolatedTrans,
                 messageTypeEnum.PipeReynoldsExceedsMax, messageTypeEnum.CtrValveOutsideValidRange, messageTypeEnum.JctPossibleCavitation,
                 messageTypeEnum.PumpBackwardsFlowUnrelialeHeadData, messageTypeEnum.PipeLargeVaporVolume, messageTypeEnum.FlowBalanceDisabled,
                 messageTypeEnum.EnergyBalanceDisabled, messageTypeEnum.CPPipeInletTempLow, messageTypeEnum.CPPipeOutletTempLow, messageTypeEnum.CPPipeInletTempHigh,
                 messageTypeEnum.CPPipeOutletTempHigh, messageTypeEnum.CPPipeInletPressureLow, messageTypeEnum.CPPipeOutletPressureLow,
                 messageTypeEnum.CPPipeInletPressureHigh, messageTypeEnum.CPPipeOutletPressureHigh, messageTypeEnum.MOCSteadyVelocityDiff,
                 messageTypeEnum.MaxTempAboveEst, messageTypeEnum.MaxTempBelowEst, messageTypeEnum.SoundPowerLevelExceedsGuideline,
                 messageTypeEnum.CompressorMapLowSpeed, messageTypeEnum.CompressorMapHighSpeed, messageTypeEnum.CompressorMapLowFlow,
                 messageTypeEnum.CompressorMapHighFlow, messageTypeEnum.SectioningSchemeHasHighVariance, messageTypeEnum.GlobalMassBalanceDisabled,
                 messageTypeEnum.GlobalEnergyBalanceDisabled, messageTypeEnum.MaxMachAboveEst, messageTypeEnum.DynamicMixingOver5MolePercentH2O,
                 messageTypeEnum.DetailedTeeAutoOrientationInconsistencies
                Return warninglevelEnum.warninglevelCaution
            ' Only these five types return warninglevelRecommendation.
            ' CheckValveTypeRefSizeNotMatchedWithRecommendation is here, while its pair
            ' NoRecommendation is in the caution list, so the two variants differ in level.
            Case messageTypeEnum.ImpVacValveRunWithShorterTimeStepAndPipeSections, messageTypeEnum.LaminarOrNonNewtonianCorrectionShouldBeApplied,
                 messageTypeEnum.CheckValveTypeRefSizeNotMatchedWithRecommendation, messageTypeEnum.RecSolutionTolerancesOrGSCParamsBeAdjusted,
                 messageTypeEnum.ReciprocatingPumpWithoutSteadying
                Return warninglevelEnum.warninglevelRecommendation
            ' PipeMachAbove1 is critical here and a pipe type in msgObjType.
            ' TransientSolverTerminated and SolverError also sit at this level rather than at
            ' warninglevelError.
            Case messageTypeEnum.TransientSolverTerminated, messageTypeEnum.UserCancelledPartialOutput, messageTypeEnum.InvalidAutoSizingResult,
                 messageTypeEnum.NotConvergedResults, messageTypeEnum.SolverError, messageTypeEnum.PipeMachAbove1, messageTypeEnum.PressureBelowAbsZero
                Return warninglevelEnum.warninglevelCritical
            ' Only these two types return warninglevelError.
            Case messageTypeEnum.AutoSecNotDesiredError, messageTypeEnum.TransientSolverHaltedOnError
                Return warninglevelEnum.warninglevelError
            ' All design alert types, steady, transient and water hammer, share one level.
            ' DAForceMaxWH is included even though buildMsg does not cap its parameters as it does
            ' for the other water hammer alerts.
            Case messageTypeEnum.DAPipeMin, messageTypeEnum.DAPipeMinSteady, messageTypeEnum.DAPipeMax, messageTypeEnum.DAPipeMaxSteady, messageTypeEnum.DAJctMin,
                 messageTypeEnum.DAJctMinSteady, messageTypeEnum.DAJctMax, messageTypeEnum.DAJctMaxSteady, messageTypeEnum.DAPumpMin, messageTypeEnum.DAPumpMinSteady,
                 messageTypeEnum.DAPumpMax, messageTypeEnum.DAPumpMaxSteady, messageTypeEnum.DACompFanMin, messageTypeEnum.DACompFanMinSteady,
                 messageTypeEnum.DACompFanMax, messageTypeEnum.DACompFanMaxSteady, messageTypeEnum.DAValveMin, messageTypeEnum.DAValveMinSteady,
                 messageTypeEnum.DAValveMax, messageTypeEnum.DAValveMaxSteady, messageTypeEnum.DAHeatExMin, messageTypeEnum.DAHeatExMinSteady,
                 messageTypeEnum.DAHeatExMax, messageTypeEnum.DAHeatExMaxSteady, messageTypeEnum.DATankMin, messageTypeEnum.DATankMinSteady,
                 messageTypeEnum.DATankMax, messageTypeEnum.DATankMaxSteady, messageTypeEnum.DAReservoirMin, messageTypeEnum.DAReservoirMinSteady,
                 messageTypeEnum.DAReservoirMax, messageTypeEnum.DAReservoirMaxSteady, messageTypeEnum.DAPipeMinWH, messageTypeEnum.DAPipeMaxWH,
                 messageTypeEnum.DAGenJctMinWH, messageTypeEnum.DAGenJctMaxWH, messageTypeEnum.DAPumpMinWH, messageTypeEnum.DAPumpMaxWH, messageTypeEnum.DAValveMinWH,
                 messageTypeEnum.DAValveMaxWH, messageTypeEnum.DAForceMaxWH
                Return warninglevelEnum.warninglevelDesignAlert
            Case messageTypeEnum.SCTabSonicChokingAtJct, messageTypeEnum.SCTabSonicChokingAtPipeConnectToJct, messageTypeEnum.SCTabSonicChokingAtJctDischarge
                Return warninglevelEnum.warninglevelSonicChoking
            ' PSItemsPSI and PSItemsKPA differ only in the unit their name carries; both get the
            ' pulsation level, like the other summary types.
            Case messageTypeEnum.PSAllOK, messageTypeEnum.PSNumItems, messageTypeEnum.PSMostSevere, messageTypeEnum.PSItemsPSI, messageTypeEnum.PSItemsKPA,
                 messageTypeEnum.PSAllVaporMarginsOK, messageTypeEnum.PSBelowVaporMargins, messageTypeEnum.PSLocationsBelowVaporMargins
                Return warninglevelEnum.warninglevelPulsation
            Case Else
                ' Anything not listed, including a newly added enum value, is a plain warning. A
                ' new type must be added to one of the lists above to get any other level.
                Return warninglevelEnum.warninglevelWarning
        End Select
    End Function

    ''' <summary>
    ''' The type's name in words.
    ''' </summary>
    Private Shared Function msgText(msgType As messageTypeEnum) As String
        ' Each type maps to fixed English words. buildMsg puts them either in the moList header or
        ' at the start of the first plain fragment, in both cases tagged langgroupGENERAL.
        Select Case msgType
            ' UnknownMessage has its own words here and is info level in msgLevel, so it still
            ' produces readable text.
            Case messageTypeEnum.UnknownMessage : Return "Unknown message"
            Case messageTypeEnum.PumpCombinedCheckValveClosedInSteadySt : Return "Pump combined check valve closed in steady state"
            Case messageTypeEnum.PumpEst4QSet : Return "Pump estimated 4Q set"
            Case messageTypeEnum.Pump4QAutoSelectSet : Return "Pump 4Q auto select set"
            Case messageTypeEnum.Pump4QBestEffPtCurve : Return "Pump 4Q best efficiency point curve"
            Case messageTypeEnum.Pump4QSteadyStOperatingPtCurve : Return "Pump 4Q steady state operating point curve"
            Case messageTypeEnum.Pump4QSteadyStToBestEffCurve : Return "Pump 4Q steady state to best efficiency curve"
            Case messageTypeEnum.ATKFChangedToImproved : Return "ATKF changed to improved"
            Case messageTypeEnum.GasLaminarFlow : Return "Gas laminar flow"
            Case messageTypeEnum.TransientSolverTerminated : Return "Transient solver terminated"
            Case messageTypeEnum.SolverHadNoEventOrDA : Return "Solver had no event or design alert"
            Case messageTypeEnum.PipeDiamLowerEdge : Return "Pipe diameter lower edge"
            Case messageTypeEnum.PipeDiamUpperEdge : Return "Pipe diameter upper edge"
            Case messageTypeEnum.PipeDuctWidthLowerEdge : Return "Pipe duct width lower edge"
            Case messageTypeEnum.PipeDuctWidthUpperEdge : Return "Pipe duct width upper edge"
            Case messageTypeEnum.PipeDuctHeightLowerEdge : Return "Pipe duct height lower edge"
            Case messageTypeEnum.PipeDuctHeightUpperEdge : Return "Pipe duct height upper edge"
            Case messageTypeEnum.JctMaxMsgs : Return "Junction maximum messages"
            Case messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisFrictionEstimated : Return "Constant friction factors used in transient analysis friction estimated"
            Case messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisSteadyStFriction : Return "Constant friction factors used in transient analysis steady state friction"
            Case messageTypeEnum.PumpZeroFlowSteadySt : Return "Pump zero flow steady state"
            Case messageTypeEnum.AssignedFlowConstFlowDuringTrans : Return "Assigned flow constant flow during transient"
            Case messageTypeEnum.ImpVacValveRunWithShorterTimeStepAndPipeSections : Return "Impulse vacuum valve run with shorter time step and pipe sections"
            Case messageTypeEnum.PumpNoEffCurve : Return "Pump no efficiency curve"
            Case messageTypeEnum.PumpNoEffCurveNoNominalEffData : Return "Pump no efficiency curve no nominal efficiency data"
            Case messageTypeEnum.PumpPropOutsideValidRangeViscCorrection : Return "Pump property outside valid range viscosity correction"
            Case messageTypeEnum.PipeNegFlow : Return "Pipe negative flow"
            Case messageTypeEnum.JctNegFlow : Return "Junction negative flow"
            Case messageTypeEnum.PipeShortElevChange : Return "Pipe short elevation change"
            Case messageTypeEnum.PipeSegShortElevChange : Return "Pipe segment short elevation change"
            Case messageTypeEnum.PumpChkValveClose : Return "Pump check valve close"
            Case messageTypeEnum.PumpAffectedByVisc : Return "Pump affected by viscosity"
            Case messageTypeEnum.PumpExceedFlowCurve4QSuggested : Return "Pump exceed flow curve 4Q suggested"
            Case messageTypeEnum.PumpExceedFlowCurve4QSuggestedModifiedSpeed : Return "Pump exceed flow curve 4Q suggested modified speed"
            Case messageTypeEnum.SteadyResultsPumpAffectedByVisc : Return "Steady results pump affected by viscosity"
            Case messageTypeEnum.Pump4QUseWithCaution : Return "Pump 4Q use with caution"
            Case messageTypeEnum.CompFanChkValveClosed : Return "Compressor fan check valve closed"
            Case messageTypeEnum.ChkValveClosed : Return "Check valve closed"
            Case messageTypeEnum.JctDefaultActionsUsed : Return "Junction default actions used"
            Case messageTypeEnum.JctFlowRateMin : Return "Junction flow rate minimum"
            Case messageTypeEnum.JctFlowRateMax : Return "Junction flow rate maximum"
            Case messageTypeEnum.PrandtlReynoldsProductLow : Return "Prandtl Reynolds product low"
            Case messageTypeEnum.RayleighsOutsideRange : Return "Rayleigh outside range"
            Case messageTypeEnum.PipeDiamLenRatio : Return "Pipe diameter length ratio"
            Case messageTypeEnum.MeaninglessInZeroG : Return "Meaningless in zero G"
            Case messageTypeEnum.HeadRiseRefToSysGLevel : Return "Head rise referenced to system g level"
            Case messageTypeEnum.LaminarOrNonNewtonianCorrectionWasApplied : Return "Laminar or non Newtonian correction was applied"
            Case messageTypeEnum.LaminarOrNonNewtonianCorrectionShouldBeApplied : Return "Laminar or non Newtonian correction should be applied"
            Case messageTypeEnum.LaminarPipesCorrectionsOff : Return "Laminar pipes corrections off"
            Case messageTypeEnum.LaminarPipesCorrectionsOnDefault : Return "Laminar pipes corrections on default"
            Case messageTypeEnum.LaminarPipesCorrectionsOnModified : Return "Laminar pipes corrections on modified"
            Case messageTypeEnum.RunStartedFromCheckpoint : Return "Run started from checkpoint"
            Case messageTypeEnum.UserCancelledPartialOutput : Return "User cancelled partial output"
            Case messageTypeEnum.MultiScenarioOutputNoValidOutput : Return "Multi scenario output no valid output"
            Case messageTypeEnum.MultiScenarioOutputNoneSelected : Return "Multi scenario output none selected"
            Case messageTypeEnum.MultiScenarioOutputCurrentNotDisplayed : Return "Multi scenario output current not displayed"
            ' buildMsg uses these words as the header fragment of the scenario list, ahead of the
            ' scenario row.
            Case messageTypeEnum.MultiScenarioOutputScenarioList : Return "Multi scenario output scenario list"
            Case messageTypeEnum.MultiScenarioOutputCurrentNoOutput : Return "Multi scenario output current no output"
            ' The enum member is spelled MultiScnearioOutputErrorList. buildMsg does not use this
            ' text, because its case for this type builds the header from params(0) and returns
            ' before msgText is called.
            Case messageTypeEnum.MultiScnearioOutputErrorList : Return "Multi scenario output error list"
            Case messageTypeEnum.PipeElevBelowResevElev : Return "Pipe elevation below reservoir elevation"
            Case messageTypeEnum.TransNotExtendToStop : Return "Transient not extend to stop"
            Case messageTypeEnum.DownStreamOfShockStatic : Return "Down stream of shock static"
            Case messageTypeEnum.DownStreamOfShockStag : Return "Down stream of shock stagnation"
            Case messageTypeEnum.DownStreamOfShockStagSonicChoke : Return "Down stream of shock stagnation sonic choke"
            Case messageTypeEnum.SonicChokingAtPipe : Return "Sonic choking at pipe"
            Case messageTypeEnum.SonicChokingAtJct : Return "Sonic choking at junction"
            Case messageTypeEnum.SonicChokingAtJctDischarge : Return "Sonic choking at junction discharge"
            Case messageTypeEnum.SysLifeXTSDiff : Return "System life XTS difference"
            Case messageTypeEnum.PipeVelocityBelowDeposition : Return "Pipe velocity below deposition"
            Case messageTypeEnum.WaspDurandPseudoHomogeneousRange : Return "Wasp Durand pseudo homogeneous range"
            Case messageTypeEnum.WaspDurandBelowHeterogeneousRange : Return "Wasp Durand below heterogeneous range"
            Case messageTypeEnum.WaspDurandLiuDezhongHomogeneousRange : Return "Wasp Durand Liu Dezhong homogeneous range"
            Case messageTypeEnum.WaspDurandAngleLimitationSmall : Return "Wasp Durand angle limitation small"
            Case messageTypeEnum.WaspDurandAngleLimitationMedium : Return "Wasp Durand angle limitation medium"
            Case messageTypeEnum.WaspDurandAngleLimitationSmallIntermediateElevations : Return "Wasp Durand angle limitation small intermediate elevations"
            Case messageTypeEnum.WaspDurandAngleLimitationMediumIntermediateElevations : Return "Wasp Durand angle limitation medium intermediate elevations"
            Case messageTypeEnum.JctDensityChange : Return "Junction density change"
            Case messageTypeEnum.AppPerformsMassBalance : Return "Application performs mass balance"
            Case messageTypeEnum.PipeOutNFPAEquivLenTableRange : Return "Pipe out NFPA equivalent length table range"
            Case messageTypeEnum.ReliefValveOpenedPressureDiffAcrossValve : Return "Relief valve opened pressure difference across valve"
            Case messageTypeEnum.ReliefValveOpenedPressureAtValve : Return "Relief valve opened pressure at valve"
            Case messageTypeEnum.ReliefValveOpenedPressureAtPipeOutlet : Return "Relief valve opened pressure at pipe outlet"
            Case messageTypeEnum.ReliefValveOpenedPressureAtPipeInlet : Return "Relief valve opened pressure at pipe inlet"
            Case messageTypeEnum.AssignedFlowTransChoking : Return "Assigned flow transient choking"
            Case messageTypeEnum.MaxMachBelowEst : Return "Maximum Mach below estimated"
            Case messageTypeEnum.MaxMachAboveSteadyMach : Return "Maximum Mach above steady Mach"
            Case messageTypeEnum.TransTempNearFluidMaxTemp : Return "Transient temperature near fluid maximum temperature"
            Case messageTypeEnum.TransTempNearFluidMinTemp : Return "Transient temperature near fluid minimum temperature"
            Case messageTypeEnum.TransTempNearSatTemp : Return "Transient temperature near saturation temperature"
            Case messageTypeEnum.MOCSteadyMode : Return "MOC steady mode"
            Case messageTypeEnum.TransientJunctionBehaviorDisabled : Return "Transient junction behavior disabled"
            Case messageTypeEnum.VBVAirVolumeExceedingPipeVolume : Return "VBV air volume exceeding pipe volume"
            Case messageTypeEnum.VBVAirVolumeExceedingSectionVolume : Return "VBV air volume exceeding section volume"
            Case messageTypeEnum.CheckValveTypeRefSizeNotMatchedNoRecommendation : Return "Check valve type reference size not matched no recommendation"
            Case messageTypeEnum.CheckValveTypeRefSizeNotMatchedWithRecommendation : Return "Check valve type reference size not matched with recommendation"
            Case messageTypeEnum.DeadPipesWithHeatTransferInputs : Return "Dead pipes with heat transfer inputs"
            Case messageTypeEnum.PipeReNumberLow : Return "Pipe Reynolds number low"
            Case messageTypeEnum.SprayClosed : Return "Spray closed"
            Case messageTypeEnum.PipeHasVaporVolume : Return "Pipe has vapor volume"
            Case messageTypeEnum.OrificeDischargeCoefficientModel : Return "Orifice discharge coefficient model"
            Case messageTypeEnum.PerryCriticalPressureRatio : Return "Perry critical pressure ratio"
            Case messageTypeEnum.FlowAreaGreaterThanPipeArea : Return "Flow area greater than pipe area"
            Case messageTypeEnum.RecSolutionTolerancesOrGSCParamsBeAdjusted : Return "Recommend solution tolerances or GSC params be adjusted"
            Case messageTypeEnum.PipeMaxPeakToPeakPressureLimit : Return "Pipe maximum peak to peak pressure limit"
            Case messageTypeEnum.PipeVaporPressure : Return "Pipe vapor pressure"
            Case messageTypeEnum.SurgeTankDrained : Return "Surge tank drained"
            Case messageTypeEnum.TankDrained : Return "Tank drained"
            Case messageTypeEnum.PipeDrained : Return "Pipe drained"
            Case messageTypeEnum.SurgeTankOverflow : Return "Surge tank overflow"
            Case messageTypeEnum.TankOverflow : Return "Tank overflow"
            Case messageTypeEnum.PipeUnreliableForceCalcs : Return "Pipe unreliable force calculations"
            Case messageTypeEnum.VacBreakValvSteadyStPressureBelowCracking : Return "Vacuum break valve steady state pressure below cracking"
            Case messageTypeEnum.JctCavitates : Return "Junction cavitates"
            Case messageTypeEnum.JctCavitatesPumpAsTurbine : Return "Junction cavitates pump as turbine"
            Case messageTypeEnum.ReliefValveCyclesNoUniqueSolution : Return "Relief valve cycles no unique solution"
            Case messageTypeEnum.FlowIntoSystemAtTank : Return "Flow into system at tank"
            Case messageTypeEnum.FlowIntoSystemAtReservoir : Return "Flow into system at reservoir"
            Case messageTypeEnum.PipeInletStaticPressureLowerVapor : Return "Pipe inlet static pressure lower vapor"
            Case messageTypeEnum.PipeInletStagPressureLowerVapor : Return "Pipe inlet stagnation pressure lower vapor"
            Case messageTypeEnum.PipeOutletStaticPressureLowerVapor : Return "Pipe outlet static pressure lower vapor"
            Case messageTypeEnum.PipeOutletStagPressureLowerVapor : Return "Pipe outlet stagnation pressure lower vapor"
            Case messageTypeEnum.PipeIntermediateElevStaticPressureLowerVapor : Return "Pipe intermediate elevation static pressure lower vapor"
            Case messageTypeEnum.PipeIntermediateElevStagPressureLowerVapor : Return "Pipe intermediate elevation stagnation pressure lower vapor"
            Case messageTypeEnum.StaticPressureLowerVaporWithinPipe : Return "Static pressure lower vapor within pipe"
            Case messageTypeEnum.StagPressureLowerVaporWithinPipe : Return "Stagnation pressure lower vapor within pipe"
            Case messageTypeEnum.PipeTransStaticPressureLowerVapor : Return "Pipe transient static pressure lower vapor"
            Case messageTypeEnum.PipeTransStagPressureLowerVapor : Return "Pipe transient stagnation pressure lower vapor"
            Case messageTypeEnum.JctInletStaticPressureLowerVapor : Return "Junction inlet static pressure lower vapor"
            Case messageTypeEnum.PumpInsufficientNPSH : Return "Pump insufficient NPSH"
            Case messageTypeEnum.PumpInsufficientNPSP : Return "Pump insufficient NPSP"
            Case messageTypeEnum.JctBEPBelowPORRange : Return "Junction BEP below POR range"
            Case messageTypeEnum.JctBEPAbovePORRange : Return "Junction BEP above POR range"
            Case messageTypeEnum.JctBEPBelowPORRangeSteadySt : Return "Junction BEP below POR range steady state"
            Case messageTypeEnum.JctBEPAbovePORRangeSteadySt : Return "Junction BEP above POR range steady state"
            Case messageTypeEnum.JctFlowBelowAORRange : Return "Junction flow below AOR range"
            Case messageTypeEnum.JctFlowAboveAORRange : Return "Junction flow above AOR range"
            Case messageTypeEnum.JctFlowBelowAORRangeSteadySt : Return "Junction flow below AOR range steady state"
            Case messageTypeEnum.JctFlowAboveAORRangeSteadySt : Return "Junction flow above AOR range steady state"
            Case messageTypeEnum.PumpAddedNegPressure : Return "Pump added negative pressure"
            Case messageTypeEnum.JctExceededRunoutFlow : Return "Junction exceeded runout flow"
            Case messageTypeEnum.ImpPumpIsufficientNPSH : Return "Impulse pump insufficient NPSH"
            Case messageTypeEnum.ImpPumpIsufficientNPSP : Return "Impulse pump insufficient NPSP"
            Case messageTypeEnum.PosDispPumpAddedNegPressure : Return "Positive displacement pump added negative pressure"
            Case messageTypeEnum.PumpStandardCurveHeadRiseNeg4QSuggested : Return "Pump standard curve head rise negative 4Q suggested"
            Case messageTypeEnum.PumpStandardCurveHeadRiseNegSetToZero4QSuggested : Return "Pump standard curve head rise negative set to zero 4Q suggested"
            Case messageTypeEnum.PumpExceedCurveQuadrantNotClosed4QSuggested : Return "Pump exceed curve quadrant not closed 4Q suggested"
            Case messageTypeEnum.PumpStandardCurveHeadRisePowerEstimated4QSuggested : Return "Pump standard curve head rise power estimated 4Q suggested"
            Case messageTypeEnum.PumpStandardCurveNegPower4QSuggested : Return "Pump standard curve negative power 4Q suggested"
            Case messageTypeEnum.PumpOver100Efficiency : Return "Pump over 100% efficiency"
            ' This type has the same words as PumpOver100Efficiency above. Neither appears in
            ' msgLevel's lists, so both are warnings, and only the type value tells them apart.
            Case messageTypeEnum.PumpOver100EfficiencyFathom : Return "Pump over 100% efficiency"
            Case messageTypeEnum.PRVCouldntControlPressure : Return "PRV couldn't control pressure"
            Case messageTypeEnum.PSVCouldntControlPressure : Return "PSV couldn't control pressure"
            Case messageTypeEnum.FCVCouldntControlFlow : Return "FCV couldn't control flow"
            Case messageTypeEnum.PipeInletTempAboveMaxFluidTemp : Return "Pipe inlet temperature above maximum fluid temperature"
            Case messageTypeEnum.PipeExitTempAboveMaxFluidTemp : Return "Pipe exit temperature above maximum fluid temperature"
            Case messageTypeEnum.PipeInletTempBelowMinFluidTemp : Return "Pipe inlet temperature below minimum fluid temperature"
            Case messageTypeEnum.PipeExitTempBelowMinFluidTemp : Return "Pipe exit temperature below minimum fluid temperature"
            Case messageTypeEnum.PipeInletAmbFluidFilmTempLow : Return "Pipe inlet ambient fluid film temperature low"
            Case messageTypeEnum.PipeOutletAmbFluidFilmTempLow : Return "Pipe outlet ambient fluid film temperature low"
            Case messageTypeEnum.PipeInletAmbFluidFilmTempHigh : Return "Pipe inlet ambient fluid film temperature high"
            Case messageTypeEnum.PipeOutletAmbFluidFilmTempHigh : Return "Pipe outlet ambient fluid film temperature high"
            Case messageTypeEnum.JctEnergyImbalance : Return "Junction energy imbalance"
            Case messageTypeEnum.JctInletOutletStagEnthalpyDiff : Return "Junction inlet outlet stagnation enthalpy difference"
            Case messageTypeEnum.ExceededEnthalpyTableMaxPressure : Return "Exceeded enthalpy table maximum pressure"
            Case messageTypeEnum.JctFlowImbalance : Return "Junction flow imbalance"
            Case messageTypeEnum.JctFlowRateDropoff : Return "Junction flow rate dropoff"
            Case messageTypeEnum.UserEarlyTermination : Return "User early termination"
            Case messageTypeEnum.NotMeaningfulInVariableDensity : Return "Not meaningful in variable density"
            Case messageTypeEnum.JctExtrapolatedTrans : Return "Junction extrapolated transient"
            Case messageTypeEnum.PipeReynoldsExceedsMax : Return "Pipe Reynolds exceeds maximum"
            Case messageTypeEnum.CtrValveOutsideValidRange : Return "Control valve outside valid range"
            Case messageTypeEnum.JctPossibleCavitation : Return "Junction possible cavitation"
            Case messageTypeEnum.InvalidGSCGoal : Return "Invalid GSC goal"
            Case messageTypeEnum.PipeTempAtOrBeloweUserMinTemp : Return "Pipe temperature at or below user minimum temperature"
            Case messageTypeEnum.PipeTempAtOrAboveUserMaxTemp : Return "Pipe temperature at or above user maximum temperature"
            Case messageTypeEnum.PipePresAtOrBelowUserMinPres : Return "Pipe pressure at or below user minimum pressure"
            Case messageTypeEnum.PipePresAtOrAboveUserMaxPres : Return "Pipe pressure at or above user maximum pressure"
            Case messageTypeEnum.PumpBackwardsFlowUnrelialeHeadData : Return "Pump backwards flow unreliable head data"
            Case messageTypeEnum.PipeLargeVaporVolume : Return "Pipe large vapor volume"
            Case messageTypeEnum.PipeNegFlowInNFPAPath : Return "Pipe negative flow in NFPA path"
            Case messageTypeEnum.ChempakPipeTempBelowSaturation : Return "Chempak pipe temperature below saturation"
            Case messageTypeEnum.SteamCalcPipeTempBelowSaturation : Return "Steam calculation pipe temperature below saturation"
            Case messageTypeEnum.AFTStandardPipePressAboveSaturation : Return "Standard pipe pressure above saturation"
            Case messageTypeEnum.SeparatorNoneEntering : Return "Separator none entering"
            ' These words contain "aaaa", which is also the fourth key in msgParamKeys. Editing
            ' the text or the key list should keep that overlap in mind.
            Case messageTypeEnum.SeparatorOnlyAAAAEntering : Return "Separator only aaaa entering"
            Case messageTypeEnum.JctIgnoredSonicChoking : Return "Junction ignored sonic choking"
            Case messageTypeEnum.CompFanAddedNegPressure : Return "Compressor fan added negative pressure"
            Case messageTypeEnum.CompFanOver100Efficiency : Return "Compressor fan over 100% efficiency"
            ' The iteration message type uses only these generic words. Whether it points at a
            ' pipe or a junction comes from the sign of refTo in msgObjType.
            Case messageTypeEnum.ArrowIterMessage : Return "Iteration message"
            Case messageTypeEnum.FlowBalanceDisabled : Return "Flow balance disabled"
            Case messageTypeEnum.EnergyBalanceDisabled : Return "Energy balance disabled"
            Case messageTypeEnum.CPPipeInletTempLow : Return "CP pipe inlet temperature low"
            Case messageTypeEnum.CPPipeOutletTempLow : Return "CP pipe outlet temperature low"
            Case messageTypeEnum.CPPipeInletTempHigh : Return "CP pipe inlet temperature high"
            Case messageTypeEnum.CPPipeOutletTempHigh : Return "CP pipe outlet temperature high"
            Case messageTypeEnum.CPPipeInletPressureLow : Return "CP pipe inlet pressure low"
            Case messageTypeEnum.CPPipeOutletPressureLow : Return "CP pipe outlet pressure low"
            Case messageTypeEnum.CPPipeInletPressureHigh : Return "CP pipe inlet pressure high"
            Case messageTypeEnum.CPPipeOutletPressureHigh : Return "CP pipe outlet pressure high"
            Case messageTypeEnum.MultiplePipesCanSetStatPressure : Return "Multiple pipes can set static pressure"
            Case messageTypeEnum.MOCSteadyVelocityDiff : Return "MOC steady velocity difference"
            Case messageTypeEnum.ArtificialTransientResolutionDisabled : Return "Artificial transient resolution disabled"
            Case messageTypeEnum.AFTArrowSteadyBypassed : Return "Steady bypassed"
            Case messageTypeEnum.CompressorReverseFlow : Return "Compressor reverse flow"
            Case messageTypeEnum.MaxTempAboveEst : Return "Maximum temperature above estimated"
            Case messageTypeEnum.MaxTempBelowEst : Return "Maximum temperature below estimated"
            Case messageTypeEnum.AutoSecNotDesiredError : Return "Auto section not desired error"
            Case messageTypeEnum.TransTempAboveFluidMaxTemp : Return "Transient temperature above fluid maximum temperature"
            Case messageTypeEnum.TransTempBelowFluidMinTemp : Return "Transient temperature below fluid minimum temperature"
            Case messageTypeEnum.TransTempBelowSatTemp : Return "Transient temperature below saturation temperature"
            Case messageTypeEnum.TankFlowIntoSystem : Return "Tank flow into system"
            Case messageTypeEnum.TankFlowIntoSystemTrans : Return "Tank flow into system transient"
            Case messageTypeEnum.PFANumMaxPeakExceeded : Return "PFA number maximum peak exceeded"
            Case messageTypeEnum.PFAMaxPeakPresAt : Return "PFA maximum peak pressure at"
            Case messageTypeEnum.PFALargestPeakPresOverLimit : Return "PFA largest peak pressure over limit"
            Case messageTypeEnum.PFAAllPeakPressOK : Return "PFA all peak pressure OK"
            Case messageTypeEnum.PFAVaporPress : Return "PFA vapor pressure"
            Case messageTypeEnum.PFAAllVaporPressOK : Return "PFA all vapor pressure OK"
            Case messageTypeEnum.CompFanHadNegPower : Return "Compressor fan had negative power"
            Case messageTypeEnum.CompFanExceedFlowCurve : Return "Compressor fan exceed flow curve"
            Case messageTypeEnum.CompFanHadNegHead : Return "Compressor fan had negative head"
            Case messageTypeEnum.TransientThermalStabilityCriteriaExceeded : Return "Transient thermal stability criteria exceeded"
            Case messageTypeEnum.SprayClosedButShouldBeOpen : Return "Spray closed but should be open"
            Case messageTypeEnum.SprayinNFPAPathClosed : Return "Spray in NFPA path closed"
            Case messageTypeEnum.TransRestrAreaBelowVaporPressure : Return "Transient restriction area below vapor pressure"
            Case messageTypeEnum.SoundPowerLevelExceedsGuideline : Return "Sound power level exceeds guideline"
            Case messageTypeEnum.CompressorMapLowSpeed : Return "Compressor map low speed"
            Case messageTypeEnum.CompressorMapHighSpeed : Return "Compressor map high speed"
            Case messageTypeEnum.CompressorMapLowFlow : Return "Compressor map low flow"
            Case messageTypeEnum.CompressorMapHighFlow : Return "Compressor map high flow"
            Case messageTypeEnum.SectioningSchemeHasHighVariance : Return "Sectioning scheme has high variance"
            Case messageTypeEnum.WeirOverflowUpstream : Return "Weir overflow upstream"
            Case messageTypeEnum.WeirOverflowDownstream : Return "Weir overflow downstream"
            Case messageTypeEnum.WeirOverflowTransient : Return "Weir overflow transient"
            Case messageTypeEnum.FourQPumpSpecialConditionOffwithFlow : Return "4Q pump special condition off with flow"
            Case messageTypeEnum.PipeDesignReqViolated : Return "Pipe design requirement violated"
            Case messageTypeEnum.JctDesignReqViolated : Return "Junction design requirement violated"
            Case messageTypeEnum.JctCavitatesInfinitePipeUnsupporded : Return "Junction cavitates infinite pipe unsupported"
            Case messageTypeEnum.ImpArtificialTransPipeUnsteadyInitialPressure : Return "Impulse artificial transient pipe unsteady initial pressure"
            Case messageTypeEnum.ImpArtificialTransPipeUnsteadyInitialFlow : Return "Impulse artificial transient pipe unsteady initial flow"
            Case messageTypeEnum.ImpJctFixedStagPressureNotMaintained : Return "Impulse junction fixed stagnation pressure not maintained"
            Case messageTypeEnum.JctRevFlowHeadUncalculated : Return "Junction reverse flow head uncalculated"
            Case messageTypeEnum.RelaxationLowerPressureTolerance : Return "Relaxation lower pressure tolerance"
            Case messageTypeEnum.RelaxationLowerFlowTolerance : Return "Relaxation lower flow tolerance"
            Case messageTypeEnum.PRVCouldntControlPressurePressureAdded : Return "PRV couldn't control pressure pressure added"
            Case messageTypeEnum.PRVCouldntControlPressurePressureAddedFullOpenDp : Return "PRV couldn't control pressure pressure added full open dP"
            Case messageTypeEnum.PRVCouldntControlPressureReverseFlow : Return "PRV couldn't control pressure reverse flow"
            Case messageTypeEnum.PRVCouldntControlPressureReverseFlowPressureAdded : Return "PRV couldn't control pressure reverse flow pressure added"
            Case messageTypeEnum.PRVCouldntControlPressureFlowChoked : Return "PRV couldn't control pressure flow choked"
            Case messageTypeEnum.PSVCouldntControlPressurePressureAdded : Return "PSV couldn't control pressure pressure added"
            Case messageTypeEnum.PSVCouldntControlPressurePressureAddedFullOpenDp : Return "PSV couldn't control pressure pressure added full open dP"
            Case messageTypeEnum.PSVCouldntControlPressureReverseFlow : Return "PSV couldn't control pressure reverse flow"
            Case messageTypeEnum.PSVCouldntControlPressureReverseFlowPressureAdded : Return "PSV couldn't control pressure reverse flow pressure added"
            Case messageTypeEnum.PSVCouldntControlPressureFlowChoked : Return "PSV couldn't control pressure flow choked"
            Case messageTypeEnum.FCVCouldntControlFlowPressureAdded : Return "FCV couldn't control flow pressure added"
            Case messageTypeEnum.FCVCouldntControlFlowPressureAddedFullOpenDp : Return "FCV couldn't control flow pressure added full open dP"
            Case messageTypeEnum.GlobalMassBalanceDisabled : Return "Global mass balance disabled"
            Case messageTypeEnum.GlobalEnergyBalanceDisabled : Return "Global energy balance disabled"
            Case messageTypeEnum.InvalidAutoSizingResult : Return "Invalid auto sizing result"
            Case messageTypeEnum.NotConvergedResults : Return "Not converged results"
            Case messageTypeEnum.PipeVaporVolumeOver100 : Return "Pipe vapor volume over 100%"
            Case messageTypeEnum.JctSpecifiedFlowOutAboveSonicFlow : Return "Junction specified flow out above sonic flow"
            Case messageTypeEnum.JctSpecifiedFlowThroughAboveSonicFlow : Return "Junction specified flow through above sonic flow"
            Case messageTypeEnum.CtrValveRequiredSupplyFlowAboveSonicFlow : Return "Control valve required supply flow above sonic flow"
            Case messageTypeEnum.PipePathFlowAboveSonicFlow : Return "Pipe path flow above sonic flow"
            Case messageTypeEnum.JctNormStandardFlowUnitsInDynamicGasMixingPath : Return "Junction norm standard flow units in dynamic gas mixing path"
            Case messageTypeEnum.JctRevFlowCompFanPressureRiseNotPredicted : Return "Junction reverse flow compressor fan pressure rise not predicted"
            Case messageTypeEnum.InitialCostDesignReqViolated : Return "Initial cost design requirement violated"
            Case messageTypeEnum.SolverError : Return "Solver error"
            Case messageTypeEnum.MOCSteadyNotSettled : Return "MOC steady not settled"
            Case messageTypeEnum.MaxMachAboveEst : Return "Maximum Mach above estimated"
            Case messageTypeEnum.MOCInterpolationAbove1 : Return "MOC interpolation above 1"
            Case messageTypeEnum.PipeMachAbove1 : Return "Pipe Mach above 1"
            Case messageTypeEnum.DynamicMixingOver5MolePercentH2O : Return "Dynamic mixing over 5 mole percent H2O"
            Case messageTypeEnum.DynamicMixingWithDryAir : Return "Dynamic mixing with dry air"
            Case messageTypeEnum.FiniteTankExperiencesDynamicMixing : Return "Finite tank experiences dynamic mixing"
            Case messageTypeEnum.ZeroLengthConnectorHadCavitation : Return "Zero length connector had cavitation"
            ' This type is in msgLevel's caution list, and it is a junction message because it is
            ' not in msgObjType's pipe list.
            Case messageTypeEnum.DetailedTeeAutoOrientationInconsistencies : Return "Detailed tee auto orientation inconsistencies"
            Case messageTypeEnum.PressureBelowAbsZero : Return "Pressure below absolute zero"
            Case messageTypeEnum.VersionIsPreRelease : Return "Version is pre release"
            Case messageTypeEnum.ChkValveNegPressure : Return "Check valve negative pressure"
            Case messageTypeEnum.ReliefValveUpstreamPressureAboveCracking : Return "Relief valve upstream pressure above cracking"
            Case messageTypeEnum.CtrlValveAddedPressure : Return "Control valve added pressure"
            Case messageTypeEnum.TransientSolverHaltedOnError : Return "Transient solver halted on error"
            Case messageTypeEnum.DAPipeMin : Return "Design alert pipe minimum"
            Case messageTypeEnum.DAPipeMinSteady : Return "Design alert pipe minimum steady"
            Case messageTypeEnum.DAPipeMax : Return "Design alert pipe maximum"
            Case messageTypeEnum.DAPipeMaxSteady : Return "Design alert pipe maximum steady"
            Case messageTypeEnum.DAJctMin : Return "Design alert junction minimum"
            Case messageTypeEnum.DAJctMinSteady : Return "Design alert junction minimum steady"
            Case messageTypeEnum.DAJctMax : Return "Design alert junction maximum"
            Case messageTypeEnum.DAJctMaxSteady : Return "Design alert junction maximum steady"
            Case messageTypeEnum.DAPumpMin : Return "Design alert pump minimum"
            Case messageTypeEnum.DAPumpMinSteady : Return "Design alert pump minimum steady"
            Case messageTypeEnum.DAPumpMax : Return "Design alert pump maximum"
            Case messageTypeEnum.DAPumpMaxSteady : Return "Design alert pump maximum steady"
            Case messageTypeEnum.DACompFanMin : Return "Design alert compressor fan minimum"
            Case messageTypeEnum.DACompFanMinSteady : Return "Design alert compressor fan minimum steady"
            Case messageTypeEnum.DACompFanMax : Return "Design alert compressor fan maximum"
            Case messageTypeEnum.DACompFanMaxSteady : Return "Design alert compressor fan maximum steady"
            Case messageTypeEnum.DAValveMin : Return "Design alert valve minimum"
            Case messageTypeEnum.DAValveMinSteady : Return "Design alert valve minimum steady"
            Case messageTypeEnum.DAValveMax : Return "Design alert valve maximum"
            Case messageTypeEnum.DAValveMaxSteady : Return "Design alert valve maximum steady"
            Case messageTypeEnum.DAHeatExMin : Return "Design alert heat exchanger minimum"
            Case messageTypeEnum.DAHeatExMinSteady : Return "Design alert heat exchanger minimum steady"
            Case messageTypeEnum.DAHeatExMax : Return "Design alert heat exchanger maximum"
            Case messageTypeEnum.DAHeatExMaxSteady : Return "Design alert heat exchanger maximum steady"
            Case messageTypeEnum.DATankMin : Return "Design alert tank minimum"
            Case messageTypeEnum.DATankMinSteady : Return "Design alert tank minimum steady"
            Case messageTypeEnum.DATankMax : Return "Design alert tank maximum"
            Case messageTypeEnum.DATankMaxSteady : Return "Design alert tank maximum steady"
            Case messageTypeEnum.DAReservoirMin : Return "Design alert reservoir minimum"
            Case messageTypeEnum.DAReservoirMinSteady : Return "Design alert reservoir minimum steady"
            Case messageTypeEnum.DAReservoirMax : Return "Design alert reservoir maximum"
            Case messageTypeEnum.DAReservoirMaxSteady : Return "Design alert reservoir maximum steady"
            ' These eight water hammer design alert types, from DAPipeMinWH to DAValveMaxWH, are
            ' the ones whose shown parameters buildMsg caps at five.
            Case messageTypeEnum.DAPipeMinWH : Return "Design alert pipe minimum water hammer"
            Case messageTypeEnum.DAPipeMaxWH : Return "Design alert pipe maximum water hammer"
            Case messageTypeEnum.DAGenJctMinWH : Return "Design alert general junction minimum water hammer"
            Case messageTypeEnum.DAGenJctMaxWH : Return "Design alert general junction maximum water hammer"
            Case messageTypeEnum.DAPumpMinWH : Return "Design alert pump minimum water hammer"
            Case messageTypeEnum.DAPumpMaxWH : Return "Design alert pump maximum water hammer"
            Case messageTypeEnum.DAValveMinWH : Return "Design alert valve minimum water hammer"
            Case messageTypeEnum.DAValveMaxWH : Return "Design alert valve maximum water hammer"
            ' DAForceMaxWH is the water hammer design alert that is not capped, so every parameter
            ' it carries is turned into a placeholder after these words.
            Case messageTypeEnum.DAForceMaxWH : Return "Design alert force maximum water hammer"
            ' The SCTab types reuse the words of SonicChokingAtJct, SonicChokingAtJctDischarge and
            ' a pipe variant. Their separate level, warninglevelSonicChoking, is what keeps them
            ' apart from the info-level messages.
            Case messageTypeEnum.SCTabSonicChokingAtJct : Return "Sonic choking at junction"
            Case messageTypeEnum.SCTabSonicChokingAtPipeConnectToJct : Return "Sonic choking at pipe connect to junction"
            Case messageTypeEnum.SCTabSonicChokingAtJctDischarge : Return "Sonic choking at junction discharge"
            Case messageTypeEnum.PSAllOK : Return "Pulsation summary all OK"
            Case messageTypeEnum.PSNumItems : Return "Pulsation summary number items"
            Case messageTypeEnum.PSMostSevere : Return "Pulsation summary most severe"
            Case messageTypeEnum.PSItemsPSI : Return "Pulsation summary items PSI"
            Case messageTypeEnum.PSItemsKPA : Return "Pulsation summary items KPA"
            Case messageTypeEnum.PSAllVaporMarginsOK : Return "Pulsation summary all vapor margins OK"
            Case messageTypeEnum.PSBelowVaporMargins : Return "Pulsation summary below vapor margins"
            Case messageTypeEnum.PSLocationsBelowVaporMargins : Return "Pulsation summary locations below vapor margins"
            ' None of the Force types is in msgLevel's lists or msgObjType's pipe list. Each is
            ' therefore a plain warning pointing at a junction, ForcePipeNotInScenario included.
            Case messageTypeEnum.ForcePipeNotInScenario : Return "Force pipe not in scenario"
            Case messageTypeEnum.ForceDupStartEndStations : Return "Force duplicate start end stations"
            Case messageTypeEnum.ForceMovedEndNode : Return "Force moved end node"
            Case messageTypeEnum.ForceInvalidLength : Return "Force invalid length"
            Case messageTypeEnum.ForceInvalidPath : Return "Force invalid path"
            Case messageTypeEnum.APIMessage : Return "API message"
            Case messageTypeEnum.ReciprocatingPumpWithoutSteadying : Return "Reciprocating pump without steadying"
            Case messageTypeEnum.ForcePathIsBranching : Return "Force path is branching"
            Case messageTypeEnum.FillingDrainingInvalidDrainedJunction : Return "Filling draining invalid drained junction"
            Case messageTypeEnum.FillingDrainingTwoPhaseCondition : Return "Filling draining two phase condition"
            ' This is the last type with its own words; any type not matched above falls through
            ' to the empty string below.
            Case messageTypeEnum.FillingDrainingMultipleGasBubblesAtStation : Return "Filling draining multiple gas bubbles at station"
        End Select
        ' An unlisted type gets empty words. A parameterless message then has empty text, and one
        ' with parameters starts with ": " before its placeholders, because buildMsg adds the
        ' separator whatever msgText returned.
        Return ""
    End Function
#End Region

End Class
