' Keeps the advanced sizing-option controls in step with the panel lock state and with
' OptimizationData. LockStatusChanged locks or unlocks the option frames, and which frames it
' locks depends on the optimization method. Each tuned text box follows one cycle: Enter shows
' that parameter's description, and Leave runs CheckParameterValuesOkayOnLeave, which checks the
' text and writes it into the DOT, GA or PS control table chosen by the type of the box's Tag. The
' two filter radio buttons store the common-only choice and pass it to the SizingMethod_UC found
' on the sizing panel.
#Region "Imports Statements"
Imports CodeBase.Optimization_Mod
Imports System.Windows.Forms
#End Region


Partial Friend Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

#Region "Class Level Variables"

#End Region

#Region "Controls"

#End Region


#Region "Lock Control"

    ''' <summary>
    ''' Locking skips any frame that is already disabled, so a frame that does not apply stays
    ''' disabled rather than becoming locked. Unlocking opens every frame without checking, and
    ''' Method is not used on that path. Either way, the locked state of each control depends only
    ''' on the panel-lock flag read on the first line.
    ''' </summary>
    Friend Sub LockStatusChanged(ByVal Method As optMethodEnum)

        If OptimizationData.PanelLockStatus(optPanelEnum.PanelAdvancedOptions) = True Then

            If FRM_GradientCalculation.Enabled = True Then CommonControls.LockControlsInContainer(FRM_GradientCalculation, True, True, True)
            If FRM_Population.Enabled = True Then CommonControls.LockControlsInContainer(FRM_Population, True, True, True)
            If FRM_SizingLevelConvergence.Enabled = True Then CommonControls.LockControlsInContainer(FRM_SizingLevelConvergence, True, True, True)
            If FRM_Iterations.Enabled = True Then CommonControls.LockControlsInContainer(FRM_Iterations, True, True, True)
            If FRM_GAControl.Enabled = True Then CommonControls.LockControlsInContainer(FRM_GAControl, True, True, True)
            If FRM_GAConvergence.Enabled = True Then CommonControls.LockControlsInContainer(FRM_GAConvergence, True, True, True)

            ' For the GA, particle swarm, simulated annealing, Hooke-Jeeves and dynamic pattern
            ' methods, only the seed box and the violated-constraint tolerance box become
            ' read-only, and FRM_Constraints is left untouched. Every other method locks the whole
            ' constraints frame. For example, the GA method makes TXT_GARandomNumberSeed
            ' read-only, while any method outside this list locks all of FRM_Constraints.
            Select Case Method
                Case optMethodEnum.optMethodGA, optMethodEnum.optMethodParticleSwarm, optMethodEnum.optMethodSimulatedAnnealing, optMethodEnum.optMethodHookeJeeves, optMethodEnum.optMethodDynamicPattern

                    TXT_GARandomNumberSeed.ReadOnly = True
                    TXT_ViolatedConstraintTol.ReadOnly = True

                Case Else

                    If FRM_Constraints.Enabled = True Then CommonControls.LockControlsInContainer(FRM_Constraints, True, True, True)

            End Select


            If TXT_MaxBranchAndBoundDesignVars.Enabled = True Then TXT_MaxBranchAndBoundDesignVars.ReadOnly = True
            ' While the panel is locked, the combo is switched to DropDown and disabled. The
            ' unlock branch reverses both steps by setting DropDownList and enabling the combo
            ' again.
            If CMB_DiscretesAroundPenalty.Enabled = True Then
                CMB_DiscretesAroundPenalty.DropDownStyle = ComboBoxStyle.DropDown
                CMB_DiscretesAroundPenalty.Enabled = False
            End If

            If FRM_SUContinuousPenalties.Enabled = True Then CommonControls.LockControlsInContainer(FRM_SUContinuousPenalties, True, True, True)
            If FRM_SUDiscretePenalties.Enabled = True Then CommonControls.LockControlsInContainer(FRM_SUDiscretePenalties, True, True, True)
            ' The scaling frame is locked only when it is both visible and enabled.
            If FRM_Scaling.Visible = True And FRM_Scaling.Enabled = True Then
                CommonControls.LockControlsInContainer(FRM_Scaling, True, True, True)
            End If

            ' The method filter group is locked every time, whatever its current state.
            CommonControls.LockControlsInContainer(GRP_MethodFilter, True, True, True)

        Else

            CommonControls.LockControlsInContainer(FRM_GradientCalculation, False, True, True)
            CommonControls.LockControlsInContainer(FRM_Population, False, True, True)
            CommonControls.LockControlsInContainer(FRM_SizingLevelConvergence, False, True, True)
            CommonControls.LockControlsInContainer(FRM_Iterations, False, True, True)
            CommonControls.LockControlsInContainer(FRM_GAControl, False, True, True)
            CommonControls.LockControlsInContainer(FRM_GAConvergence, False, True, True)

            TXT_GARandomNumberSeed.ReadOnly = False
            TXT_ViolatedConstraintTol.ReadOnly = False
            TXT_MaxBranchAndBoundDesignVars.ReadOnly = False
            CMB_DiscretesAroundPenalty.DropDownStyle = ComboBoxStyle.DropDownList
            CMB_DiscretesAroundPenalty.Enabled = True

            CommonControls.LockControlsInContainer(FRM_SUContinuousPenalties, False, True, True)
            CommonControls.LockControlsInContainer(FRM_SUDiscretePenalties, False, True, True)
            CommonControls.LockControlsInContainer(FRM_Constraints, False, True, True)
            CommonControls.LockControlsInContainer(FRM_Scaling, False, True, True)
            CommonControls.LockControlsInContainer(GRP_MethodFilter, False, True, True)

            ' The branch above unlocks every frame without regard to which frames apply to the
            ' method. ArrangeAdvancedOptionControls is then run on top of that blanket unlock.
            ArrangeAdvancedOptionControls()

        End If

    End Sub

