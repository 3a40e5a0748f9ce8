' Validates the orifice form's inputs and drives its Design Alert list. On leaving the r/D box,
' the entry is checked and either feeds the area and loss recalculation or is corrected or
' cleared. Design Alert check changes are written into the current junction's alert usage, and the
' list is rebuilt after the manager dialog closes. A shared validator runs on many change events
' and attaches per-box checks whose conditions depend on the option buttons. The Constants grid
' flags non-numeric constants with a hover hint and a drawn icon.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports CodeBase.HelpSource

Partial Friend Class Orifice_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iSpecWinOptimization
	Implements iFillingDraining

	''' <summary>
	''' Accepts r/D only in the range 0 &lt; r/D &lt;= 0.5, so 0.5 passes and 0.6 is rejected. A
	''' valid value goes through FindAreaDimensions and then UpdateLossValue, in that order, so the
	''' loss is computed from freshly derived areas.
	''' </summary>
	Private Sub TXT_R_D_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Purpose:
        '   Finds the area of the orifice
        '   Finds area ratio from pipe to orifice - upstream or downstream

        Dim ErrMsgTxt As String
        Dim RDValue As Single

        ' The Err.Number test below works only under Resume Next. When EXE_Mode is false no
        ' handler is set, and a failed CSingle raises instead of reaching that test.
        If EXE_Mode Then On Error Resume Next

        'Find Designation Type and Dimensional Information - holds
        If (String.IsNullOrEmpty(TXT_R_D.Text) And OPT_OrificeType_Round.Checked) Then
            ' A blank r/D on a round orifice zeroes the loss rather than leaving a stale value.
            ' For other orifice types a blank r/D leaves everything untouched.
            TXT_Loss.Text = "0"
            Exit Sub
        ElseIf String.IsNullOrEmpty(TXT_R_D.Text) Then
            Exit Sub
        End If

        'Checks for proper value input
        RDValue = CSingle(TXT_R_D.Text)
        If Err.Number <> 0 Then
            ErrMsgTxt = "Only real numbers are allowed for orifice flow areas. Please enter a new r/D value."
            GoTo ErrHandler
        End If

        'Check for valid value input
        TXT_R_D.Text = ToSTR(CSingle(TXT_R_D.Text))
        If CSingle(TXT_R_D.Text) <= 0 Then
            ErrMsgTxt = "Negative or zero orifice r/D ratios are not physically meaningful. Please enter a r/D ratio that has a positive value."
            GoTo ErrHandler
        ElseIf CSingle(TXT_R_D.Text) > 0.5 Then
            ErrMsgTxt = "Orifice r/D ratios larger than 0.5 are not allowed. Please enter a r/D ratio greater than zero and less than or equal to 0.5."
            GoTo ErrHandler
        End If

        'Calculate flow area
        FindAreaDimensions()
        UpdateLossValue()
        Exit Sub

' Negative entries down to -0.5 are flipped to positive and kept. Zero, other values beyond 0.5
' in magnitude and non-numeric text are cleared.
ErrHandler:
        'Warning of invalid data input
        ShowMessage(ErrMsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

        'Reset loss value
        If OPT_OrificeType_User.Checked = False Then
            ' A user-defined loss is typed in by hand, so it is kept. Otherwise it is cleared
            ' because it was derived from the rejected r/D.
            TXT_Loss.Text = ""
        End If

        'Select Data to Replace
        With TXT_R_D
            'Convert value to a positive number
            If CSingle(.Text) < 0 AndAlso CSingle(.Text) >= -0.5 Then
                .Text = ToSTR(-CSingle(.Text))
            Else
                .Text = ""
            End If

            ' Area dimensions are recomputed from the corrected or emptied r/D, so they never
            ' reflect the rejected entry.
            FindAreaDimensions()

            ' Focus is only moved to a box that can take it. The whole text is then selected so
            ' the next keystroke replaces it.
            If .Enabled And .Visible Then
                .Focus()
            End If
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With

        'Flag that there was no changes in data input
        CloseFormFlag = False

    End Sub
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        ' Called from:
        '   Lst_DesignAlerts.ItemCheck
        ' Purpose:
        '   Processes checks on Design Alert list

        Dim lstData As Integer
        Dim Index As Integer
        Dim Flag As Boolean

        ' A negative index means no item is involved, so nothing is updated.
        If e.Index < 0 Then Exit Sub

        lstData = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        ' ItemCheck fires before the list changes its state, so the new state comes from
        ' e.NewValue and not from the list itself. Both Checked and Indeterminate count as in use.
        Flag = (e.NewValue <> CheckState.Unchecked)
        Index = DesignAlertMgr.GetDAIndexFromSetID(lstData)

        ' The item's Value is a set ID that is mapped to an alert index. Only a positive index is
        ' written to the current junction, so unmapped IDs are ignored.
        If Index > 0 Then _
         JctObj(CurrentJctIndex).UpdateDesignAlertUsage(Index, Flag)

        CheckDesignAlertsOnTab()

    End Sub
    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        ' Called from:
        '   Lst_DesignAlerts.SelectedIndexChanged
        ' Purpose:
        '   Processes selects on Design Alert list

        'Update the form button enable status
        CheckDesignAlertsOnTab()
    End Sub
    Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
        ' Purpose:
        '   Sets the Design Alert list box to checked

        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
        ' Purpose:
        '   Sets the Design Alert list box to unchecked

        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
        ' Purpose:
        '   Toggles the check box in the Design Alert list box

        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
        Dim DAListIndex As Integer
        Dim JCTDAListIndex As Integer
        Dim DA_Mgr_Form As New DesignAlertMgr_Form

        ' The dialog is modal, so the list refresh below runs only after the user closes the
        ' manager.
        DA_Mgr_Form.HideObjectList = True
        DA_Mgr_Form.ShowDialog(Me)

        'Update the Junction(s) Design Alert object
        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

        'Set check marks
        If CurrentJctIndex > 0 Then
            ' Refilling the list drops its check marks. They are restored from the junction's own
            ' alert list, which is walked from 1 to NumDesignAlerts.
            For JCTDAListIndex = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                DAListIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(JCTDAListIndex))
                ' An alert the junction holds but the refilled list lacks returns a negative index
                ' and is skipped.
                If DAListIndex >= 0 Then _
                 LST_DesignAlerts.SetItemChecked(DAListIndex, True)
            Next JCTDAListIndex
        End If
        CheckDesignAlertsOnTab()

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        DA_Mgr_Form.Dispose()
    End Sub
    Private Function IsFlowAreaOK_TODO() As Boolean
        ' Purpose:
        '   Checks that the flow area is smaller than the pipe areas
        '   Checks that the flow area divided by the pipe area is positive
        ' Modifications:
        '   3/6/09 Do not report anything if flow area cases are blank

        Dim FlowArea As Single
        Dim BaseArea As Single
        Dim ErrorMessage As String
        Dim BaseAreaType As BaseAreaTypeEnum

        'Check flow area input
        FlowArea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text)

        BaseAreaType = CType(CMB_BaseAreaType.RENVEVIAListSelectedValue(), BaseAreaTypeEnum)
        BaseArea = 0#
        Select Case BaseAreaType
            Case BaseAreaTypeEnum.baseareaUpstream : BaseArea = UpstreamPipeArea
            Case BaseAreaTypeEnum.baseareaDownstream : BaseArea = DownstreamPipeArea
            Case BaseAreaTypeEnum.baseareaUserArea : If UnitsExist(CMB_UserBaseAreaUnits.Text) Then BaseArea = CSingle(TXT_UserBaseArea.Text) * Convert_To_Feet_Squared(CMB_UserBaseAreaUnits.Text)
            ' 0.785398175 is pi/4, so a user diameter d becomes the circle area pi*d^2/4. For
            ' example, 2 ft gives 0.785398 * 4 = 3.14159 sq ft.
            Case BaseAreaTypeEnum.baseareaUserDiameter : If UnitsExist(CMB_UserBaseAreaUnits.Text) Then BaseArea = 0.785398175 * (CSingle(TXT_UserBaseArea.Text) * Convert_To_Feet(CMB_UserBaseAreaUnits.Text)) ^ 2
        End Select

        '11/10/2008 - No error message printed - leads to confusion during data editing
        ErrorMessage = ""
        ' Any non-positive area, including one left at 0 by missing units, returns False without a
        ' message. This keeps blank cases quiet while data is being edited.
        If FlowArea <= 0 Or BaseArea <= 0 Or UpstreamPipeArea <= 0 Or DownstreamPipeArea <= 0 Then
            Return (False)
        End If
        If FlowArea > UpstreamPipeArea Then
            ErrorMessage = "Orifice area cannot be larger than the upstream pipe area."
        ElseIf FlowArea > DownstreamPipeArea Then
            ErrorMessage = "Orifice area cannot be larger than the downstream pipe area."
        End If

        If (Not String.IsNullOrEmpty(ErrorMessage) Or BaseArea <= 0) Then
            'Set expansion ratio and add warning
            LBL_AreaRatioUpstream.Text = "0.00000"

            Cursor.Current = Cursors.Default
            ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

            TXT_Loss.Text = ""
            TXT_FlowArea.Text = ""

            Return (False)
        Else
            'Calculate ratio
            LBL_AreaRatioUpstream.Text = Format(FlowArea / BaseArea, "0.00000")
            Return (True)
        End If

    End Function
    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel
        ' Purpose:
        '   Roll the Constants grid up or down when mouse over and wheel rolled

        With GRD_Constants
            ' Each wheel event moves the view five rows regardless of the size of Delta. The
            ' TopRow and BottomRow tests stop scrolling when the view is already at the top or
            ' bottom.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With

    End Sub
    Private Sub GRD_LossMultiplier_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        ' Purpose:
        '   Roll the Loss Multiplier grid up or down when mouse over and wheel rolled

        With GRD_LossMultiplier
            ' Same five-row wheel scrolling as the Constants grid, applied to the Loss Multiplier
            ' grid.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With

    End Sub
    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
    Private Sub ValidateControlInputs() Handles CHK_ElevationSame.CheckedChanged,
        CMB_BackPressureUnits.SelectedIndexChanged,
        CMB_BackTemperatureUnits.SelectedIndexChanged,
        CMB_InitialPressureUnits.SelectedIndexChanged,
        CMB_InitialTemperatureUnits.SelectedIndexChanged,
        OPT_Loss_Cd.CheckedChanged,
        OPT_Loss_Cd_Inline.CheckedChanged,
        OPT_Loss_KConstant.CheckedChanged,
        OPT_OrificeType_User.CheckedChanged,
        TXT_BackPressure.EnabledChanged, TXT_BackPressure.TextChanged,
        TXT_BackTemperature.EnabledChanged, TXT_BackTemperature.TextChanged,
        TXT_DesignFactorJct.TextChanged,
        TXT_Elevation.TextChanged,
        TXT_ElevationOut.TextChanged,
        TXT_FlowArea.TextChanged,
        TXT_InitialPressure.TextChanged,
        TXT_InitialTemperature.TextChanged,
        TXT_JctNumber.TextChanged,
        TXT_Loss.TextChanged,
        TXT_R_D.EnabledChanged, TXT_R_D.TextChanged,
        TXT_RestrictedArea.TextChanged,
        TXT_UserBaseArea.EnabledChanged, TXT_UserBaseArea.TextChanged

        ' Skipped while units are being loaded, so programmatic changes to the units boxes do not
        ' trigger validation mid-load.
        If IsLoadingUnits Then Exit Sub

        ValidateJctNum(Me, TTP_InputInvalid)

        ' Each check is a lambda, so it reads the control state when ValidateInput evaluates it
        ' rather than when the list is built. A check returns Nothing when the current options
        ' switch it off.
        ValidateInput(TXT_BackPressure, New List(Of Func(Of String)) From {
            Function() If(TXT_BackPressure.Enabled, ValidateRequiredInput(TXT_BackPressure), Nothing),
            Function() ValidateNumericInput(TXT_BackPressure),
            Function() ValidateSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "Exit Pressure", OPT_BackPressureType_Pressure.Checked)},
            TTP_InputInvalid)

        ValidateInput(TXT_BackTemperature, New List(Of Func(Of String)) From {
            Function() If(TXT_BackTemperature.Enabled, ValidateRequiredInput(TXT_BackTemperature), Nothing),
            Function() ValidateNumericInput(TXT_BackTemperature),
            Function() ValidateSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits)},
            TTP_InputInvalid)

        ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_RestrictedArea),
            Function() ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
            TTP_InputInvalid)

        ' Loss is required only for a user-defined orifice. Its lower bound of 0 is passed as
        ' magnitudeGreaterThanOrEqualTo for the K option and as magnitudeGreaterThan for the
        ' discharge coefficient options.
        ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
            Function() If(OPT_OrificeType_User.Checked, ValidateRequiredInput(TXT_Loss), Nothing),
            Function() ValidateNumericInput(TXT_Loss),
            Function() ValidateParameterMagnitude(TXT_Loss, If(OPT_Loss_KConstant.Checked, "Loss Factor", "Discharge Coefficient"), 0, If(OPT_Loss_KConstant.Checked, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, magnitudeValueTypeEnum.magnitudeGreaterThan), 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
            TTP_InputInvalid)

        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)},
            TTP_InputInvalid)

        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)},
            TTP_InputInvalid)

        ' Flow area is optional only for a user-defined orifice whose loss is given as K. Any Cd
        ' option, or any other orifice type, makes it required.
        ValidateInput(TXT_FlowArea, New List(Of Func(Of String)) From {
            Function() If(OPT_OrificeType_User.Checked AndAlso Not (OPT_Loss_Cd.Checked OrElse OPT_Loss_Cd_Inline.Checked), Nothing, ValidateRequiredInput(TXT_FlowArea)),
            Function() ValidateNumericInput(TXT_FlowArea),
            Function() ValidateParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
            TTP_InputInvalid)

        ' The r/D checks apply the same 0 to 0.5 bounds as TXT_R_D_Leave. The value is required
        ' only while the box is enabled.
        ValidateInput(TXT_R_D, New List(Of Func(Of String)) From {
            Function() If(Not TXT_R_D.Enabled, Nothing, ValidateRequiredInput(TXT_R_D)),
            Function() ValidateNumericInput(TXT_R_D),
            Function() ValidateParameterMagnitude(TXT_R_D, "R/D Ratio", 0#, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.5F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)},
            TTP_InputInvalid)

        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_DesignFactorJct), Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0#, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_UserBaseArea), Function() ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)}, TTP_InputInvalid)

        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation), Function() ValidateNumericInput(TXT_Elevation)}, TTP_InputInvalid)

        ' Outlet elevation is required only when the Same elevation box is unchecked.
        ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {Function() If(Not CHK_ElevationSame.Checked, ValidateRequiredInput(TXT_ElevationOut), Nothing), Function() ValidateNumericInput(TXT_ElevationOut)}, TTP_InputInvalid)
        ' Any child controls inside the back temperature box are removed before the box is
        ' validated a second time.
        TXT_BackTemperature.Controls.Clear()
        ValidateInput(
            TXT_BackTemperature, New List(Of Func(Of String)) From {
            Function() If(Not TXT_BackTemperature.Enabled, Nothing, ValidateRequiredInput(TXT_BackTemperature)),
            Function() ValidateNumericInput(TXT_BackTemperature),
            Function() ValidateSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits)},
            TTP_InputInvalid)
    End Sub
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        ' The hint is placed 10 px right of and 30 px above the cursor so it does not cover the
        ' pointer.
        Dim mp As Point = Cursor.Position
        mp.X += 10
        mp.Y -= 30
        Dim args = New ToolTipControllerShowEventArgs()

        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        ' AutoHide is off, so the hint stays until something else closes it. AllowHtmlText lets
        ' callers format the tip text.
        args.AutoHide = False

        TTController.ShowHint(args, mp)
    End Sub
    Private Sub GRD_Constants_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseEnterCell
        Dim cellText As String = CStr(sender.GetData(e.Row, e.Col))

        If String.IsNullOrEmpty(cellText) Then Exit Sub

        ' Only cells from row 4 down and right of column 0 hold constants. Column 0 of a row must
        ' be non-blank for the row to be checked.
        If e.Row >= 4 And e.Col > 0 Then

            ' The parsed number is discarded; TryParse is used only as a numeric test.
            If GRD_Constants.GetData(e.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(e.Row, 0).ToString <> "" AndAlso Not Double.TryParse(cellText, New Double) Then
                ShowTooltip("", "Only real numbers are allowed for constants.")
            End If
        End If
    End Sub
    Private Sub GRD_Constants_Validate(sender As C1.Win.C1FlexGrid.C1FlexGrid, E As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_Constants.OwnerDrawCell
        Dim cellText As String = CStr(sender.GetData(E.Row, E.Col))
        If String.IsNullOrEmpty(cellText) Then Exit Sub
        Dim iconSize = New Size(16, 16)
        Dim xPos As Integer = E.Bounds.Right - iconSize.Width - 10
        ' Centres the 16x16 icon vertically and places it 10 px in from the right edge. For
        ' example, Top 100 and Height 20 give yPos 102.
        Dim yPos As Integer = E.Bounds.Top + (E.Bounds.Height - iconSize.Height) / 2
        Dim iconRect = New Rectangle(xPos, yPos, iconSize.Width, iconSize.Height)

        'enter a number in each defined constant if a LCF is listed in that row
        If E.Row >= 4 And E.Col > 0 Then

            If GRD_Constants.GetData(E.Row, 0) IsNot Nothing AndAlso GRD_Constants.GetData(E.Row, 0).ToString <> "" AndAlso Not Double.TryParse(cellText, New Double) Then
                ' The normal cell contents are drawn first so the warning icon is painted over
                ' them. Valid cells are left to default drawing.
                E.DrawCell()
                E.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconRect)
            End If
        End If
    End Sub
End Class
