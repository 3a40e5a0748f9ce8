' Event handlers and input checks for a screen junction form. When the r/d box loses focus, its
' text is parsed and positive values recalculate the loss; edits to the base area feed the same
' UpdateLossValue path. IsFlowAreaOK converts the screen flow area and the chosen base area to
' square feet, checks them against the connected pipe areas, and shows the area ratio.
' ValidateControlInputs runs after every listed text, check or combo change and attaches its rule
' results to the TTP_InputInvalid tooltip. Right-clicking a pipe label shows a popup for that
' pipe, and releasing the button hides it.
Option Compare Text

#Region " Imports "

Imports System.Text.Json
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraEditors.Controls

#End Region  'Imports

Partial Friend Class Screen_Form
	Inherits System.Windows.Forms.Form

	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iSpecWinOptimization

#Region " Form Control Events "

	Private Sub TXT_R_D_Leave(sender As Object, e As EventArgs) Handles TXT_R_D.Leave

		Try
			Dim strMsg As String

			' An empty r/d is accepted without a message. The loss box is cleared only when the
			' standard screen type is selected, because the loss was derived from r/d.
			If String.IsNullOrEmpty(TXT_R_D.Text) Then
				If OPT_ScreenType_Standard.Checked Then TXT_Loss.Text = ""
				Exit Sub
			End If

			Dim rd As Single
			' TryParse uses the current culture, so the decimal separator follows the user's
			' regional settings.
			If Not Single.TryParse(TXT_R_D.Text, rd) Then
				strMsg = "Only real numbers are allowed for r/d values. Please enter a new r/d."
				TXT_R_D_Leave_Error(strMsg)
				Exit Sub
			End If
			' Writes the parsed value back in Single's own formatting, so "0.50" becomes "0.5"
			' before any later check or calculation reads it.
			TXT_R_D.Text = rd.ToString
			If rd <= 0 Then
				strMsg = "Negative or zero r/d is not physically meaningful. Please enter a r/d that has a positive value."
				TXT_R_D_Leave_Error(strMsg)
				Exit Sub
			End If

			UpdateLossValue()

		Catch ex As Exception
			ShowMessage(ex, Me)
		End Try

	End Sub

	Private Sub TXT_R_D_Leave_Error(msg As String)
		ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

		With TXT_R_D

			' Gives the user a corrected starting value instead of a blank box. A negative entry
			' such as "-2" becomes "2"; any other rejected text is cleared.
			If CommonNumbers.[CSingle](.Text) < 0 Then
				.Text = ToSTR((-CommonNumbers.[CSingle](.Text)))
			Else
				.Text = ""
			End If

			' Focus is attempted only on an enabled, visible box. The selection is still set so
			' that the box's text is highlighted for retyping.
			If .Enabled And .Visible Then
				.Focus()
			End If
			.SelectionStart = 0
			.SelectionLength = .Text.Length
		End With

		' Rejected r/d input clears CloseFormFlag, so the flag no longer reads True after a failed
		' entry.
		CloseFormFlag = False
	End Sub
	Private Sub GRA_Curve_DoubleClick(sender As Object, e As EventArgs) Handles GRA_Curve.DoubleClick
		' A double-click on the chart works like the Update Graph button, but only while that
		' button is enabled.
		If Me.BTN_UpdateGraph.Enabled Then
			BTN_UpdateGraph_Click(BTN_UpdateGraph, New EventArgs)
		End If
	End Sub

	Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
		If e.Button <> MouseButtons.Right Then Return

		Try
			' CType to Integer throws if the label text is not numeric. The empty Catch then
			' swallows the error and no popup appears.
			globalToolTipShow(objtypesEnum.objtypePipe, CType(LBL_ConnectedPipe_Downstream.Text, Integer), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

		Catch ex As Exception

		End Try
	End Sub
	Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
		If e.Button = MouseButtons.Right Then
			' Each right-click popup stays up only while the button is held; the matching MouseUp
			' hides the shared global tooltip.
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
		If e.Button <> MouseButtons.Right Then Return

		Try
			globalToolTipShow(objtypesEnum.objtypePipe, CType(LBL_ConnectedPipe_Upstream.Text, Integer), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

		Catch ex As Exception

		End Try
	End Sub
	Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
		If e.Button = MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
		If e.Button <> MouseButtons.Right Then Return

		Try
			' Unlike the handlers on the pipe caption labels, this one passes the label text
			' straight through. It uses the same empty Catch around the popup call.
			globalToolTipShow(objtypesEnum.objtypePipe, LBL_ConnectedPipe_Downstream.Text, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

		Catch ex As Exception

		End Try
	End Sub
	Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
		If e.Button = MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub

	Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
		If e.Button <> MouseButtons.Right Then Return

		Try
			globalToolTipShow(objtypesEnum.objtypePipe, LBL_ConnectedPipe_Upstream.Text, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

		Catch ex As Exception

		End Try
	End Sub
	Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
		If e.Button = MouseButtons.Right Then
			globalToolTip.Hide()
		End If
	End Sub


#End Region  'Form Control Events

#Region " Common Control Events "

	Private Sub ScreenForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		' When AcceptButton is set, pressing Enter anywhere on the form clicks OK.
		If GeneralPref.EnterToCloseForm Then
			Me.AcceptButton = Me.BTN_OK
		Else
			Me.AcceptButton = Nothing
		End If

		' Handle scaling objects when using large (125% DPI) fonts
		SetFonts(Me)

		' This flag suppresses clearing of output, so moving between junctions does not pay the
		' per-junction cost of clearing results.
		SuppressClearOutput = True ' It takes about a half second per junction to clear output.  When moving between junctions, the user is just changing screens, no sense in clearing the output.

		' These are snapshots of the junction's data taken before any edits. The second call
		' passes (False, True), so it builds a different string from the same object.
		FullBuildStringUponFormEntry = FormJctObj.BuildData()
		OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

	End Sub

#End Region  'Common Control Events

#Region " Constants Tab "

	Private Sub GRD_LossMultiplier_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown

		If e.Button = MouseButtons.Right Then
			' Shows the edit menu at the click point. Setting Cancel stops the grid's own
			' mouse-down handling, such as moving the selection.
			mEditGrid.Show(sender, e.X, e.Y)
			e.Cancel = True
		Else
		End If

	End Sub
	Private Sub GRD_LossMultiplier_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
		' The cell editor gets the same menu, so a right-click while editing shows the grid menu
		' rather than the editor's default one.
		GRD_LossMultiplier.Editor.ContextMenuStrip = Me.mEditGrid
	End Sub

#End Region  'Constants

#Region " Design Alerts Tab "

	Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
		' A negative index means no item is involved, so there is nothing to look up.
		If e.Index < 0 Then Exit Sub

		Dim DesignAlertSetID As Integer = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
		' CBool of the new CheckState is True for both Checked and Indeterminate, and False only
		' for Unchecked.
		Dim UseDesignAlert As Boolean = CBool(e.NewValue)
		Dim DesignAlertSelIndex As Integer = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(DesignAlertSetID)

		' Usage is recorded on the current junction only when the manager returns an index above
		' zero; other results leave the junction unchanged.
		If DesignAlertSelIndex > 0 Then GlobalDeclarations.JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DesignAlertSelIndex, UseDesignAlert)

		' ItemCheck is raised before the list updates its checked state. Anything that reads
		' LST_DesignAlerts here still sees this item's previous state.
		CheckDesignAlertsOnTab()

	End Sub
	Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
		' Each of the three buttons passes its own mode value to ListSelect for the design alert
		' list, then refreshes the tab.
		ListSelect(-1, LST_DesignAlerts)
		CheckDesignAlertsOnTab()
	End Sub
	Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
		ListSelect(0, LST_DesignAlerts)
		CheckDesignAlertsOnTab()
	End Sub
	Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
		ListSelect(1, LST_DesignAlerts)
		CheckDesignAlertsOnTab()
	End Sub
	Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
		Dim index As Integer
		Dim DesignAlertIndex As Integer
		Dim Form As New DesignAlertMgr_Form
		Form.HideObjectList = True
		' The manager dialog is modal, so the list is refilled only after the user closes it. Any
		' alerts added or removed in the dialog are picked up here.
		Form.ShowDialog(Me)

		ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1)

		'check the design alerts on the tab
		If CurrentJctIndex > 0 Then
			' Refilling the list drops its check marks. This loop re-checks each alert the
			' junction uses, walking the junction's alerts from 1 to NumDesignAlerts and skipping
			' any not found in the list (index -1).
			For DesignAlertIndex = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
				index = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(DesignAlertIndex))
				If index >= 0 Then LST_DesignAlerts.SetItemChecked(index, True)
			Next
		End If

		CheckDesignAlertsOnTab()
		' ShowDialog does not dispose the form, so it is disposed explicitly once the list has
		' been rebuilt.
		Form.Dispose()
	End Sub
	Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
		CheckDesignAlertsOnTab()
	End Sub

#End Region  'Design Alerts

#Region " Screens Tab "

	Private Sub CMB_UserBaseAreaUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_UserBaseAreaUnits.SelectedIndexChanged

		UpdateLossValue()

	End Sub
	Private Sub TXT_BaseArea_Leave(sender As Object, e As EventArgs) Handles TXT_BaseArea.Leave

		UpdateLossValue()

	End Sub

	Private Function IsFlowAreaOK() As Boolean

		' Only the standard screen type is checked; for any other type the flow area is always
		' accepted.
		If Not OPT_ScreenType_Standard.Checked Then Return True

		' The flow area is converted to square feet so it can be compared with the pipe areas,
		' which the comparisons below treat as square feet.
		Dim ScreenFlowArea As Single = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CommonNumbers.[CSingle](TXT_FlowArea.Text)

		Dim BaseArea As Single
		Dim BaseAreaType = CType(CMB_BaseAreaType.RENVEVIAListSelectedValue, BaseAreaTypeEnum)
		Select Case BaseAreaType
			Case BaseAreaTypeEnum.baseareaUpstream
				BaseArea = UpstreamPipeArea
			Case BaseAreaTypeEnum.baseareaDownstream
				BaseArea = DownstreamPipeArea
			Case BaseAreaTypeEnum.baseareaUserArea
				'3/16/06 if units don't exist, ignore base area
				If UnitsExist(CMB_UserBaseAreaUnits.Text) Then
					BaseArea = CommonNumbers.[CSingle](TXT_UserBaseArea.Text) * Convert_To_Feet_Squared(CMB_UserBaseAreaUnits.Text)
				End If
			Case BaseAreaTypeEnum.baseareaUserDiameter
				'3/16/06 if units don't exist, ignore base area
				If UnitsExist(CMB_UserBaseAreaUnits.Text) Then
					' 0.785398175 is pi/4, so this is the area of a circle from a diameter in
					' feet. For example, a diameter of 0.5 ft gives 0.785398175 × 0.25 ≈ 0.19635
					' ft².
					BaseArea = 0.785398175 * (CommonNumbers.[CSingle](TXT_UserBaseArea.Text) * Convert_To_Feet(CMB_UserBaseAreaUnits.Text)) ^ 2
				End If
		End Select

		Dim strMsg = ""
		' Any zero or negative area, including a pipe area that is not yet known, makes the
		' function return False quietly. No message is shown and no boxes are cleared.
		If ScreenFlowArea <= 0 Or BaseArea <= 0 Or UpstreamPipeArea <= 0 Or DownstreamPipeArea <= 0 Then
			'38907 don't complain if upstream or downstream pipe info are not determined yet.
			Return False
		Else
			' The upstream pipe is checked first, so a screen larger than both pipes reports only
			' the upstream message.
			If ScreenFlowArea > UpstreamPipeArea Then
				strMsg = "Screen area cannot be larger than the upstream pipe area."
			ElseIf ScreenFlowArea > DownstreamPipeArea Then
				strMsg = "Screen area cannot be larger than the downstream pipe area."
			End If
		End If

		If Not String.IsNullOrEmpty(strMsg) Or BaseArea <= 0 Then
			LBL_AreaRatioUpstream.Text = "0.00000"
			' The cursor is reset before the modal message so the user does not see a wait cursor
			' over the dialog.
			Cursor.Current = Cursors.Default

			ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

			' Both the loss and the flow area are cleared, so the user must enter a new flow area
			' before a loss can be shown again.
			TXT_Loss.Text = ""
			TXT_FlowArea.Text = ""

			Return False	'abort
		Else
			' The ratio is the screen flow area over the base area, shown to five decimals. For
			' example, 0.1 ft² over 0.2 ft² displays "0.50000".
			LBL_AreaRatioUpstream.Text = Format(ScreenFlowArea / BaseArea, "0.00000")
		End If

		Return True	'allow changes
	End Function

#End Region  'Screens

#Region " Grid Events "

	Private Sub GRD_Constants_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Constants.MouseWheel
		With GRD_Constants
			Const RowsToScroll = 5
			' A positive Delta is wheel-up. Each notch moves the view by a fixed block of rows
			' instead of the grid's default step, and the TopRow and BottomRow checks stop it at
			' either end.
			If e.Delta > 0 And .TopRow >= 1 Then
				.TopRow -= RowsToScroll
			ElseIf e.Delta < 0 And .BottomRow < .Rows Then
				.TopRow += RowsToScroll
			End If
		End With
	End Sub
	Private Sub GRD_LossMultiplier_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
		With GRD_LossMultiplier
			Const RowsToScroll = 3
			If e.Delta > 0 And .TopRow >= 1 Then
				.TopRow -= RowsToScroll
			ElseIf e.Delta < 0 And .BottomRow < .Rows Then
				.TopRow += RowsToScroll
			End If
		End With
	End Sub
	Private Sub GRD_Constants_ComboCloseUp(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp

		' Stores the combo index chosen when the grid's drop-down closes, so later handlers can
		' read the user's choice.
		NewGridComboIndex = GRD_Constants.ComboIndex

	End Sub

#End Region  'Grid Events

#Region " Help Labels "

	Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
		HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
	End Sub

#End Region  'Help Labels


#Region "Input Validation"
	''' <summary>
	''' The Handles list includes EnabledChanged and CheckedChanged events because several rules
	''' depend on whether a box is enabled or on a check box or option state. Messages are refreshed
	''' when those change, not only when text changes.
	''' </summary>
	Private Sub ValidateControlInputs() Handles TXT_R_D.TextChanged,
		TXT_DesignFactorJct.TextChanged,
		TXT_FlowArea.TextChanged,
		TXT_FlowArea.EnabledChanged,
		TXT_Loss.TextChanged,
		TXT_RestrictedArea.TextChanged,
		TXT_Elevation.TextChanged,
		TXT_ElevationOut.TextChanged,
		TXT_InitialPressure.TextChanged,
		TXT_InitialTemperature.TextChanged,
		TXT_UserBaseArea.TextChanged,
		TXT_UserBaseArea.EnabledChanged,
		OPT_ScreenType_User.CheckedChanged,
		OPT_Loss_KConstant.CheckedChanged,
		CMB_InitialPressureUnits.SelectedIndexChanged,
		CMB_InitialTemperatureUnits.SelectedIndexChanged,
		TXT_JctNumber.TextChanged,
		CHK_ElevationSame.CheckedChanged

		' Validation is skipped while units are being loaded, when values are being filled in by
		' code.
		If IsLoadingUnits Then Exit Sub

		ValidateJctNum(Me, TTP_InputInvalid)

		' Each ValidateInput call gets its rule functions in order; a function returning Nothing
		' adds no rule for that case.
		ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
			Function() ValidateNumericInput(TXT_RestrictedArea),
			Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
		}, TTP_InputInvalid)

		ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
			Function() If(OPT_ScreenType_User.Checked, ValidateRequiredInput(TXT_Loss), Nothing),
			Function() ValidateNumericInput(TXT_Loss),
			Function() ValidateParameterMagnitude(TXT_Loss, If(OPT_Loss_KConstant.Checked, "Loss Factor", "Discharge Coefficient"), 0, CType(If(OPT_Loss_KConstant.Checked, magnitudeValueTypeEnum.magnitudeGreaterThan, magnitudeValueTypeEnum.magnitudeGreaterThan), magnitudeValueTypeEnum), 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
		}, TTP_InputInvalid)

		ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
			Function() ValidateNumericInput(TXT_InitialPressure),
			Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
		}, TTP_InputInvalid)

		ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
			Function() ValidateNumericInput(TXT_InitialTemperature),
			Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
		}, TTP_InputInvalid)

		ValidateInput(TXT_FlowArea, New List(Of Func(Of String)) From {
			Function() If(TXT_FlowArea.Enabled, ValidateRequiredInput(TXT_FlowArea), Nothing),
			Function() ValidateNumericInput(TXT_FlowArea),
			Function() ValidateParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
		}, TTP_InputInvalid)

		ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
			Function() ValidateNumericInput(TXT_DesignFactorJct),
			Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
		}, TTP_InputInvalid)

		ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
			Function() If(TXT_UserBaseArea.Enabled, ValidateRequiredInput(TXT_UserBaseArea), Nothing),
			Function() ValidateNumericInput(TXT_UserBaseArea),
			Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
		}, TTP_InputInvalid)

		ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
			Function() ValidateRequiredInput(TXT_Elevation),
			Function() ValidateNumericInput(TXT_Elevation)
		}, TTP_InputInvalid)

		ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
			Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing),
			Function() ValidateNumericInput(TXT_ElevationOut)
		}, TTP_InputInvalid)

		' Only the numeric format of r/d is checked here; the positive-value rule is enforced when
		' the box loses focus.
		ValidateInput(TXT_R_D, New List(Of Func(Of String)) From {
			Function() ValidateNumericInput(TXT_R_D)
		}, TTP_InputInvalid)


	End Sub

#End Region

#Region "Tooltip"

	Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
		' The hint is placed 10 pixels right of and 30 pixels above the cursor, in screen
		' coordinates.
		Dim p As Point = Cursor.Position
		p.X += 10
		p.Y -= 30
		Dim ttei = New DevExpress.Utils.ToolTipControllerShowEventArgs
		ttei.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
		ttei.Title = Title
		ttei.ToolTip = Tip
		ttei.ImageOptions.Image = Image
		ttei.ShowBeak = True
		' With AutoHide off, the hint stays visible until the tooltip controller hides it.
		ttei.AutoHide = False
		TTController.ShowHint(ttei, p)
	End Sub

#End Region

	Private Sub GRD_Constants_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell

		Dim cellValue = CType(sender.GetData(e.Row, e.Col), String)
		If String.IsNullOrEmpty(cellValue) Then Exit Sub

		' Only cells from row 4 down and right of column 0 are checked. A cell counts as a
		' parameter value when column 0 of its row has text.
		If e.Row >= 4 And
		   e.Col > 0 Then
			With GRD_Constants


				Dim IsParameterValueCell = GRD_Constants.GetData(e.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(e.Row, 0).ToString() <> ""

				' TryParse writes to a throwaway Double; only the success flag matters, and a
				' failure shows the real-number hint for the cell under the mouse.
				If IsParameterValueCell AndAlso Not Double.TryParse(cellValue, New Double) Then

					ShowTooltip("", "Only real numbers are allowed for constants.", Nothing)
					Exit Sub
				End If
			End With
		End If
	End Sub


End Class 'Screen_Form
