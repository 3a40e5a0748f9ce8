' Handles the assigned-flow junction form's events. Choosing a time-based, single-event or
' dual-sequential transient reshapes the event and transient-data tabs, and PreviousType records
' the last mode so the heavier setup runs only on a real change. The event and transient-data tab
' strips stay paired. Right-clicks open grid menus or pipe pop-ups. Design alert checks go
' straight to the current junction object. Event operator combos drop their undefined entry once
' another operator is chosen. Option Compare Text makes the operator-name comparison below
' case-insensitive.
Option Compare Text
#Region "Imports"
Imports System
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
#End Region 'Imports

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

Partial Friend Class AssignedFlow_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform

#Region "Global Variables"

#End Region 'Global Variables

#Region "Controls"

#End Region 'Controls

	''' <summary>
	''' CheckedChanged fires both when this option is set and when it is cleared, and Checked is
	''' never tested, so this setup also runs on clearing. Comparing with PreviousType keeps
	''' repeated calls from reloading the event combos.
	''' </summary>
	Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged
		If PreviousType <> Transient_Type.DualSequential Then
			'prepare form for dual sequential transients
			If PreviousType = Transient_Type.TimeBased Then
				' Coming from time-based mode, the first event frame is emptied and its combo
				' refilled before the frame, combo and label are shown again.
				HideAllControlsinFrame(Me, Me.FRM_EventTab_FirstEvent)
				Call LoadEventsinCombo(Me.CMB_EventParameter_FirstEvent)
				Me.FRM_EventTab_FirstEvent.Visible = True
				Me.CMB_EventParameter_FirstEvent.Visible = True
				Me.LBL_EventParameter_FirstEvent.Visible = True
			End If
			' This test relies on the numeric order of Transient_Type: any previous type valued at
			' or below SingleBased gets a fresh second event frame, since single mode never set
			' one up.
			If PreviousType <= Transient_Type.SingleBased Then
				HideAllControlsinFrame(Me, Me.FRM_EventTab_SecondEvent)
				Call LoadEventsinCombo(Me.CMB_EventParameter_SecondEvent)
				Me.FRM_EventTab_SecondEvent.Visible = True
				Me.CMB_EventParameter_SecondEvent.Visible = True
				Me.LBL_EventParameter_SecondEvent.Visible = True
			End If

			' Both tab pairs are shown with ordinal captions, and the first event and first
			' transient tabs are selected so the two strips start in step.
			Me.TAB_Event_FirstEvent.TabVisible = True
			Me.TAB_Event.SelectedTab = Me.TAB_Event_FirstEvent
			TAB_Event_SecondEvent.TabVisible = True
			TAB_TransientData_SecondTransient.TabVisible = True
			TAB_TransientData_FirstTransient.Text = "First Transient"
			TAB_TransientData_SecondTransient.Text = "Second Transient"
			TAB_Event_FirstEvent.Text = "First Event"
			TAB_Event_SecondEvent.Text = "Second Event"
			TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

			' Time-based mode hides the whole event tab control, so it must be shown again here.
			Me.TAB_Event.Visible = True
		End If
		' PreviousType is set even when no layout change was needed, so the next handler compares
		' against this mode.
		PreviousType = Transient_Type.DualSequential
		' Highlighting is refreshed only when it is already on, after the controls have been shown
		' or hidden.
		If HighlightOn Then
			Call ToggleHighlightTwice()
		End If
	End Sub

	Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Single.CheckedChanged
		If PreviousType <> Transient_Type.SingleBased Then
			'prepare form for single transients	and events
			If PreviousType = Transient_Type.TimeBased Then
				Call HideAllControlsinFrame(Me, Me.FRM_EventTab_FirstEvent)
				Call LoadEventsinCombo(Me.CMB_EventParameter_FirstEvent)
				Me.FRM_EventTab_FirstEvent.Visible = True
				Me.CMB_EventParameter_FirstEvent.Visible = True
				Me.LBL_EventParameter_FirstEvent.Visible = True
			End If
			Me.TAB_Event_FirstEvent.TabVisible = True
			Me.TAB_Event.SelectedTab = Me.TAB_Event_FirstEvent
			' Single mode uses one event and one transient, so the second tabs are hidden and the
			' first ones lose their ordinal captions.
			TAB_Event_SecondEvent.TabVisible = False
			TAB_TransientData_SecondTransient.TabVisible = False
			TAB_TransientData_FirstTransient.Text = "Transient"
			TAB_Event_FirstEvent.Text = "Event"
			Me.TAB_Event.Visible = True
		End If
		PreviousType = Transient_Type.SingleBased
		If HighlightOn Then
			Call ToggleHighlightTwice()
		End If
	End Sub

	''' <summary>
	''' Unlike the other two mode handlers, this one always runs its layout steps, whatever the
	''' previous mode.
	''' </summary>
	Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Time.CheckedChanged
		'prepare form for time transients and hide events
		Me.TAB_Event.Visible = False
		TAB_TransientData_SecondTransient.TabVisible = False
		TAB_TransientData_FirstTransient.Text = "Transient"
		' On clearing, every column from 1 to Cols-1 of grid row 1 gets a white background again.
		' On setting, LoadTransientFirstRow fills that row instead.
		If OPT_StartTransient_Time.Checked = False Then
			GRD_TransientData_FirstTransient.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, GRD_TransientData_FirstTransient.Cols - 1) = System.Drawing.Color.White
		Else
			Call LoadTransientFirstRow(Me.GRD_TransientData_FirstTransient)
		End If
		PreviousType = Transient_Type.TimeBased
		If HighlightOn Then
			Call ToggleHighlightTwice()
		End If
	End Sub
	''' <summary>
	''' The label text becomes an Integer pipe number. Text that is not numeric, such as an empty
	''' label, throws, and the empty Catch means no pop-up appears.
	''' </summary>
	Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Try
				Dim PipeID As Integer = LBL_ConnectedPipe_Downstream.Text
				Call globalToolTipShow(objtypesEnum.objtypePipe, PipeID, CType(LBL_ConnectedPipe_Downstream, System.Windows.Forms.Control), PopUpConstants.popupSelectData, False)

			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' Paired with the MouseDown handler, so the pipe pop-up stays up only while the right button
	''' is held.
	''' </summary>
	Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
		If e.Button = Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub
	Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Try
				Dim PipeID As Integer = LBL_ConnectedPipe_Upstream.Text
				Call globalToolTipShow(objtypesEnum.objtypePipe, PipeID, CType(LBL_ConnectedPipe_Upstream, System.Windows.Forms.Control), PopUpConstants.popupSelectData, False)

			Catch ex As Exception
			End Try
		End If
	End Sub
	Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
		If e.Button = Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Try
				' PipeID is not passed on, but its conversion still throws first on non-numeric
				' text. The call converts the text again with CInt.
				Dim PipeID As Integer = LBL_ConnectedPipe_Downstream.Text
				Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), CType(LBL_ConnectedPipe_Downstream, System.Windows.Forms.Control), PopUpConstants.popupSelectData, False)

			Catch ex As Exception
			End Try
		End If
	End Sub
	Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
		If e.Button = Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub
	Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Try
				Dim pipeid As Integer = LBL_ConnectedPipe_Upstream.Text
				Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), CType(LBL_ConnectedPipe_Upstream, System.Windows.Forms.Control), PopUpConstants.popupSelectData, False)

			Catch ex As Exception
			End Try
		End If
	End Sub
	Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
		If e.Button = Windows.Forms.MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	''' <summary>
	''' With the EnterToCloseForm preference on, Enter presses BTN_OK. Otherwise Enter has no
	''' form-level action.
	''' </summary>
	Private Sub FlowJctForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		If GeneralPref.EnterToCloseForm Then
			Me.AcceptButton = Me.BTN_OK
		Else
			Me.AcceptButton = Nothing
		End If
		SetFonts(Me)
		SuppressClearOutput = True
		' Two build strings are captured before any edit on the form: one with the
		' output-dependent flag False and one with it True, so both snapshots reflect the junction
		' as it was on entry.
		FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
		OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
	End Sub

#Region "Transient Event"

	''' <summary>
	''' A right-click shows mEditGrid at the click point. Setting Cancel stops the grid's own
	''' mouse-down handling, so the click does not move the selection or start editing.
	''' </summary>
	Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown
		If e.Button = MouseButtons.Right Then
			mEditGrid.Show(CType(sender, Control), e.X, e.Y)
			e.Cancel = True
		End If
	End Sub


	Private Sub GRD_TransientData_FirstTransient_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor
		' While a cell editor is active it receives the mouse, so it gets the same menu;
		' right-clicking inside the editor then matches right-clicking the grid.
		GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
	End Sub
	Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown
		If e.Button = MouseButtons.Right Then
			mEditGrid.Show(CType(sender, Control), e.X, e.Y)
			e.Cancel = True
		End If
	End Sub


	Private Sub GRD_TransientData_SecondTransient_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
		GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
	End Sub

	''' <summary>
	''' Selecting an event tab selects the matching transient-data tab. Any other state falls back
	''' to the first transient.
	''' </summary>
	Private Sub TAB_Event_Click(sender As Object, e As EventArgs) Handles TAB_Event.Click
		If TAB_Event_FirstEvent.IsSelected Then
			TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
		ElseIf TAB_Event_SecondEvent.IsSelected = True Then
			TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
		Else
			TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
		End If
	End Sub

	Private Sub TAB_TransientData_Click(sender As Object, e As EventArgs) Handles TAB_TransientData.Click
		If TAB_TransientData_FirstTransient.IsSelected Then
			TAB_Event.SelectedTab = TAB_Event_FirstEvent
		ElseIf TAB_TransientData_SecondTransient.IsSelected = True Then
			TAB_Event.SelectedTab = TAB_Event_SecondEvent
		Else
			TAB_Event.SelectedTab = TAB_Event_FirstEvent
		End If
	End Sub

#End Region 'Transient Event

#Region "Design Alert Events"

	''' <summary>
	''' ItemCheck is raised before the item's state changes, so the new state is read from
	''' e.NewValue. Its conversion to Boolean makes Unchecked False and Checked or Indeterminate
	''' True.
	''' </summary>
	Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
		Dim ItemNew As Boolean
		Dim DAsetID, DAIndex As Integer
		' A negative index has no list item, so nothing is read or updated.
		If e.Index < 0 Then Exit Sub 'not sure what this would mean
		DAsetID = DirectCast(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
		ItemNew = e.NewValue
		' The list item's value is a set ID, which is mapped to the alert index used by the
		' junction. Only indices above zero reach UpdateDesignAlertUsage.
		DAIndex = DesignAlertMgr.GetDAIndexFromSetID(DAsetID)
		If DAIndex > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, ItemNew)

		CheckDesignAlertsOnTab()

	End Sub

	Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
		' ListSelect takes -1 for the All button, 0 for None and 1 for Invert. Each button then
		' re-runs the tab check, as the checklist handlers do.
		ListSelect(-1, LST_DesignAlerts, True)
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
		ListSelect(0, LST_DesignAlerts, True)
		CheckDesignAlertsOnTab()
	End Sub

	Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
		ListSelect(1, LST_DesignAlerts, True)
		CheckDesignAlertsOnTab()
	End Sub

	''' <summary>
	''' The manager dialog can change the alert sets, so the list is refilled after the modal dialog
	''' closes. The junction's own alerts are then checked again, read by position 1 to
	''' NumDesignAlerts, and any alert not found in the list (index below 0) is skipped.
	''' </summary>
	Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
		Dim i, DAIndex, DANums As Integer
		Dim frmDAMgr As DesignAlertMgr_Form
		frmDAMgr = New DesignAlertMgr_Form
		frmDAMgr.HideObjectList = True
		frmDAMgr.ShowDialog(Me)
		DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
		' A CurrentJctIndex of zero or less has no junction object to read, so the refilled list
		' keeps only what the fill set.
		If CurrentJctIndex > 0 Then
			DANums = JctObj(CurrentJctIndex).NumDesignAlerts
			For i = 1 To DANums
				DAIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(i))
				If DAIndex >= 0 Then LST_DesignAlerts.SetItemChecked(DAIndex, True)
			Next
		End If
		CheckDesignAlertsOnTab()
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
		' after the list work is done.
		frmDAMgr.Dispose()
	End Sub
#End Region 'Design Alert Events

	Private Sub OPT_HeatType_Temperature_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_HeatType_Temperature.CheckedChanged
		If OPT_HeatType_Temperature.Checked = False Then
			Exit Sub
		End If
	End Sub

	Private Sub OPT_HeatType_Enthalpy_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_HeatType_Enthalpy.CheckedChanged
		If OPT_HeatType_Enthalpy.Checked = False Then
			Exit Sub
		End If
	End Sub

	''' <summary>
	''' Only the sign of Delta is used, so one notch or a fast multi-notch spin each move 5 rows.
	''' Upward scrolling needs TopRow at least 1, and downward scrolling needs BottomRow below Rows.
	''' </summary>
	Private Sub GRD_TransientData_FirstTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel
		With GRD_TransientData_FirstTransient
			If (e.Delta > 0 And .TopRow >= 1) Then
				'scroll with the mouse wheel and upper limit
				.TopRow -= 5
			ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
				'scroll with the mouse wheel and lower limit
				.TopRow += 5
			End If
		End With
	End Sub

	''' <summary>
	''' Same scrolling rule as the first transient grid: 5 rows per wheel event, limited by TopRow
	''' and BottomRow.
	''' </summary>
	Private Sub GRD_TransientData_SecondTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel
		With GRD_TransientData_SecondTransient
			If (e.Delta > 0 And .TopRow >= 1) Then
				'scroll with the mouse wheel and upper limit
				.TopRow -= 5

			ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then
				'scroll with the mouse wheel and lower limit
				.TopRow += 5

			End If
		End With
	End Sub

	''' <summary>
	''' Leaving the temperature unit list rebuilds the transient grid headers, but only when the
	''' flow unit combo has a selection.
	''' </summary>
	Private Sub CMB_TemperatureUnits_Leave(sender As Object, e As EventArgs) Handles CMB_TemperatureUnits.Leave
		'be resilient to being no selected index
		If CMB_FlowUnits.SelectedIndex >= 0 Then
			Call LoadTransientGridHeaders()
		End If
	End Sub

#Region "Event Undefined Operations"

	Private Sub EventOperatorUndefinedCheck()
		If OPT_ApplyTransient_None.Checked Then
			If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
			End If
			If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
			End If
		End If
	End Sub
	''' <summary>
	''' LoadFlag stops any pruning while the form is being filled. Selecting index 2 keeps the entry
	''' there, so this pruning happens only after another operator is chosen.
	''' </summary>
	Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged

		If LoadFlag = True Then Exit Sub

		'remove undefined op
		If CMB_EventOperator_FirstEvent.SelectedIndex = 2 Then
		Else
			' The entry at position 2 is removed only if it still is the undefined operator,
			' matching both the GetOperatorText(2) name and the value 2. Once removed, later
			' selections skip this.
			If CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = 2 Then
				Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
				CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
				' Removing position 2 shifts later items up one. For example, selection 4 becomes
				' 3, while 0 and 1 stay put. Setting SelectedIndex can raise this handler again,
				' but position 2 then holds a real operator.
				If selIndex > 2 Then
					CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
				Else
					CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
				End If
			End If
		End If
		EventOperatorUndefinedCheck()
	End Sub

	Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
		'remove undefined op
		If LoadFlag = True Then Exit Sub
		' Same rule as the first event's operator combo, with the LoadFlag check done first.
		If CMB_EventOperator_SecondEvent.SelectedIndex = 2 Then
		Else
			If CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = 2 Then
				Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
				CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList(2))
				If selIndex > 2 Then
					CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1
				Else
					CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
				End If
			End If
		End If
		EventOperatorUndefinedCheck()
	End Sub
#End Region 'Event Undefined Operations

	Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
		HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
	End Sub

End Class
