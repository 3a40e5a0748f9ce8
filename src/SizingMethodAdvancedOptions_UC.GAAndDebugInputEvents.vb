' Moves edits made on the advanced sizing options control into the shared OptimizationData tables
' GACtrlData and DOTCtrlData, each addressed by a fixed slot number. Handlers that write a slot
' directly first exit while LoadFlag is set, so filling the controls from stored data does not
' write back into it. Radio button groups choose which text box is active and store a mode by
' zeroing or filling a pair of slots. Most text boxes only show help on Enter and check their
' value through CheckParameterValuesOkayOnLeave on Leave. Nav bar expand and collapse events are
' passed on to the SizingMethod_UC hosted in FORMSizingPanel.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraNavBar
Imports System.Windows.Forms

Partial Friend Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

#Region "Debug Variables"
    ''' <summary>
    ''' Keeps DOTCtrlData(19) in step with the text debug check box: 0 means off, and any other
    ''' value is the separator choice plus one.
    ''' </summary>
    Private Sub CHK_TextDebug_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_TextDebug.CheckedChanged
        'Debug Signals

        If EXE_Mode Then On Error Resume Next
        ' While the control is being loaded from OptimizationData, the check state comes from the
        ' data itself, so writing it back here is skipped.
        If LoadFlag Then Exit Sub

        ' The separator only matters when text debug output is on, so the combo is usable only
        ' then.
        CMB_DebugSeparator.Enabled = CHK_TextDebug.Checked
        ' When debug is switched on with no separator chosen, the first entry is selected so that
        ' SelectedValue below has a value to add one to.
        If CHK_TextDebug.Checked And CMB_DebugSeparator.SelectedIndex = -1 Then CMB_DebugSeparator.SelectedIndex = 0
        OptimizationData.UpdateAFTDebugFileDescription()
        If CHK_TextDebug.Checked Then
            ' With Option Strict Off, SelectedValue is added to late bound; a separator value of 0
            ' is stored as 1, which keeps 0 free to mean that text debug is off.
            OptimizationData.DOTCtrlData(19).ParamVal = CMB_DebugSeparator.SelectedValue + 1
        Else
            OptimizationData.DOTCtrlData(19).ParamVal = 0
        End If
        ' The second argument is True when the box is unchecked, the same value the Leave handlers
        ' pass.
        UpdateDescription(CHK_TextDebug, Not (CHK_TextDebug.Checked))

    End Sub
