' Handles the tee/wye junction form's option, label, list and button events, moving between the
' simple and detailed loss models, the four junction types, the cost options, initial pressure
' units, design alerts and diagram flipping. Each type handler acts only while its own option is
' checked and the simple model is not, so the detailed handler can call all four with Nothing and
' only the checked type applies its layout. LoadFlag keeps ChkCustomVal and
' DetermineAutoArrangement from running while the form loads. Several handlers are also called
' directly from other handlers, not only through their Handles events.
Partial Friend Class TeeWye_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm

	''' <summary>
	''' Declared WithEvents so that the Handles clauses on the two loss-model handlers below can
	''' bind to their CheckedChanged events.
	''' </summary>
	Public WithEvents OPT_LossType_Detailed As System.Windows.Forms.RadioButton
	Public WithEvents OPT_LossType_Simple As System.Windows.Forms.RadioButton

#Region "Menu Functions"

	Private Sub LBL_Pipes_c_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Pipes_c.DoubleClick
		'Convert from PipeLabel to PipeTag.
		If String.IsNullOrEmpty(CMB_Pipes_c.Text) Then Exit Sub
		' The empty check above guarantees at least one character, so Substring(1) cannot throw; a
		' one-character text yields "", which parses to the 0 case below.
		Dim PipeTag As String = CMB_Pipes_c.Text.Substring(1)
		Dim PipeLable As Integer = CommonNumbers.CInteger(PipeTag, False)
		If PipeLable = 0 Then
			'User clicked on "Not Defined" item. No Jump.
			Exit Sub
		End If
		' Sets the jump target, then runs the Jump button's click handler directly, with the
		' button as sender.
		JumpToPipeIndex = PipeIndexFromTag(PipeLable)
		BTN_Jump_Click(BTN_Jump, New System.EventArgs)
	End Sub

#End Region