#End Region

#Region "Button Click Events"

    ''' <summary>
    ''' Each control passed in must carry a Tag, because the code reads Tag.GetType. If the Tag is a
    ''' DOT, GA or PS control enum, that parameter's ParamDescription is appended to "Description:
    ''' ". Any other Tag type, or IsLeaving = True, leaves only the prefix.
    ''' </summary>
    Private Sub UpdateDescription(ByRef sender As Object, Optional ByVal IsLeaving As Boolean = False)

        Dim TextControl = DirectCast(sender, Control)

        Dim HelpText As String = "Description: "

        If IsLeaving = False Then
            If TextControl.Tag.GetType Is GetType(DOTCtrlEnum) Then
                HelpText &= OptimizationData.DOTCtrlData(TextControl.Tag).ParamDescription
            ElseIf TextControl.Tag.GetType Is GetType(GACtrlEnum) Then
                HelpText &= OptimizationData.GACtrlData(TextControl.Tag).ParamDescription
            ElseIf TextControl.Tag.GetType Is GetType(PSCtrlEnum) Then
                HelpText &= OptimizationData.PSCtrlData(TextControl.Tag).ParamDescription
            End If
        End If

        ' Controls named in this list report to LBL_Description and every other control reports to
        ' LBL_AdvancedDescription. Whichever label is not used is reset to "Description:", so only
        ' one label shows help at a time.
        Select Case TextControl.Name
            Case OPT_GradientMethodCentral.Name,
            OPT_GradientMethodForward.Name, TXT_RelativeFiniteDifference.Name,
            TXT_AbsoluteFiniteDifference.Name, CHK_TextDebug.Name, CMB_DebugSeparator.Name,
            CMB_GANumDiscreteAboveOptimum.Name, OPT_GAPopulation0.Name, OPT_GAPopulation1.Name,
            OPT_GAPopulation2.Name, TXT_GAPopulationMultiplier.Name, TXT_GAPopulation.Name

                Me.LBL_Description.Text = HelpText
                Me.LBL_AdvancedDescription.Text = "Description:"

            Case Else

                Me.LBL_Description.Text = "Description:"
                Me.LBL_AdvancedDescription.Text = HelpText

        End Select

    End Sub

    ''' <summary>
    ''' The text is checked against the bounds, using the ParamName from the table picked by the
    ''' Tag's type. Only when ValueNotOk comes back False is the value stored, through CDouble or
    ''' CLong depending on IsDouble. A text box whose Tag belongs to none of the three enum types is
    ''' neither checked nor stored, and in that case ValueNotOk stays False.
    ''' </summary>
    Private Sub CheckParameterValuesOkayOnLeave(ByRef sender As Object, ByVal MinValue As Single, ByVal MinValueType As magnitudeValueTypeEnum, ByVal MaxValue As Single, ByVal MaxValueType As magnitudeValueTypeEnum, ByVal IsDouble As Boolean)

        Dim TextControl = DirectCast(sender, TextBox)

        Dim ValueNotOk As Boolean

        If TextControl.Tag.GetType Is GetType(DOTCtrlEnum) Then
            CommonControls.CheckParameterMagnitude(TextControl, OptimizationData.DOTCtrlData(TextControl.Tag).ParamName, MinValue, MinValueType, MaxValue, MaxValueType, ValueNotOk, False, True, "")
            If ValueNotOk = False Then
                If IsDouble Then
                    OptimizationData.DOTCtrlData(TextControl.Tag).ParamVal = CommonNumbers.CDouble(TextControl.Text, False, False)
                Else
                    OptimizationData.DOTCtrlData(TextControl.Tag).ParamVal = CommonNumbers.CLong(TextControl.Text, False)
                End If
            End If
        ElseIf TextControl.Tag.GetType Is GetType(GACtrlEnum) Then
            Dim GAJustLongConstraints As Boolean = False
            ' Only the two GA population entries, NPOPAUTO and NPOP, pass True for the sixth
            ' CheckParameterMagnitude argument. Every other field passes False.
            If TextControl.Tag = GACtrlEnum.GACtrlNPOPAUTO Or TextControl.Tag = GACtrlEnum.GACtrlNPOP Then
                GAJustLongConstraints = True
            Else
                GAJustLongConstraints = False
            End If
            CommonControls.CheckParameterMagnitude(TextControl, OptimizationData.GACtrlData(TextControl.Tag).ParamName, MinValue, MinValueType, MaxValue, MaxValueType, ValueNotOk, GAJustLongConstraints, True, "")
            If ValueNotOk = False Then
                If IsDouble Then
                    OptimizationData.GACtrlData(TextControl.Tag).ParamVal = CommonNumbers.CDouble(TextControl.Text, False, False)
                Else
                    OptimizationData.GACtrlData(TextControl.Tag).ParamVal = CommonNumbers.CLong(TextControl.Text, False)
                End If
                ' Once an explicit population size has been accepted, the automatic population
                ' entry is set to 0.0. Accepting a generation-convergence value sets ICAUTO to
                ' 100000.
                If TextControl.Tag = GACtrlEnum.GACtrlNPOP And Not ValueNotOk Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlNPOPAUTO).ParamVal = 0.0
                If TextControl.Tag = GACtrlEnum.GACtrlNGCNVG Then OptimizationData.GACtrlData(GACtrlEnum.GACtrlICAUTO).ParamVal = CDbl("100000")
            End If
        ElseIf TextControl.Tag.GetType Is GetType(PSCtrlEnum) Then
            CommonControls.CheckParameterMagnitude(TextControl, OptimizationData.PSCtrlData(TextControl.Tag).ParamName, MinValue, MinValueType, MaxValue, MaxValueType, ValueNotOk, False, True, "")
            If ValueNotOk = False Then
                If IsDouble Then
                    OptimizationData.PSCtrlData(TextControl.Tag).ParamVal = CommonNumbers.CDouble(TextControl.Text, False, False)
                Else
                    OptimizationData.PSCtrlData(TextControl.Tag).ParamVal = CommonNumbers.CLong(TextControl.Text, False)
                End If
            End If
        End If

        ' Leaving clears the description back to the bare prefix, using the same label routing as
        ' on Enter.
        UpdateDescription(TextControl, True)

        ' When the value fails the check, focus goes back to the box so the user has to correct it
        ' before moving on.
        If ValueNotOk = True Then
            TextControl.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter handlers only show help. The matching Leave handler is where the value is checked and
    ''' stored.
    ''' </summary>
    Private Sub TXT_PSInertia_Enter(sender As Object, e As EventArgs) Handles TXT_PSInertia.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSInertia_Leave(sender As Object, e As EventArgs) Handles TXT_PSInertia.Leave
        ' Every Leave handler here passes the same bounds: a 0 lower bound of type
        ' magnitudeGreaterThan, a 0 upper bound of type magnitudeNoMinimum, and IsDouble True. As
        ' a result, iteration counts such as TXT_PSConvMaxIters are also stored through CDouble.
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PSTrustInSelf_Enter(sender As Object, e As EventArgs) Handles TXT_PSTrustInSelf.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSTrustInSelf_Leave(sender As Object, e As EventArgs) Handles TXT_PSTrustInSelf.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PSTrustInSwarm_Enter(sender As Object, e As EventArgs) Handles TXT_PSTrustInSwarm.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSTrustInSwarm_Leave(sender As Object, e As EventArgs) Handles TXT_PSTrustInSwarm.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PSConvMaxIters_Enter(sender As Object, e As EventArgs) Handles TXT_PSConvMaxIters.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSConvMaxIters_Leave(sender As Object, e As EventArgs) Handles TXT_PSConvMaxIters.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PSConvMinIters_Enter(sender As Object, e As EventArgs) Handles TXT_PSConvMinIters.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSConvMinIters_Leave(sender As Object, e As EventArgs) Handles TXT_PSConvMinIters.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_PSConvConsecIter_Enter(sender As Object, e As EventArgs) Handles TXT_PSConvConsecIter.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_PSConvConsecIter_Leave(sender As Object, e As EventArgs) Handles TXT_PSConvConsecIter.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GACrossoverDistribution_Enter(sender As Object, e As EventArgs) Handles TXT_GACrossoverDistribution.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_GACrossoverDistribution_Leave(sender As Object, e As EventArgs) Handles TXT_GACrossoverDistribution.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_GAMutationDistribution_Enter(sender As Object, e As EventArgs) Handles TXT_GAMutationDistribution.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_GAMutationDistribution_Leave(sender As Object, e As EventArgs) Handles TXT_GAMutationDistribution.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    Private Sub TXT_SUMultAdditional_Enter(sender As Object, e As EventArgs) Handles TXT_SUMultAdditional.Enter
        UpdateDescription(sender)
    End Sub

    Private Sub TXT_SUMultAdditional_Leave(sender As Object, e As EventArgs) Handles TXT_SUMultAdditional.Leave
        CheckParameterValuesOkayOnLeave(sender, 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum, True)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the button being cleared as well as the one being set, so only the
    ''' newly checked button acts. During loading, LoadFlag stops the handler before the stored
    ''' setting is changed.
    ''' </summary>
    Private Sub OPT_ShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowAll.CheckedChanged

        If OPT_ShowAll.Checked = False Then Exit Sub
        If LoadFlag Then Exit Sub

        OptimizationData.ShowOnlyCommonSizingMethods = False
        ' SizingMethod_UC is searched for by name through all nested controls of Panel1, and the
        ' first match is used. If no match is found, only ShowOnlyCommonSizingMethods changes.
        Dim ctls = CType(FORMSizingPanel.SplitContainerControl1.Panel1, Control).Controls.Find("SizingMethod_UC", True)
        If ctls.Length > 0 Then
            Dim ctl2 = DirectCast(ctls(0), SizingMethod_UC)
            ctl2.MethodFilterTypeChanged(False)
        End If

    End Sub

    ''' <summary>
    ''' This mirrors OPT_ShowAll_CheckedChanged, but sets the common-only filter to True and passes
    ''' True to MethodFilterTypeChanged.
    ''' </summary>
    Private Sub OPT_ShowCommon_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowCommon.CheckedChanged

        If OPT_ShowCommon.Checked = False Then Exit Sub
        If LoadFlag Then Exit Sub

        OptimizationData.ShowOnlyCommonSizingMethods = True
        Dim ctls = CType(FORMSizingPanel.SplitContainerControl1.Panel1, Control).Controls.Find("SizingMethod_UC", True)
        If ctls.Length > 0 Then
            Dim ctl2 = DirectCast(ctls(0), SizingMethod_UC)
            ctl2.MethodFilterTypeChanged(True)
        End If

    End Sub

#End Region

End Class