#End Region
#Region "Generations To Stop"

    ''' <summary>
    ''' Selects the stop rule based on consecutive generations with no improvement, and makes its
    ''' text box the active one.
    ''' </summary>
    Private Sub OPT_GAGenerations0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GAGenerations0.CheckedChanged
        'Generations of no improvement
        Dim Temp As Boolean = False
        ' Runs on both check and uncheck, so the description is cleared even when this option is
        ' the one being turned off.
        LBL_Description.Text = ""

        ' CheckedChanged fires for the button losing its check as well; only the button gaining
        ' the check does any work.
        If OPT_GAGenerations0.Checked Then
            TXT_GenerationsConsecutive.Enabled = True
            TXT_Generations.Enabled = False
            With Me.TXT_GenerationsConsecutive
                ' Text is seeded only when empty, so a value the user already typed survives
                ' switching between the two options.
                If String.IsNullOrEmpty(.Text) Then
                    ' A stored count of 0 or less is treated as unset and replaced by 10; for
                    ' example, a stored 25 shows as 25 and a stored 0 shows as 10.
                    If Not (OptimizationData.GACtrlData(5).ParamVal > 0) Then
                        .Text = 10
                    Else
                        .Text = OptimizationData.GACtrlData(5).ParamVal
                    End If
                End If
                'Sets selection range for the text box
                If Not LoadFlag And .Visible And .Enabled Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .Focus()
                End If
            End With
            ' The value is checked at once instead of waiting for Leave, because switching options
            ' may fill the box without the user ever entering it.
            CheckParameterValuesOkayOnLeave(TXT_GenerationsConsecutive, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
        End If
    End Sub

    ''' <summary>
    ''' Selects the stop rule based on a total number of generations; it mirrors the handler above
    ''' but uses GACtrlData(3) and a default of 100, and leaves the description text as it is.
    ''' </summary>
    Private Sub OPT_GAGenerations1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GAGenerations1.CheckedChanged
        'Total Generations
        If OPT_GAGenerations1.Checked Then
            TXT_GenerationsConsecutive.Enabled = False
            TXT_Generations.Enabled = True
            With Me.TXT_Generations
                If String.IsNullOrEmpty(.Text) Then
                    ' A stored total of 0 or less shows as 100; a stored 250 shows as 250.
                    If Not (OptimizationData.GACtrlData(3).ParamVal > 0) Then
                        .Text = 100
                    Else
                        .Text = OptimizationData.GACtrlData(3).ParamVal
                    End If
                End If
                'Sets selection range for the text box
                If Not LoadFlag And .Visible And .Enabled Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .Focus()
                End If
            End With
            CheckParameterValuesOkayOnLeave(TXT_Generations, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
        End If
    End Sub
#End Region
#Region "Population"
    ''' <summary>
    ''' Population mode is held in two slots: GACtrlData(1) holds a multiplier and GACtrlData(2) a
    ''' fixed size, and at most one of them is non-zero after any of these three handlers stores
    ''' successfully.
    ''' </summary>
    Private Sub OPT_GAPopulation0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GAPopulation0.CheckedChanged
        'Population, Population Mutiplier
        Dim Temp As Boolean = False
        If OPT_GAPopulation0.Checked Then
            TXT_GAPopulationMultiplier.Enabled = True
            TXT_GAPopulation.Enabled = False
            With Me.TXT_GAPopulationMultiplier
                If String.IsNullOrEmpty(.Text) Then
                    ' Here 0 or less means unset and the default is 3; this test uses <= 0, which
                    ' for numbers matches the Not > 0 form used for generations.
                    If OptimizationData.GACtrlData(1).ParamVal <= 0 Then
                        .Text = 3
                    Else
                        .Text = OptimizationData.GACtrlData(1).ParamVal
                    End If
                End If
                'Sets selection range for the text box
                If Not LoadFlag And .Visible And .Enabled Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .Focus()
                End If
            End With
            ' The text box Tag is used as the GACtrlData index to find the parameter name for
            ' messages; Temp is passed in and read back afterwards to tell whether the value was
            ' rejected.
            CheckParameterMagnitude(TXT_GAPopulationMultiplier, OptimizationData.GACtrlData(Me.TXT_GAPopulationMultiplier.Tag).ParamName, 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                                     0, magnitudeValueTypeEnum.magnitudeNoMinimum, Temp, False, True, "")
            ' Only an accepted value is stored; a rejected one leaves both slots unchanged and
            ' sends focus back to the box.
            If Not (Temp) Then
                ' Typing 4 stores GACtrlData(1) = 4 and GACtrlData(2) = 0, so the multiplier mode
                ' is the one in force.
                OptimizationData.GACtrlData(1).ParamVal = CLong(TXT_GAPopulationMultiplier.Text, False)
                OptimizationData.GACtrlData(2).ParamVal = 0
            Else
                TXT_GAPopulationMultiplier.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixed population size mode; unlike the multiplier option, an empty box always gets 100
    ''' rather than the stored slot value.
    ''' </summary>
    Private Sub OPT_GAPopulation1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GAPopulation1.CheckedChanged
        'Population
        Dim Temp As Boolean = False
        If OPT_GAPopulation1.Checked Then
            LBL_Description.Text = ""
            TXT_GAPopulationMultiplier.Enabled = False
            TXT_GAPopulation.Enabled = True
            With Me.TXT_GAPopulation
                If String.IsNullOrEmpty(.Text) Then
                    .Text = 100
                End If
                'Sets selection range for the text box
                If Not LoadFlag And .Visible And .Enabled Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .Focus()
                End If
            End With
            CheckParameterMagnitude(TXT_GAPopulation, OptimizationData.GACtrlData(Me.TXT_GAPopulation.Tag).ParamName, 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                                     0, magnitudeValueTypeEnum.magnitudeNoMinimum, Temp, False, True, "")
            If Not (Temp) Then
                ' Clearing the multiplier slot is what marks fixed size mode; for example, 150
                ' gives GACtrlData(1) = 0 and GACtrlData(2) = 150.
                OptimizationData.GACtrlData(1).ParamVal = 0
                OptimizationData.GACtrlData(2).ParamVal = CLong(TXT_GAPopulation.Text, False)
            Else
                TXT_GAPopulation.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Third mode: both slots are 0 and both text boxes are disabled, so any numbers left in the
    ''' boxes are kept on screen but not stored.
    ''' </summary>
    Private Sub OPT_GAPopulation2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GAPopulation2.CheckedChanged
        'Population, do not change during optimization (DOT determines)
        If OPT_GAPopulation2.Checked Then
            LBL_Description.Text = ""
            TXT_GAPopulationMultiplier.Enabled = False
            TXT_GAPopulation.Enabled = False
            OptimizationData.GACtrlData(1).ParamVal = 0
            OptimizationData.GACtrlData(2).ParamVal = 0
        End If
    End Sub
#End Region
#Region "Debug"

    ''' <summary>
    ''' Each Enter handler in this file calls UpdateDescription with False and each plain Leave
    ''' handler calls it with True, so the description follows the focused control; ctlActive is not
    ''' read.
    ''' </summary>
    Private Sub CHK_IPRINT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_IPRINT.Enter
        Dim ctlActive As Control = CType(sender, Control)
        UpdateDescription(sender, False)
    End Sub

    Private Sub CHK_IPRINT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_IPRINT.Leave
        UpdateDescription(sender, True)
    End Sub

    Private Sub CHK_TextDebug_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_TextDebug.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub CHK_TextDebug_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_TextDebug.Leave
        UpdateDescription(sender, True)
    End Sub

    Private Sub CMB_DebugSeparator_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DebugSeparator.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub CMB_DebugSeparator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DebugSeparator.Leave
        UpdateDescription(sender, True)
    End Sub

    ''' <summary>
    ''' Uses the same rule as the text debug check box, so slot 19 ends up the same whichever of the
    ''' two controls changed last.
    ''' </summary>
    Private Sub CMB_DebugSeparator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DebugSeparator.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        If CHK_TextDebug.Checked Then
            OptimizationData.DOTCtrlData(19).ParamVal = CMB_DebugSeparator.SelectedValue + 1
        Else
            OptimizationData.DOTCtrlData(19).ParamVal = 0
        End If
    End Sub
#End Region

    Private Sub CMB_DiscretesAroundPenalty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DiscretesAroundPenalty.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub CMB_DiscretesAroundPenalty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DiscretesAroundPenalty.Leave
        UpdateDescription(sender, True)
    End Sub

    ''' <summary>
    ''' Stores the combo's displayed text converted through CLong, not its index, so the list
    ''' entries must be numbers as text.
    ''' </summary>
    Private Sub CMB_DiscretesAroundPenalty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_DiscretesAroundPenalty.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        ' For example, a selected entry "2" stores 2 in DOTCtrlData(14).
        OptimizationData.DOTCtrlData(14).ParamVal = CLong(CMB_DiscretesAroundPenalty.Text, False)
    End Sub

    Private Sub CMB_GANumDiscreteAboveOptimum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_GANumDiscreteAboveOptimum.Leave
        UpdateDescription(sender, True)
    End Sub

    Private Sub CMB_GANumDiscreteAboveOptimum_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_GANumDiscreteAboveOptimum.Enter
        UpdateDescription(sender, False)
    End Sub

    ''' <summary>
    ''' Same text-to-number rule as the penalty combo, stored in GACtrlData(6).
    ''' </summary>
    Private Sub CMB_GANumDiscreteAboveOptimum_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_GANumDiscreteAboveOptimum.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        OptimizationData.GACtrlData(6).ParamVal = CLong(CMB_GANumDiscreteAboveOptimum.Text, False)
    End Sub

    Private Sub TXT_AbsoluteFiniteDifference_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_AbsoluteFiniteDifference.Enter
        UpdateDescription(sender, False)
    End Sub

    ''' <summary>
    ''' CheckParameterValuesOkayOnLeave takes the sender, two value and magnitudeValueTypeEnum
    ''' pairs, and a final flag; this flag is True for every rate, tolerance, factor and scale field
    ''' in this file and False for every count, size and seed field.
    ''' </summary>
    Private Sub TXT_AbsoluteFiniteDifference_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_AbsoluteFiniteDifference.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_AbsoluteObjConvergence_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_AbsoluteObjConvergence.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_AbsoluteObjConvergence_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_AbsoluteObjConvergence.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_ActiveConstraintTol_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ActiveConstraintTol.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ActiveConstraintTol_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ActiveConstraintTol.Leave
        ' Passes magnitudeNoMinimum for the first pair, where most fields pass
        ' magnitudeGreaterThan with 0; the violated constraint tolerance below does the same.
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_ConsecutiveIterations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConsecutiveIterations.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ConsecutiveIterations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConsecutiveIterations.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_ConsecutiveSubIterations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConsecutiveSubIterations.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ConsecutiveSubIterations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConsecutiveSubIterations.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_ConstraintScaleFactor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConstraintScaleFactor.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ConstraintScaleFactor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConstraintScaleFactor.Leave
        ' Sets the second pair to 1 with magnitudeGreaterThanOrEqualTo, where most fields use 0
        ' with magnitudeNoMinimum; the constraint tolerance scale factor below uses the same
        ' values.
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, True)
    End Sub

    Private Sub TXT_ConstraintTolScaleFactor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConstraintTolScaleFactor.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ConstraintTolScaleFactor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ConstraintTolScaleFactor.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, True)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler; the same is true of
    ''' the bonus factor Leave, both penalty factor handlers and both PSMaxIters handlers.
    ''' </summary>
    Private Sub TXT_GABonusFactor_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GABonusFactor_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GACrossoverRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GACrossoverRate.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GACrossoverRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GACrossoverRate.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GAMutationRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAMutationRate.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GAMutationRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAMutationRate.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GAPenaltyFactor_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GAPenaltyFactor_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GAPopulation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAPopulation.Enter
        UpdateDescription(sender, False)
    End Sub

    ''' <summary>
    ''' Leave only checks the value; the population slots are written by the population radio button
    ''' handlers above.
    ''' </summary>
    Private Sub TXT_GAPopulation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAPopulation.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_GAPopulationMultiplier_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAPopulationMultiplier.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GAPopulationMultiplier_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GAPopulationMultiplier.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_GARandomNumberSeed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GARandomNumberSeed.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GARandomNumberSeed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GARandomNumberSeed.Leave
        ' The seed uses the same count rules as iteration limits, with the final flag False.
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_Generations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Generations.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_Generations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Generations.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_GenerationsConsecutive_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GenerationsConsecutive.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_GenerationsConsecutive_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_GenerationsConsecutive.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_InitialPenaltyMultiplier_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_InitialPenaltyMultiplier.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_InitialPenaltyMultiplier_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_InitialPenaltyMultiplier.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_MaxBranchAndBoundDesignVars_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxBranchAndBoundDesignVars.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_MaxBranchAndBoundDesignVars_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxBranchAndBoundDesignVars.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_MaxIterations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxIterations.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_MaxIterations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxIterations.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_MaxSubIterations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxSubIterations.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_MaxSubIterations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_MaxSubIterations.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_ObjScaledValue_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ObjScaledValue.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ObjScaledValue_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ObjScaledValue.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PenaltyParameterMultiplier_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_PenaltyParameterMultiplier.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_PenaltyParameterMultiplier_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_PenaltyParameterMultiplier.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_RelativeFiniteDifference_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_RelativeFiniteDifference.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_RelativeFiniteDifference_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_RelativeFiniteDifference.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_RelativeObjConvergence_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_RelativeObjConvergence.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_RelativeObjConvergence_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_RelativeObjConvergence.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_ViolatedConstraintTol_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ViolatedConstraintTol.Enter
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_ViolatedConstraintTol_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ViolatedConstraintTol.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    ''' <summary>
    ''' Slot 18 is non-zero only when Method is 5, 6, 7, 8 or 9 and CHK_IPRINT is checked; then it
    ''' holds the zero-based list index, so Method 3 always stores 0, and Method 6 with the third
    ''' entry stores 2.
    ''' </summary>
    Private Sub CMB_IPRINT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_IPRINT.SelectedIndexChanged
        If LoadFlag Then Exit Sub
        If Not (OptimizationData.Method = 5 Or OptimizationData.Method = 6 Or OptimizationData.Method = 9 Or OptimizationData.Method = 8 Or OptimizationData.Method = 7) Then
            OptimizationData.DOTCtrlData(18).ParamVal = 0
        ElseIf CHK_IPRINT.Checked Then
            OptimizationData.DOTCtrlData(18).ParamVal = CMB_IPRINT.SelectedIndex
        Else
            OptimizationData.DOTCtrlData(18).ParamVal = 0
        End If
    End Sub

    ''' <summary>
    ''' Controls.Find with True searches all nested controls of the panel by Name; when nothing is
    ''' found the event is ignored, and when several are found only the first is told.
    ''' </summary>
    Private Sub AdvancedControlParametersControl_GroupCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles AdvancedControlParametersControl.GroupCollapsed
        Dim sizingUC() As Control = CType(FORMSizingPanel.SplitContainerControl1.Panel1, Control).Controls.Find("SizingMethod_UC", True)
        If sizingUC.Length > 0 Then
            ' The found Control is assigned to a SizingMethod_UC variable, which compiles because
            ' Option Strict is off; a control with that name but another type would fail here at
            ' run time.
            Dim sizingUC2 As SizingMethod_UC = sizingUC(0)
            sizingUC2.AdvancedParamsExpandedOrContracted(False)
        End If
    End Sub

    Private Sub AdvancedControlParametersControl_GroupExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles AdvancedControlParametersControl.GroupExpanded
        Dim sizingUC() As Control = CType(FORMSizingPanel.SplitContainerControl1.Panel1, Control).Controls.Find("SizingMethod_UC", True)
        If sizingUC.Length > 0 Then
            Dim sizingUC2 As SizingMethod_UC = sizingUC(0)
            sizingUC2.AdvancedParamsExpandedOrContracted(True)
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the click point so that a click anywhere on a group caption flips that group
    ''' between expanded and collapsed.
    ''' </summary>
    Private Sub AdvancedControlParametersControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AdvancedControlParametersControl.MouseDown
        Dim hitInfo As NavBarHitInfo = AdvancedControlParametersControl.CalcHitInfo(e.Location)
        If hitInfo.HitTest = NavBarHitTest.GroupCaption Then
            hitInfo.Group.Expanded = Not hitInfo.Group.Expanded
        End If
    End Sub

    ''' <summary>
    ''' After the sizing defaults are restored, the common view option is checked as well.
    ''' </summary>
    Private Sub BTN_Sizing_Defaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Sizing_Defaults.Click
        ResetParametersToDefault(SizingParametersDefaultButtonEnum.SizingParameters)
        OPT_ShowCommon.Checked = True
    End Sub

    Private Sub BTN_Advanced_Defaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Advanced_Defaults.Click
        ResetParametersToDefault(SizingParametersDefaultButtonEnum.AdvancedParameters)
    End Sub

    ''' <summary>
    ''' Order matters: the data is reset first, the controls are then filled from it, and layout
    ''' comes last, because filling the controls before the reset would show the old values.
    ''' </summary>
    Private Sub ResetParametersToDefault(ByVal DefaultButtonFlag As SizingParametersDefaultButtonEnum)
        ResetDefaults(OptimizationData, DefaultButtonFlag) 'Reset the defaults
        Me.InitializeOptimizationData(DefaultButtonFlag)
        Me.ArrangeAdvancedOptionControls()
    End Sub

    ''' <summary>
    ''' Gradient method is held in DOTCtrlData(20): 0 for forward and -1 for central; only the
    ''' button gaining the check writes, so a switch produces one write.
    ''' </summary>
    Private Sub OPT_GradientMethodForward_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GradientMethodForward.CheckedChanged
        If LoadFlag Then Exit Sub
        If OPT_GradientMethodForward.Checked Then OptimizationData.DOTCtrlData(20).ParamVal = 0
    End Sub

    Private Sub OPT_GradientMethodCentral_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GradientMethodCentral.CheckedChanged
        If LoadFlag Then Exit Sub
        ' Writes -1 only when this button becomes checked; unchecking it leaves the value to be
        ' set by the forward handler.
        If OPT_GradientMethodCentral.Checked Then OptimizationData.DOTCtrlData(20).ParamVal = -1

    End Sub


    Private Sub TXT_PSMaxIters_Enter(sender As Object, e As EventArgs)
        UpdateDescription(sender, False)
    End Sub

    Private Sub TXT_PSMaxIters_Leave(sender As Object, e As EventArgs)
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, False)
    End Sub

    Private Sub TXT_PSRelTol_Enter(sender As Object, e As EventArgs) Handles TXT_PSConvRelTol.Enter
        UpdateDescription(sender, False)
    End Sub
    ''' <summary>
    ''' This handler and the absolute tolerance pair below follow the tolerance pattern, with the
    ''' final flag True.
    ''' </summary>
    Private Sub TXT_PSRelTol_Leave(sender As Object, e As EventArgs) Handles TXT_PSConvRelTol.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub
    Private Sub TXT_PSAbsTol_Enter(sender As Object, e As EventArgs) Handles TXT_PSConvAbsTol.Enter
        UpdateDescription(sender, False)
    End Sub
    Private Sub TXT_PSAbsTol_Leave(sender As Object, e As EventArgs) Handles TXT_PSConvAbsTol.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub
End Class