#Region "Tab General"

	''' <summary>
	''' Radio groups raise CheckedChanged for the option being cleared as well as the one being set;
	''' the Checked test makes the cleared option's call do nothing.
	''' </summary>
	Private Sub OPT_Type_AreaChange_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_AreaChange.CheckedChanged
		If OPT_Type_AreaChange.Checked = True And Not OPT_LossType_Simple.Checked Then
			'Remove/collapse angle flyout.
			FLY_Chevron.HidePopup(True)
			PNL_Chevron.Top = 246
			FLY_Chevron.ShowPopup()
			ChangeGraphics(False)
			' While the form is loading, the custom-value check is skipped.
			If Not LoadFlag Then
				ChkCustomVal(CMB_CustomList)
			End If
			' The arrangement is recomputed only when the junction's diagram is in AutoArrange
			' mode; a user arrangement is left as it is.
			If FormJctObj.JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
				DetermineAutoArrangement()
			End If
		End If
	End Sub

	Private Sub OPT_Type_Rounded_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Rounded.CheckedChanged
		If OPT_Type_Rounded.Checked = True And Not OPT_LossType_Simple.Checked Then
			'Remove/collapse angle flyout.
			FLY_Chevron.HidePopup(True)
			PNL_Chevron.Top = 173
			FLY_Chevron.ShowPopup()
			ChangeGraphics(False)
			If Not LoadFlag Then
				ChkCustomVal(CMB_CustomList)
			End If
			If FormJctObj.JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
				DetermineAutoArrangement()
			End If
		End If
	End Sub

	Private Sub OPT_Type_Sharp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Sharp.CheckedChanged
		If OPT_Type_Sharp.Checked = True And Not OPT_LossType_Simple.Checked Then
			'Remove/collapse angle flyout.
			FLY_Chevron.HidePopup(True)
			PNL_Chevron.Top = 101
			FLY_Chevron.ShowPopup()
			ChangeGraphics(False)
			If Not LoadFlag Then
				ChkCustomVal(CMB_CustomList)
			End If
			If FormJctObj.JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
				DetermineAutoArrangement()
			End If
		End If
	End Sub

	Private Sub OPT_Type_Wye_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Wye.CheckedChanged
		If OPT_Type_Wye.Checked = True And Not OPT_LossType_Simple.Checked Then
			'Remove/collapse angle flyout.
			FLY_Chevron.HidePopup(True)
			PNL_Chevron.Top = 314
			FLY_Chevron.ShowPopup()
			ChangeGraphics(False)
			If Not LoadFlag Then
				ChkCustomVal(CMB_CustomList)
			End If
			If FormJctObj.JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
				DetermineAutoArrangement()
			End If
		End If
	End Sub

	''' <summary>
	''' The cost list and Set button are enabled only for monetary cost data. All three cost
	''' handlers end in the same dispatch on whichever option is now checked, so it does not matter
	''' which option's event fires.
	''' </summary>
	Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
		If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
			LBL_CostDBDesc.Enabled = True
			LST_CostsInfo.Enabled = True
			BTN_SetJctCost.Enabled = True
		Else
			LBL_CostDBDesc.Enabled = False
			LST_CostsInfo.Enabled = False
			BTN_SetJctCost.Enabled = False
		End If
		If OPT_IncludeCost_DoNotInclude.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
		ElseIf OPT_IncludeCost_All.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
		End If
	End Sub

	Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
		If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
			LBL_CostDBDesc.Enabled = True
			LST_CostsInfo.Enabled = True
			BTN_SetJctCost.Enabled = True
		Else
			LBL_CostDBDesc.Enabled = False
			LST_CostsInfo.Enabled = False
			BTN_SetJctCost.Enabled = False
		End If
		If OPT_IncludeCost_DoNotInclude.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
		ElseIf OPT_IncludeCost_All.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
		End If
	End Sub

	''' <summary>
	''' Disables the cost controls even when this option is being cleared; the handler of the newly
	''' checked option sets them again from the cost data type.
	''' </summary>
	Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
		LBL_CostDBDesc.Enabled = False
		LST_CostsInfo.Enabled = False
		BTN_SetJctCost.Enabled = False
		If OPT_IncludeCost_DoNotInclude.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
		ElseIf OPT_IncludeCost_All.Checked = True Then
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
		End If
	End Sub

	''' <summary>
	''' IsLoadingUnits is True only while the units combo is refilled and is cleared again before
	''' the inputs are validated.
	''' </summary>
	Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
		If OPT_InitialPressure_Head.Checked Then
			IsLoadingUnits = True
			LoadInitialPressureUnits(ComponentData.pressureHeadUnits.pressureHeadUnitsHead, CMB_InitialPressureUnits, False)
			IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub

	Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
		If OPT_InitialPressure_Pressure.Checked Then
			IsLoadingUnits = True
			LoadInitialPressureUnits(ComponentData.pressureHeadUnits.pressureHeadUnitsPressure, CMB_InitialPressureUnits, False)
			IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub

	''' <summary>
	''' ChkCustomVal runs on both the check and the uncheck event when the form is not loading.
	''' </summary>
	Private Sub OPT_LossType_Detailed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_LossType_Detailed.CheckedChanged
		If Not LoadFlag Then
			ChkCustomVal(CMB_CustomList)
		End If
		If OPT_LossType_Detailed.Checked = True Then
			FLY_Type.ShowPopup()
			FLY_Arrangement.ShowPopup()
			PNL_AngleFlyoutSpace.Visible = True
			LBL_SimpleModel.Visible = False
			' With Simple now unchecked, each type handler's guard passes for the checked type
			' only, so just that type's chevron position and graphics are applied.
			OPT_Type_Rounded_CheckedChanged(Nothing, Nothing)
			OPT_Type_Sharp_CheckedChanged(Nothing, Nothing)
			OPT_Type_AreaChange_CheckedChanged(Nothing, Nothing)
			OPT_Type_Wye_CheckedChanged(Nothing, Nothing)
			' AutoArrange is enabled here only for non-isometric drawing; this branch does not
			' disable it.
			If FORMWorkspace.DiagramWS.AFTPipeDrawStyle <> AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
				OPT_AutoArrange.Enabled = True
			End If
			' With a user arrangement, the warning text depends on Global Edit, where no
			' arrangement can be set.
			If OPT_UserArrange.Checked = True Then
				LBL_ArrangeWarning.Visible = True
				If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then 'Can't set Arrangement for global edit.
					LBL_ArrangeWarning.Text = "Arrangement cannot be specified in Global Edit. Please revisit junctions individually to configure the diagram."
				Else 'Only show the warning if not Global Edit.
					LBL_ArrangeWarning.Text = "User arrangement is selected. Please ensure that the diagram below matches the system design. Click 'Auto' to have " & AFTAppName & " find the best arrangement (this may change the current layout)."
				End If
			Else
				' User chose AutoArrange.
				If Not LoadFlag Then DetermineAutoArrangement()
				' Redraws after any automatic rearrangement.
				ChangeGraphics(False)
			End If
			SetLossModelHighlight()
		End If
	End Sub

	''' <summary>
	''' ChkCustomVal runs on both the check and the uncheck event when the form is not loading.
	''' </summary>
	Private Sub OPT_LossType_Simple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_LossType_Simple.CheckedChanged
		If Not LoadFlag Then
			ChkCustomVal(CMB_CustomList)
		End If
		If OPT_LossType_Simple.Checked = True Then
			'Hide Type and Arrangement flyouts.
			FLY_Type.HidePopup()
			FLY_Arrangement.HidePopup()
			PNL_AngleFlyoutSpace.Visible = False
			LBL_SimpleModel.Visible = True
			' The type handlers skip all chevron work while Simple is checked, so the chevron
			' flyout is hidden here instead.
			FLY_Chevron.HidePopup()
			SetLossModelHighlight()
			LBL_ArrangeWarning.Visible = False
		End If
	End Sub

	''' <summary>
	''' Right-click only. CInt on the whole combo text throws for an empty or non-numeric entry; the
	''' exception is swallowed, so no popup appears.
	''' </summary>
	Private Sub LBL_Pipes_a_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_a.MouseDown
		If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
		Try
			globalToolTipShow(objtypesEnum.objtypePipe, CInt(CMB_Pipes_a.Text), LBL_Pipes_a, PopUpConstants.popupSelectData, False)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' The popup stays up while the right button is held and is hidden when it is released.
	''' </summary>
	Private Sub LBL_Pipes_a_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_a.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_Pipes_b_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_b.MouseDown
		If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
		Try
			globalToolTipShow(objtypesEnum.objtypePipe, CInt(CMB_Pipes_b.Text), LBL_Pipes_b, PopUpConstants.popupSelectData, False)
		Catch ex As Exception
		End Try
	End Sub

	Private Sub LBL_Pipes_b_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_b.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_Pipes_c_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_c.MouseDown
		If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
		Try
			globalToolTipShow(objtypesEnum.objtypePipe, CInt(CMB_Pipes_c.Text), LBL_Pipes_c, PopUpConstants.popupSelectData, False)
		Catch ex As Exception
		End Try
	End Sub

	Private Sub LBL_Pipes_c_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_Pipes_c.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

