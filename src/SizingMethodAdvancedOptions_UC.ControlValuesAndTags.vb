' Fills the advanced sizing-method options panel from the shared OptimizationData settings, and
' keeps the print-level setting in step with its check box. ArrangeControlValuesAndTags copies
' each setting's ParamVal into its control. It also stores the matching DOTCtrlEnum, GACtrlEnum or
' PSCtrlEnum member in the control's Tag, so the Tag names the array entry the control shows.
' OptimizationData.Method decides which of the DOT, GA or PS arrays feeds the shared tolerance,
' scaling and population controls, so Method must be set before the call. The routine also writes
' defaults back into the GA and PS population settings, and CHK_IPRINT_CheckedChanged writes the
' DOT print level whenever the box changes outside a load.
Partial Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Controls whose meaning changes with the method get their Text and Tag together inside each
    ''' Select Case branch, so the Tag names the array the value came from. Controls with a fixed
    ''' meaning are set unconditionally.
    ''' </summary>
    Private Sub ArrangeControlValuesAndTags()
        ' Both gradient option buttons carry the same IGRAD tag because they are two choices for
        ' one setting; which button is checked is not decided here.
        OPT_GradientMethodForward.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlIGRAD
        OPT_GradientMethodCentral.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlIGRAD

        ' Tolerances, step sizes and multipliers are shown exactly as stored in ParamVal.
        TXT_RelativeFiniteDifference.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCH).ParamVal
        TXT_RelativeFiniteDifference.Tag = DOTCtrlEnum.DOTCtrlFDCH
        TXT_AbsoluteFiniteDifference.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCHM).ParamVal
        TXT_AbsoluteFiniteDifference.Tag = DOTCtrlEnum.DOTCtrlFDCHM

        ' Iteration counts and other count-type settings go through CommonNumbers.NearLong with
        ' True before display, while real-valued settings are shown as stored.
        TXT_MaxIterations.Text = CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlITMAX).ParamVal, True)
        TXT_MaxIterations.Tag = DOTCtrlEnum.DOTCtrlITMAX

        TXT_ConsecutiveIterations.Text = CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMOP).ParamVal, True)
        TXT_ConsecutiveIterations.Tag = DOTCtrlEnum.DOTCtrlITRMOP
        TXT_RelativeObjConvergence.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDELOBJ).ParamVal
        TXT_RelativeObjConvergence.Tag = DOTCtrlEnum.DOTCtrlDELOBJ
        TXT_AbsoluteObjConvergence.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDABOBJ).ParamVal
        TXT_AbsoluteObjConvergence.Tag = DOTCtrlEnum.DOTCtrlDABOBJ
        TXT_MaxSubIterations.Text = CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlJTMAX).ParamVal, True)
        TXT_MaxSubIterations.Tag = DOTCtrlEnum.DOTCtrlJTMAX
        TXT_ConsecutiveSubIterations.Text = CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlITRMST).ParamVal, True)
        TXT_ConsecutiveSubIterations.Tag = DOTCtrlEnum.DOTCtrlITRMST
        TXT_MaxBranchAndBoundDesignVars.Text = CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlBBPENALTY).ParamVal, True)
        TXT_MaxBranchAndBoundDesignVars.Tag = DOTCtrlEnum.DOTCtrlBBPENALTY
        ' The discrete-count combo is positioned by list index from the NearLong result rather
        ' than by text, and the three False flags are passed through to
        ' CommonControls.Change_ComboBox_ListIndex unchanged.
        CommonControls.Change_ComboBox_ListIndex(CMB_DiscretesAroundPenalty, CommonNumbers.NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlNDSCRT).ParamVal, True), False, False, False)
        CMB_DiscretesAroundPenalty.Tag = DOTCtrlEnum.DOTCtrlNDSCRT
        TXT_InitialPenaltyMultiplier.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlPENALT).ParamVal
        TXT_InitialPenaltyMultiplier.Tag = DOTCtrlEnum.DOTCtrlPENALT
        TXT_PenaltyParameterMultiplier.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlPMULT).ParamVal
        TXT_PenaltyParameterMultiplier.Tag = DOTCtrlEnum.DOTCtrlPMULT
        TXT_DiscInitialMultiplier.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDiscInitialPenaltyMult).ParamVal
        TXT_DiscInitialMultiplier.Tag = DOTCtrlEnum.DOTCtrlDiscInitialPenaltyMult
        TXT_SUMultAdditional.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlDiscMultOnAdditionalIter).ParamVal
        TXT_SUMultAdditional.Tag = DOTCtrlEnum.DOTCtrlDiscMultOnAdditionalIter

        ' Methods 1 to 4 read the tolerance from the DOT array, 5 to 9 from the GA array and 10
        ' from the PS array. Any other method leaves the text box and its Tag as they were.
        Select Case OptimizationData.Method
            Case 1, 2, 3, 4
                TXT_ViolatedConstraintTol.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlCTMIN).ParamVal
                TXT_ViolatedConstraintTol.Tag = DOTCtrlEnum.DOTCtrlCTMIN

            Case 5, 6, 7, 8, 9
                TXT_ViolatedConstraintTol.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlCTMIN).ParamVal
                TXT_ViolatedConstraintTol.Tag = GACtrlEnum.GACtrlCTMIN

            Case 10
                TXT_ViolatedConstraintTol.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlViolatedConstraintTol).ParamVal
                TXT_ViolatedConstraintTol.Tag = PSCtrlEnum.PSCtrlViolatedConstraintTol
        End Select

        ' The active-constraint tolerance has no method switch and is always taken from the DOT
        ' array.
        TXT_ActiveConstraintTol.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlCT).ParamVal
        TXT_ActiveConstraintTol.Tag = DOTCtrlEnum.DOTCtrlCT

        ' The three scaling fields follow the same DOT or GA split as the tolerance above for
        ' methods 1 to 9, but method 10 falls into Case Else together with every other value.
        Select Case OptimizationData.Method
            Case 1, 2, 3, 4  'These methods follow DOT settings
                TXT_ObjScaledValue.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal
                TXT_ObjScaledValue.Tag = DOTCtrlEnum.DOTCtrlObjScaleValue
                TXT_ConstraintScaleFactor.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlConstraintScaleFactor).ParamVal
                TXT_ConstraintScaleFactor.Tag = DOTCtrlEnum.DOTCtrlConstraintScaleFactor
                TXT_ConstraintTolScaleFactor.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlConstraintTolScaleFactor).ParamVal
                TXT_ConstraintTolScaleFactor.Tag = DOTCtrlEnum.DOTCtrlConstraintTolScaleFactor

            Case 5, 6, 7, 8, 9  'These methods follow GA settings
                TXT_ObjScaledValue.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlDesiredObjectScaledFactor).ParamVal
                TXT_ObjScaledValue.Tag = GACtrlEnum.GACtrlDesiredObjectScaledFactor
                TXT_ConstraintScaleFactor.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlCommonDesignReqScaleFactor).ParamVal
                TXT_ConstraintScaleFactor.Tag = GACtrlEnum.GACtrlCommonDesignReqScaleFactor
                TXT_ConstraintTolScaleFactor.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlViolatedTolDesignReqScaleFactor).ParamVal
                TXT_ConstraintTolScaleFactor.Tag = GACtrlEnum.GACtrlViolatedTolDesignReqScaleFactor

            ' For any method outside 1 to 9 these fields are filled from DOT values when empty or
            ' when tagged with another setting, so only a value already tagged for DOT stays.
            Case Else   'these methods follow PS settings
                ' Tag is tested with Equals on the DOT enum value, so a Tag holding a GA or PS
                ' member, or no Tag at all, counts as not tagged for DOT and is overwritten.
                If TXT_ObjScaledValue.Text = "" OrElse Not DOTCtrlEnum.DOTCtrlObjScaleValue.Equals(TXT_ObjScaledValue.Tag) Then
                    TXT_ObjScaledValue.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal
                    TXT_ObjScaledValue.Tag = DOTCtrlEnum.DOTCtrlObjScaleValue
                End If
                If TXT_ConstraintScaleFactor.Text = "" OrElse Not DOTCtrlEnum.DOTCtrlConstraintScaleFactor.Equals(TXT_ConstraintScaleFactor.Tag) Then
                    TXT_ConstraintScaleFactor.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlConstraintScaleFactor).ParamVal
                    TXT_ConstraintScaleFactor.Tag = DOTCtrlEnum.DOTCtrlConstraintScaleFactor
                End If
                If TXT_ConstraintTolScaleFactor.Text = "" OrElse Not DOTCtrlEnum.DOTCtrlConstraintTolScaleFactor.Equals(TXT_ConstraintTolScaleFactor.Tag) Then
                    TXT_ConstraintTolScaleFactor.Text = OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlConstraintTolScaleFactor).ParamVal
                    TXT_ConstraintTolScaleFactor.Tag = DOTCtrlEnum.DOTCtrlConstraintTolScaleFactor
                End If
        End Select

        ' The combo is filled on every call, before any branch below selects an index in it.
        CommonControls.FillComboNumbers(CMB_GANumDiscreteAboveOptimum, 1, 6, 1, "", True)
        ' GA methods 5 to 9 and PS method 10 run the same population logic on their own arrays.
        ' The Tags are assigned first, so each control records which array it now mirrors.
        Select Case OptimizationData.Method
            Case 5, 6, 7, 8, 9
                CMB_GANumDiscreteAboveOptimum.Tag = GACtrlEnum.GACtrlNDISC
                CommonControls.Change_ComboBox_ListIndex(CMB_GANumDiscreteAboveOptimum, CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNDISC).ParamVal, True), False, False, False)
                TXT_GAPopulationMultiplier.Tag = GACtrlEnum.GACtrlNPOPAUTO
                TXT_GAPopulation.Tag = GACtrlEnum.GACtrlNPOP
                ' Non-positive stored values are replaced in OptimizationData itself, not just on
                ' screen: the multiplier becomes 3 and the population 100. The option tests below
                ' rely on these repaired values.
                If OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal <= 0 Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3
                If CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) <= 0 Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal = 100
                ' Picks one of three population options. A multiplier of 3 with a population of
                ' 100 selects OPT_GAPopulation2. Any other multiplier selects OPT_GAPopulation0. A
                ' multiplier of 3 with another population selects OPT_GAPopulation1. For example,
                ' NPOPAUTO 0 and NPOP 250 become 3 and 250 after the defaults, so
                ' OPT_GAPopulation1 is checked with 3 and 250 shown.
                If OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3 And (CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) = 100) Then
                    OPT_GAPopulation2.Checked = True
                    TXT_GAPopulationMultiplier.Text = 3
                    TXT_GAPopulation.Text = 100
                ElseIf Not OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3 Then
                    OPT_GAPopulation0.Checked = True
                    TXT_GAPopulationMultiplier.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal
                    TXT_GAPopulation.Text = 100
                Else
                    ' Reached only with a multiplier of 3 and a rounded population other than 100,
                    ' which is exactly when this test passes.
                    If CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) <> 100 Then
                        OPT_GAPopulation1.Checked = True
                        TXT_GAPopulationMultiplier.Text = 3
                        TXT_GAPopulation.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True)
                    End If
                End If
                ' The seed is shown as a rounded whole value and tagged to the GA seed entry.
                TXT_GARandomNumberSeed.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNRSEED).ParamVal, True)
                TXT_GARandomNumberSeed.Tag = GACtrlEnum.GACtrlNRSEED
            ' Same three-way population choice as the GA branch, but read from and defaulted in
            ' the PS array; the seed comes from PSCtrlSeedValue.
            Case 10   'these methods follow PS settings
                CMB_GANumDiscreteAboveOptimum.Tag = PSCtrlEnum.PSCtrlNumDiscrete
                CommonControls.Change_ComboBox_ListIndex(CMB_GANumDiscreteAboveOptimum, CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlNumDiscrete).ParamVal, True), False, False, False)
                TXT_GAPopulationMultiplier.Tag = PSCtrlEnum.PSCtrlUserSpecPopMult
                TXT_GAPopulation.Tag = PSCtrlEnum.PSCtrlnPointsInPop
                If OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal <= 0 Then OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal = 3
                If CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal, True) <= 0 Then OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal = 100
                If OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal = 3 And (CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal, True) = 100) Then
                    OPT_GAPopulation2.Checked = True
                    TXT_GAPopulationMultiplier.Text = 3
                    TXT_GAPopulation.Text = 100
                ElseIf Not OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal = 3 Then
                    OPT_GAPopulation0.Checked = True
                    TXT_GAPopulationMultiplier.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal
                    TXT_GAPopulation.Text = 100
                Else
                    If CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal, True) <> 100 Then
                        OPT_GAPopulation1.Checked = True
                        TXT_GAPopulationMultiplier.Text = 3
                        TXT_GAPopulation.Text = CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal, True)
                    End If
                End If
                TXT_GARandomNumberSeed.Text = CommonNumbers.NearLong(OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlSeedValue).ParamVal, True)
                TXT_GARandomNumberSeed.Tag = PSCtrlEnum.PSCtrlSeedValue
            ' For any other method, the GA values are loaded only when either population box is
            ' empty. Otherwise the discrete combo, population boxes, seed and their Tags keep
            ' whatever an earlier call put there.
            Case Else
                'GA Specific Controls
                If TXT_GAPopulationMultiplier.Text = "" Or TXT_GAPopulation.Text = "" Then
                    CMB_GANumDiscreteAboveOptimum.Tag = GACtrlEnum.GACtrlNDISC
                    CommonControls.Change_ComboBox_ListIndex(CMB_GANumDiscreteAboveOptimum, CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNDISC).ParamVal, True), False, False, False)
                    TXT_GAPopulationMultiplier.Tag = GACtrlEnum.GACtrlNPOPAUTO
                    TXT_GAPopulation.Tag = GACtrlEnum.GACtrlNPOP
                    If OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal <= 0 Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3
                    If CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) <= 0 Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal = 100
                    If OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3 And (CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) = 100) Then
                        OPT_GAPopulation2.Checked = True
                        TXT_GAPopulationMultiplier.Text = 3
                        TXT_GAPopulation.Text = 100
                    ElseIf Not OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 3 Then
                        OPT_GAPopulation0.Checked = True
                        TXT_GAPopulationMultiplier.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal
                        TXT_GAPopulation.Text = 100
                    Else
                        If CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True) <> 100 Then
                            OPT_GAPopulation1.Checked = True
                            TXT_GAPopulationMultiplier.Text = 3
                            TXT_GAPopulation.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOP).ParamVal, True)
                        End If
                    End If
                    TXT_GARandomNumberSeed.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNRSEED).ParamVal, True)
                    TXT_GARandomNumberSeed.Tag = GACtrlEnum.GACtrlNRSEED
                End If
        End Select

        ' GA crossover, mutation and generation settings are loaded for every method, whatever the
        ' current Method.
        TXT_GACrossoverRate.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlFPC).ParamVal
        TXT_GACrossoverRate.Tag = GACtrlEnum.GACtrlFPC
        TXT_GACrossoverDistribution.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlCrossoverDistribution).ParamVal
        TXT_GACrossoverDistribution.Tag = GACtrlEnum.GACtrlCrossoverDistribution
        TXT_GAMutationRate.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlFPM).ParamVal
        TXT_GAMutationRate.Tag = GACtrlEnum.GACtrlFPM
        TXT_GAMutationDistribution.Text = OptimizationData.GACtrlData(GACtrlEnum.GACtrlMutationDistribution).ParamVal
        TXT_GAMutationDistribution.Tag = GACtrlEnum.GACtrlMutationDistribution
        TXT_GenerationsConsecutive.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNGCNVG).ParamVal, True)
        TXT_GenerationsConsecutive.Tag = GACtrlEnum.GACtrlNGCNVG
        TXT_Generations.Text = CommonNumbers.NearLong(OptimizationData.GACtrlData(GACtrlEnum.GACtrlNGEN).ParamVal, True)
        TXT_Generations.Tag = GACtrlEnum.GACtrlNGEN
        ' Consecutive-generation convergence takes priority: a positive NGCNVG selects
        ' OPT_GAGenerations0 even when NGEN is also positive. Only a non-positive NGCNVG with a
        ' positive NGEN selects OPT_GAGenerations1.
        If OptimizationData.GACtrlData(GACtrlEnum.GACtrlNGCNVG).ParamVal > 0 Then
            OPT_GAGenerations0.Checked = True
        ElseIf OptimizationData.GACtrlData(GACtrlEnum.GACtrlNGEN).ParamVal > 0 Then
            OPT_GAGenerations1.Checked = True
        Else    'both equal zero
            ' Any pair of non-positive values, negatives included, falls here. The 10 is written
            ' only to the text box, and OptimizationData is left unchanged.
            OPT_GAGenerations0.Checked = True
            TXT_GenerationsConsecutive.Text = "10"
        End If

        'PS Specific Controls
        TXT_PSInertia.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlInertia).ParamVal
        TXT_PSInertia.Tag = PSCtrlEnum.PSCtrlInertia
        TXT_PSTrustInSelf.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlTrustInSelfC1).ParamVal
        TXT_PSTrustInSelf.Tag = PSCtrlEnum.PSCtrlTrustInSelfC1
        TXT_PSTrustInSwarm.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlTrustInSwarmC2).ParamVal
        TXT_PSTrustInSwarm.Tag = PSCtrlEnum.PSCtrlTrustInSwarmC2
        ' PS iteration counts are shown as stored, without the NearLong rounding used for the DOT
        ' and GA counts.
        TXT_PSConvMaxIters.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlnMaxIters).ParamVal
        TXT_PSConvMaxIters.Tag = PSCtrlEnum.PSCtrlnMaxIters
        TXT_PSConvMinIters.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlMinIters).ParamVal
        TXT_PSConvMinIters.Tag = PSCtrlEnum.PSCtrlMinIters
        TXT_PSConvConsecIter.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlNumConsecutiveItersForConvergence).ParamVal
        TXT_PSConvConsecIter.Tag = PSCtrlEnum.PSCtrlNumConsecutiveItersForConvergence
        TXT_PSConvRelTol.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlConvRelTol).ParamVal
        TXT_PSConvRelTol.Tag = PSCtrlEnum.PSCtrlConvRelTol
        TXT_PSConvAbsTol.Text = OptimizationData.PSCtrlData(PSCtrlEnum.PSCtrlConvAbsTol).ParamVal
        TXT_PSConvAbsTol.Tag = PSCtrlEnum.PSCtrlConvAbsTol
    End Sub

    ''' <summary>
    ''' Keeps CMB_IPRINT enabled only while the box is checked and stores the chosen print level in
    ''' the DOT array. It does nothing while LoadFlag is True.
    ''' </summary>
    Private Sub CHK_IPRINT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_IPRINT.CheckedChanged
        If LoadFlag Then Exit Sub
        CMB_IPRINT.Enabled = CHK_IPRINT.Checked
        ' Index 0 is replaced by 6 when the box is checked, so checking the box with the first
        ' entry selected gives a print level of 6.
        If CHK_IPRINT.Checked And CMB_IPRINT.SelectedIndex = 0 Then CMB_IPRINT.SelectedIndex = 6
        ' Only GA methods 5 to 9 can store a nonzero level, and they store it in the DOT IPRINT
        ' entry. Every other method has it forced to 0 whether or not the box is checked. Example:
        ' with Method 7, the box checked and index 0, the index becomes 6 and ParamVal becomes 6;
        ' Method 2 in the same state stores 0.
        If Not (OptimizationData.Method = 5 Or OptimizationData.Method = 6 Or OptimizationData.Method = 9 Or OptimizationData.Method = 8 Or OptimizationData.Method = 7) Then
            OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = 0
        Else
            If CHK_IPRINT.Checked Then
                OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = CMB_IPRINT.SelectedIndex
            Else
                OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = 0
            End If
        End If

    End Sub
End Class
