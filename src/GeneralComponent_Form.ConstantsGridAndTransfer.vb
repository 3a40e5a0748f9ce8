' Takes edits from the constants grid and the other controls on this tab and writes them into the
' junction being edited (FormJctObj), then redraws its curve data or refreshes the tab icons. The
' grid handlers depend on each other: BeforeEdit fills the combo list for the row, and AfterEdit
' reads the chosen index (NewGridComboIndex) and stores it in FormJctObj.SpecificJunctionType.
' Transfer_GenComp_Data copies the form's loss, multiplier, area, raw-data, custom-data and
' design-alert entries into FormJctObj.JGenComp and FormJctObj in a fixed order. The shared form
' fields involved are RowOnFocusConst/ColOnFocusConst, TempRawDataObj/TempRawDataOverwrite and
' LoadFlag. Option Compare Text makes every string "=" and "<>" in this file case-insensitive, so
' a label reading "none" still counts as "None".
Option Compare Text

Imports C1.Win.C1FlexGrid

Partial Friend Class GeneralComponent_Form
    Inherits Form

    ''' <summary>
    ''' Each row's RowData holds a GridDataType code, and this handler picks its action from that
    ''' code. A pressure-parameter row gets no handling here. A row whose code is at or above
    ''' GridDataTypeLossConstants holds a curve-fit constant.
    ''' </summary>
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit

        Dim RowType As Object
        Dim Choice As String
        Dim ComboText As String

        ' The focus trackers are cleared first, so whichever branch runs below, no cell is left
        ' recorded as focused.
        RowOnFocusConst = 0
        ColOnFocusConst = 0

        With GRD_Constants
            RowType = .RowData(eventArgs.Row)

            If RowType = GridDataType.gridDataTypeFlowParameter Then
                ' NewGridComboIndex has to be set before this runs. Nothing is stored and the
                ' units are not reset when the same flow type is picked again.
                If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                    Choice = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                    ComboText = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, Choice)
                    ' The units row is assumed to sit directly below the flow-parameter row.
                    ' Changing the flow type resets both the shown units and the stored FlowUnits
                    ' to the default units for the new type.
                    .TextMatrix(eventArgs.Row + 1, eventArgs.Col) = ComboText
                    FormJctObj.SpecificJunctionType.FlowUnits = Choice
                End If
                ' A flow-type change refreshes both curve displays 2 and 3, while the unit and
                ' constant edits below refresh only display 2.
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
                DisplaySpecWinCurveData(Me, FormJctObj, 3)
            ElseIf RowType = GridDataType.gridDataTypeFlowUnits Then
                FormJctObj.SpecificJunctionType.FlowUnits = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ElseIf RowType = GridDataType.gridDataTypePressureParameter Then
            ElseIf RowType = GridDataType.gridDataTypePressureUnits Then
                Choice = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)
                FormJctObj.SpecificJunctionType.PressureUnits = Choice
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ElseIf RowType >= GridDataType.GridDataTypeLossConstants Then
                ' A MaxGraphX of zero or less is replaced with 50, so the test on the next line
                ' always passes and the axis text box always shows the value.
                If FormJctObj.SpecificJunctionType.MaxGraphX <= 0 Then FormJctObj.SpecificJunctionType.MaxGraphX = 50
                If FormJctObj.SpecificJunctionType.MaxGraphX > 0 Then TXT_MaxAxisValue.Text = ToSTR(FormJctObj.SpecificJunctionType.MaxGraphX)
                ' The array index is the row's offset from the first constant code. For example,
                ' RowData = GridDataTypeLossConstants + 2 writes CurveFitConstant(2).
                FormJctObj.SpecificJunctionType.CurveFitConstant(GRD_Constants.RowData(eventArgs.Row) - GridDataType.GridDataTypeLossConstants) = CSingle(GRD_Constants.Text, False, False)
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            End If
        End With
    End Sub

    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit

        ' Edits are refused in column 0 and in rows with RowData of zero or less, which appear to
        ' be label or heading rows. The focus trackers are reset as well.
        If eventArgs.Col < 1 Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            eventArgs.Cancel = True

        Else
            'Setup combo box choices
            GRD_Constants.ComboList = ""
            ' ComboList was just cleared, so any row other than the four below, and any column
            ' other than 1, is edited as free text, which is how the constant rows are entered.
            ' Each unit list is built from the stored FlowType or PressureType, so it matches the
            ' parameter already chosen.
            If eventArgs.Col = 1 Then
                With GRD_Constants
                    Select Case .RowData(eventArgs.Row)
                        Case GridDataType.gridDataTypeFlowParameter
                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)
                        Case GridDataType.gridDataTypeFlowUnits
                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                        Case GridDataType.gridDataTypePressureParameter
                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), 0, False, False, True)
                        Case GridDataType.gridDataTypePressureUnits
                            .ComboList = GetGridPipeString(CInt(.RowData(eventArgs.Row)), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                    End Select
                End With
            End If
        End If
    End Sub

    Private Sub GRD_Constants_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit

    End Sub

    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim Output As Single
        Dim DataType As Integer
        Dim Row As Integer

        ' Only rows 4 and above are checked. Empty input becomes "0". For example, "abc" shows the
        ' message and cancels, which leaves the editor open for another entry. Single.TryParse
        ' follows the current culture's number format.
        If eventArgs.Row >= 4 Then
            With GRD_Constants
                If String.IsNullOrEmpty(.EditText) Then
                    .EditText = "0"
                ElseIf Not Single.TryParse(.EditText, Output) Then
                    ShowMessage("Only real numbers are allowed for constants. Please enter a new constant.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                DataType = CInt(.RowData(eventArgs.Row))
                Row = CInt(Int(DataType / 100))
            End With
            eventArgs.Cancel = False
        End If
    End Sub

    Private Sub SetConnectedPipeLabels()

        ' When EXE_Mode is True, any error in this routine is skipped and execution moves to the
        ' next statement.
        If EXE_Mode Then On Error Resume Next

        SetPipeLabels(Me, True)
        LBL_ConnectedPipe_Upstream.Enabled = True
        LBL_ConnectedPipe_Downstream.Enabled = True
    End Sub

    ''' <summary>
    ''' Turns off the junction number, the jump button and the connected-pipe labels. Setting the
    ''' labels to "None" makes the double-click handlers below do nothing.
    ''' </summary>
    Private Sub SetGlblEdt()

        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False
        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False
        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False
    End Sub

    Private Sub ToggleHighlightTwice()

        ' Nothing is sent while LoadFlag is set. Two identical F2 events go through the KeyDown
        ' handler, so any state that handler flips on F2 ends up back where it started.
        If LoadFlag Then Exit Sub
        GeneralComponentForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        GeneralComponentForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

    End Sub

    ''' <summary>
    ''' XferCommonJctData runs first and JGenComp is filled after it. When EXE_Mode is True, errors
    ''' do not stop the transfer, so the fields that follow are still written.
    ''' </summary>
    Private Sub Transfer_GenComp_Data(ByVal ChangeTag As Boolean)

        Dim i As Integer
        Dim j As Integer
        Dim T As GeneralComponent
        Dim DefBaseAreaType As datasourceEnum
        Dim JctType As String
        Dim TmpString As String
        Dim Specials(5) As Single

        If EXE_Mode Then On Error Resume Next

        XferCommonJctData(Me, ChangeTag)
        T = FormJctObj.JGenComp    'transfer pointer to GenComp so it is easier to work with below

        'Transfer Loss Type and Value Data
        If OPT_Loss_ResistanceCurve.Checked Then
            ' LossType 3 means curve mode and clears the user loss value. LossType 1 reads
            ' TXT_Loss. If neither option is checked, LossType and LossValueUser keep their
            ' previous values.
            T.LossType = 3  'use Curve
            T.LossValueUser = 0
        ElseIf OPT_Loss_KConstant.Checked Then
            T.LossType = 1  ' use input (dialog box, Custom, etc)
            T.LossValueUser = CSingle(TXT_Loss.Text, False, False)
        End If

        'Transfer Loss Multipliers to the Workspace
        With GRD_LossMultiplier
            ' All multipliers are cleared and then rebuilt from the grid. A row is kept only if
            ' column 1 is numeric. Specials is sized 0..5 so that index j matches grid column j.
            FormJctObj.JGenComp.ClearAllLossMultipliers(False)
            FormJctObj.JGenComp.LossMultipliers.XUnits = CMB_MultiplierDiameterUnits.Text
            For i = 1 To .Rows - 1  'first row is just column labels
                If IsNumeric(.TextMatrix(i, 1)) Then  'check to see if this contains valid data
                    For j = 2 To 5
                        If IsNumeric(.TextMatrix(i, j)) Then
                            Specials(j) = CSingle(.TextMatrix(i, j), False, False)
                        Else
                            ' A non-numeric cell in columns 2–5 takes the value returned by
                            ' GetSpecialOutputFlags(3, False). For example, a row "2, 1.1, x, 0.9,
                            ' 1" stores that value in place of "x".
                            Specials(j) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                        End If
                    Next j
                    FormJctObj.JGenComp.AddLossMultiplier(CSingle(.TextMatrix(i, 1), False, False), _
                                        Specials(2), Specials(3), Specials(4), Specials(5))

                End If
            Next i
        End With


        'Transfer Base Area Data
        T.BaseAreaUnits = "None"  'set default to handle the case where the type is None
        T.BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue
        ' A negative selected value, such as when nothing is selected, is clamped to 0.
        If T.BaseAreaType < 0 Then
            T.BaseAreaType = 0
        End If
        ' Types 2 and above take their value from TXT_UserBaseArea and their units from
        ' CMB_UserBaseAreaUnits. Types 0 and 1 are stored as 0 with units "None".
        If T.BaseAreaType >= 2 Then
            T.BaseAreaValue = CSingle(TXT_UserBaseArea.Text, False, False)
            T.BaseAreaUnits = CMB_UserBaseAreaUnits.Text
        Else
            T.BaseAreaValue = 0
            T.BaseAreaUnits = "None"
        End If

        'Transfer Restricted Area and units
        If Not String.IsNullOrEmpty(TXT_RestrictedArea.Text) Then
            T.RestrictedArea = CSingle(TXT_RestrictedArea.Text, False, False)
            T.RestrictedAreaUnits = CMB_RestrictedAreaUnits.Text
        Else
            T.RestrictedArea = 0
            T.RestrictedAreaUnits = "None"

        End If

        ' Only the local alias is released. The data written above stays in FormJctObj.JGenComp.
        T = Nothing

        TransferOptimizationData()

        'Transfer Raw Data Filename and compute the scenario data
        If TempRawDataObj IsNot Nothing And TempRawDataOverwrite > 0 Then
            SetRawData(TempRawDataObj, TempRawDataOverwrite)
            If TempRawDataOverwrite = 3 Then    '3 means overwrite all
                ComponentData.RawDataManager.UpdateDataForAllReferences(FormJctObj, 1, FormJctObj.RawDataFileName, TempRawDataObj.RefKey, 0)
            End If
            FormJctObj.RawDataFileName = TempRawDataObj.RefKey
        ElseIf FormJctObj.RawDataFileName <> JctObj(CurrentJctIndex).RawDataFileName And Not EmptyString(FormJctObj.RawDataFileName) Then  'the scenario data must be saved here (assign a default value from the library set)
            TempRawDataOverwrite = 4  'create NEW data so that elevation difference gets assigned.
        End If

        'Build Junction Type Scenario Data (it already has the proper scenario name and filename, so we just recreate the data)
        If Not EmptyString(FormJctObj.CustomName) Then
            JctType = FormJctObj.JGenComp.BuildJctTypeData(True)
            TmpString = FormJctObj.JGenComp.BuildJctTypeScenarioData(3, 2, JctType, 0, 2, OriginalCustomData, 0, 0, DefBaseAreaType, "", -1, 0, 0, 0)
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                TmpString = FormJctObj.JGenComp.RemoveNonCustomData(TmpString)
            End If

            If Not AreAllFieldsNull(TmpString, 0) Then FormJctObj.CustomName = "None"
        End If

        'Transfer Design Alerts
        With FormJctObj
            ' The stored alerts are replaced with exactly the checked list items, so unchecking an
            ' item removes its alert.
            .ClearAllDesignAlerts()
            For Each Alert As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(Alert.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            ' Image index 3 marks the tab when any alert is checked, and -1 removes the image.
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub
    ' When the base area type is selected, there are certain things that must happen:
    ' (1) Load the area or diameter units for the user defined types
    ' (2) Disable the area units if the area type is not user defined, otherwise enable the base area units
    ' (3) Disable/enable the user input text box and erase any junk that might be in there when it is disabled
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        With CMB_BaseAreaType
            ' With no selection, the units combo is rebound empty and the user value is erased,
            ' but the enabled state of both controls is left unchanged.
            If .SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                CMB_UserBaseAreaUnits.BindEnd()
                TXT_UserBaseArea.Text = ""
            Else
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    'Consider Rectangle and Circle all the same as NONE regarding the user base area and base area units.
                    Case 0, 1, 4, 5
                        CMB_UserBaseAreaUnits.BindStart()
                        CMB_UserBaseAreaUnits.BindEnd()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)
                    Case 2
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Area_Units(CMB_UserBaseAreaUnits)
                        If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then
                            TXT_UserBaseArea.Focus()
                        End If
                    Case 3
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then
                            TXT_UserBaseArea.Focus()
                        End If
                End Select
            End If
            .BindEnd()
        End With
        ' The spec window's base-area display is updated after the controls are set, and then the
        ' two F2 presses refresh the highlighting.
        SetBaseAreaOnSpecWindow(Me)

        ToggleHighlightTwice()

    End Sub

    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' ListSelect is called with mode -1 here, 1 for Invert and 0 for None. The tab is then
        ' refreshed with the option's pair (-1,0), (0,1) or (1,2) and the selected count. If no
        ' cost option is checked, the tab is not refreshed.
        ListSelect(-1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ListSelect(1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        'Jump to the downstream connected pipe
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        ' The label text is the pipe's tag number, which is converted to an index. Clicking the
        ' jump button is then simulated so the existing jump logic runs.
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs)
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        ' "None" means no connected pipe, so nothing happens.
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs)
    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        ' These cost controls are disabled whenever this option's checked state changes, whether
        ' it becomes checked or unchecked. The tab icon is then refreshed for whichever cost
        ' option is now selected.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


End Class