#End Region

#Region "Form Load/Unload"

	''' <summary>
	''' Enter closes the form through BTN_OK only when the general preference asks for it.
	''' </summary>
	Private Sub TeeWyeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If GeneralPref.EnterToCloseForm Then
			Me.AcceptButton = BTN_OK
		Else
			Me.AcceptButton = Nothing
		End If

		SetFonts(Me)

		' Set before the two build strings of the junction are captured.
		SuppressClearOutput = True

		'Store full build string upon entry.
		Me.FullBuildStringUponFormEntry = Me.FormJctObj.BuildData(False, False)
		'Store output dependent build string upon entry. THIS ASSUMES that outputs
		'were on when the junction dialog box opened.
		Me.OutputDependentBuildStringUponEntry = Me.FormJctObj.BuildData(False, True)
	End Sub

#End Region

#Region "Tab Sizing"

	''' <summary>
	''' The maximum K value can be entered only when the selected value is 5. In every other case
	''' its text is cleared, so no stale limit is left behind.
	''' </summary>
	Private Sub CMB_TansKCalc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_TansKCalc.SelectedIndexChanged
		If CMB_TansKCalc.RENVEVIAListSelectedValue() = 5 Then
			LBL_MaxKValue.Enabled = True
			TXT_MaxKValue.Enabled = True
		Else
			LBL_MaxKValue.Enabled = False
			TXT_MaxKValue.Enabled = False
			TXT_MaxKValue.Text = ""
		End If
	End Sub

#End Region

#Region "Tab DAs"

	''' <summary>
	''' ItemCheck fires before the item's state changes, so the new state is read from e.NewValue
	''' and not from the list.
	''' </summary>
	Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
		If e.Index < 0 Then Exit Sub
		Dim DASetID As Integer = CType(LST_DesignAlerts.Items.Item(e.Index), AFTListItem).Value
		Dim DAIndex As Integer
		Dim DAUsed As Boolean = (e.NewValue <> CheckState.Unchecked)
		DAIndex = DesignAlertMgr.GetDAIndexFromSetID(DASetID)
		' Only a positive index from GetDAIndexFromSetID is written to the current junction.
		If DAIndex > 0 Then
			JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, DAUsed)
		End If
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click
		' ListSelect is called with -1, 0 or 1 by the All, None and Invert buttons respectively.
		ListSelect(-1, LST_DesignAlerts, True)
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DANone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click
		ListSelect(0, LST_DesignAlerts, True)
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DAInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click
		ListSelect(1, LST_DesignAlerts, True)
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DAManager.Click
		Dim i As Integer
		Dim id As Integer
		Dim DAform As New DesignAlertMgr_Form()
		DAform.HideObjectList = True
		DAform.ShowDialog(Me)
		' Refilling the list after the dialog closes drops its checks. The current junction's
		' alerts are then checked again by set ID, and any ID not found (id < 0) is skipped.
		DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
		If Me.CurrentJctIndex > 0 Then
			For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
				id = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(i))
				If id >= 0 Then
					' SetItemChecked raises ItemCheck, so each re-check also passes through
					' LST_DesignAlerts_ItemCheck and writes the usage back to the junction.
					Me.LST_DesignAlerts.SetItemChecked(id, True)
				End If
			Next
		End If
		'Check all tabs for "built-in" design alert enabling.
		CheckDesignAlertsOnTab()
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed
		' explicitly here.
		DAform.Dispose()
	End Sub

#End Region

#Region "Loss Model"

	''' <summary>
	''' The chosen model's label gets the Info color and a border. Its radio button gets Info
	''' lightened twice with ControlPaint.LightLight, and the other pair goes back to Control.
	''' </summary>
	Private Sub SetLossModelHighlight()
		If OPT_LossType_Detailed.Checked Then
			LBL_Simple.BackColor = SystemColors.Control
			LBL_Simple.BorderStyle = BorderStyle.None

			LBL_Detailed.BackColor = SystemColors.Info
			LBL_Detailed.BorderStyle = BorderStyle.FixedSingle

			OPT_LossType_Detailed.BackColor = ControlPaint.LightLight(ControlPaint.LightLight(SystemColors.Info))
			OPT_LossType_Simple.BackColor = SystemColors.Control
		Else
			LBL_Simple.BackColor = SystemColors.Info
			LBL_Simple.BorderStyle = BorderStyle.FixedSingle

			LBL_Detailed.BackColor = SystemColors.Control
			LBL_Detailed.BorderStyle = BorderStyle.None

			OPT_LossType_Detailed.BackColor = SystemColors.Control
			OPT_LossType_Simple.BackColor = ControlPaint.LightLight(ControlPaint.LightLight(SystemColors.Info))
		End If
	End Sub

	''' <summary>
	''' The checked type gets the Info background and a bold label, and the other three are reset.
	''' If no type is checked, nothing changes. Each call builds new Font objects from the current
	''' fonts.
	''' </summary>
	Private Sub SetModelTypeHighlight()
		If OPT_Type_Sharp.Checked Then
			OPT_Type_Sharp.BackColor = SystemColors.Info
			OPT_Type_Rounded.BackColor = SystemColors.Control
			OPT_Type_AreaChange.BackColor = SystemColors.Control
			OPT_Type_Wye.BackColor = SystemColors.Control

			LBL_TypeSharp.Font = New System.Drawing.Font(LBL_TypeSharp.Font, System.Drawing.FontStyle.Bold)
			LBL_TypeRound.Font = New System.Drawing.Font(LBL_TypeRound.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeAreaChange.Font = New System.Drawing.Font(LBL_TypeAreaChange.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeWye.Font = New System.Drawing.Font(LBL_TypeWye.Font, System.Drawing.FontStyle.Regular)

		ElseIf OPT_Type_Rounded.Checked Then
			OPT_Type_Sharp.BackColor = SystemColors.Control
			OPT_Type_Rounded.BackColor = SystemColors.Info
			OPT_Type_AreaChange.BackColor = SystemColors.Control
			OPT_Type_Wye.BackColor = SystemColors.Control

			LBL_TypeSharp.Font = New System.Drawing.Font(LBL_TypeSharp.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeRound.Font = New System.Drawing.Font(LBL_TypeRound.Font, System.Drawing.FontStyle.Bold)
			LBL_TypeAreaChange.Font = New System.Drawing.Font(LBL_TypeAreaChange.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeWye.Font = New System.Drawing.Font(LBL_TypeWye.Font, System.Drawing.FontStyle.Regular)

		ElseIf OPT_Type_AreaChange.Checked Then
			OPT_Type_Sharp.BackColor = SystemColors.Control
			OPT_Type_Rounded.BackColor = SystemColors.Control
			OPT_Type_AreaChange.BackColor = SystemColors.Info
			OPT_Type_Wye.BackColor = SystemColors.Control

			LBL_TypeSharp.Font = New System.Drawing.Font(LBL_TypeSharp.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeRound.Font = New System.Drawing.Font(LBL_TypeRound.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeAreaChange.Font = New System.Drawing.Font(LBL_TypeAreaChange.Font, System.Drawing.FontStyle.Bold)
			LBL_TypeWye.Font = New System.Drawing.Font(LBL_TypeWye.Font, System.Drawing.FontStyle.Regular)

		ElseIf OPT_Type_Wye.Checked Then
			OPT_Type_Sharp.BackColor = SystemColors.Control
			OPT_Type_Rounded.BackColor = SystemColors.Control
			OPT_Type_AreaChange.BackColor = SystemColors.Control
			OPT_Type_Wye.BackColor = SystemColors.Info

			LBL_TypeSharp.Font = New System.Drawing.Font(LBL_TypeSharp.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeRound.Font = New System.Drawing.Font(LBL_TypeRound.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeAreaChange.Font = New System.Drawing.Font(LBL_TypeAreaChange.Font, System.Drawing.FontStyle.Regular)
			LBL_TypeWye.Font = New System.Drawing.Font(LBL_TypeWye.Font, System.Drawing.FontStyle.Bold)
		End If
	End Sub

	''' <summary>
	''' Setting Checked to a value it already holds raises no CheckedChanged, so the handler is
	''' called directly to reapply the layout. When the option was not yet checked, the handler runs
	''' twice.
	''' </summary>
	Private Sub LBL_TypeSharp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_TypeSharp.Click
		Me.OPT_Type_Sharp.Checked = True
		OPT_Type_Sharp_CheckedChanged(Nothing, Nothing)
	End Sub

	Private Sub LBL_TypeRound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_TypeRound.Click
		Me.OPT_Type_Rounded.Checked = True
		OPT_Type_Rounded_CheckedChanged(Nothing, Nothing)
	End Sub

	Private Sub LBL_TypeAreaChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_TypeAreaChange.Click
		Me.OPT_Type_AreaChange.Checked = True
		OPT_Type_AreaChange_CheckedChanged(Nothing, Nothing)
	End Sub

	Private Sub LBL_TypeWye_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_TypeWye.Click
		Me.OPT_Type_Wye.Checked = True
		OPT_Type_Wye_CheckedChanged(Nothing, Nothing)
	End Sub

#End Region

#Region "Arrangement Tab"

	''' <summary>
	''' A manual flip outside automatic arranging turns AutoArrange off by selecting the user
	''' arrangement.
	''' </summary>
	Private Sub BTN_Flip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Flip.Click
		Flip = Not Flip
		ChangeGraphics(False)
		If Not AutoArranging Then
			If OPT_AutoArrange.Checked Then
				OPT_UserArrange.Checked = True
			End If
		End If
	End Sub

#End Region

End Class
