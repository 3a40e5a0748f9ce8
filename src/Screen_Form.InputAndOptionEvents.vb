' Event handlers for the screen junction form: they check the flow area typed by the user and
' recompute the standard loss coefficient from it, and they stop edits to the loss box on standard
' screens. They also keep the sizing tab's optimization state in step with the constraint list and
' the cost-inclusion option, swap the loss controls between constant K and curve models, switch
' between standard and user screen types, and route loss-multiplier grid menu commands. The
' handlers share form-level state: LoadFlag skips ChkCustomVal and curve-fit changes while
' loading, EXE_Mode turns on error skipping, HighlightOn triggers a highlight refresh, and
' FormJctObj holds the junction's curve-fit type. After a valid flow area is entered,
' FindAreaDimensions runs first and UpdateLossValue runs second.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.DataVisualization.Charting
Imports EGIS.ShapeFileLib
Imports Go = Northwoods.Go
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.AFTControls
Imports Highlight
Imports ParametricDataDotNetStandard
Imports Optimization
Imports ArrowUnitsClassLibrary

Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

#Region "TXT_FlowArea Events"
    ''' <summary>
    ''' Unexpected errors go to Leave_Error and show Err.Description, but in EXE_Mode the On Error
    ''' Resume Next below replaces that handler, so errors are recorded in Err instead of jumping.
    ''' </summary>
    Private Sub TXT_FlowArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FlowArea.Leave
        On Error GoTo Leave_Error

        Dim msg As String
        Dim value As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' An emptied box is accepted without a message; on a standard screen the loss is set to
        ' "0", while a user screen keeps whatever loss was entered.
        If String.IsNullOrEmpty(TXT_FlowArea.Text) Then
            If OPT_ScreenType_Standard.Checked Then 'only prevents the changing of the text if it's not a custom screen
                TXT_Loss.Text = "0"
            End If
            Exit Sub
        End If

        'Test for numeric
        value = CSingle(TXT_FlowArea.Text, False, False)
        ' This check only catches a conversion failure when the error was recorded rather than
        ' raised, which is the EXE_Mode case; otherwise a raised error goes to Leave_Error.
        If Err.Number Then 'a non-zero Err.Number means the text is not numeric
            msg = "Only real numbers are allowed for screen flow areas. Please enter a new flow area."
            TXT_FlowArea_Leave_Error(msg)
        Else
            ' The text is rewritten through ToSTR so the box shows the normalized number before
            ' the sign test reads it back.
            TXT_FlowArea.Text = ToSTR(CSingle(TXT_FlowArea.Text, False, False))

            'Positivity in parameter
            If CSingle(TXT_FlowArea.Text, False, False) <= 0.0 Then
                msg = "Negative or zero screen flow areas are not physically meaningful. Please enter a flow area that has a positive value."
                TXT_FlowArea_Leave_Error(msg)
            Else
                ' Dimensions are derived from the accepted area first, and the loss is then
                ' recomputed from the same area.
                FindAreaDimensions()
                UpdateLossValue()
            End If
        End If

        Exit Sub
Leave_Error:
        ShowMessage(Err.Description, MessageBoxButtons.OK, MessageBoxIcon.None, Me)
    End Sub
    ''' <summary>
    ''' Shows the message, then repairs the text (negatives are flipped to their magnitude, anything
    ''' else is cleared) and selects all of it so the next keystroke replaces it; CloseFormFlag is
    ''' reset to False.
    ''' </summary>
    Private Sub TXT_FlowArea_Leave_Error(ByVal msg As String)
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        If CSingle(TXT_FlowArea.Text, False, False) < 0 Then
            TXT_FlowArea.Text = ToSTR(-CSingle(TXT_FlowArea.Text, False, False))
        Else
            TXT_FlowArea.Text = ""
        End If
        ' Focus is only requested when the box can take it, since a disabled or hidden control
        ' does not receive focus.
        If TXT_FlowArea.Enabled And TXT_FlowArea.Visible Then TXT_FlowArea.Focus()
        TXT_FlowArea.SelectionStart = 0
        TXT_FlowArea.SelectionLength = TXT_FlowArea.Text.Length
        CloseFormFlag = False
    End Sub
#End Region

#Region "TXT_Loss Events"
    Private Sub TXT_Loss_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TXT_Loss.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 shifts the modifier bits of KeyData down, so Shift gives 1,
        ' Control 2 and Alt 4.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim msg As String

        Try
            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
            ' Delete and Insert raise no KeyPress event, so they have to be blocked here; typed
            ' characters are blocked in TXT_Loss_KeyPress.
            If OPT_ScreenType_Standard.Checked AndAlso (KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert) Then
                msg = "Standard losses cannot be modified. To enter a custom loss coefficient select the Custom type screen."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyCode = 0
                eventArgs.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    Private Sub TXT_Loss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_Loss.KeyPress
        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)
        Dim msg As String

        Try
            ' On a standard screen every character, including Backspace, is rejected, because the
            ' loss value comes from UpdateLossValue.
            If OPT_ScreenType_Standard.Checked Then
                msg = "Standard losses cannot be modified. To enter a custom loss coefficient select the User Specified screen type."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyAscii = 0
            End If

            eventArgs.KeyChar = Convert.ToChar(KeyAscii)
            ' Setting Handled stops the TextBox from inserting the rejected character.
            If KeyAscii = 0 Then eventArgs.Handled = True
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Only acts on standard screens; user screens keep the typed loss. The value -1 means "not
    ''' computed", and any negative result, including one from Calculate_K, blanks the box. For
    ''' example, a perforated plate (index 1) with an empty TXT_R_D leaves loss at -1 and shows "".
    ''' </summary>
    Private Sub UpdateLossValue()
        If OPT_ScreenType_Standard.Checked Then
            If IsFlowAreaOK() Then
                Dim loss As Single = -1
                If CMB_StandardTypeScreens.SelectedIndex <> 1 Then ' It is not Perforated Plate screen
                    loss = Calculate_K()
                Else
                    If Not String.IsNullOrEmpty(TXT_R_D.Text) Then
                        loss = Calculate_K()
                    End If
                End If
                If loss >= 0 Then
                    TXT_Loss.Text = FormatStandard(loss, True)
                Else
                    TXT_Loss.Text = ""
                End If
            Else
                TXT_Loss.Text = ""
            End If
        End If
    End Sub
#End Region

#Region "TXT_UserBaseArea Events"
    ''' <summary>
    ''' Leaving the base area box recomputes the standard loss, so a standard screen's K follows
    ''' this input as well as the flow area.
    ''' </summary>
    Private Sub TXT_UserBaseArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UserBaseArea.Leave

        UpdateLossValue()

    End Sub
#End Region

#Region "BTN_SelectConstraint_All Events"

    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' Every constraint and cost handler below ends with the same mapping: DoNotInclude passes
        ' (-1, 0), CostReportOnly passes (0, 1) and All passes (1, 2), each with the current
        ' selected-constraint count, so a change to one copy has to be made to all of them.
        ListSelect(-1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

#End Region

#Region "BTN_SelectConstraint_Invert Events"

    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ' ListSelect is called with mode 1 here, against -1 and 0 in the neighbouring select-all
        ' and select-none handlers.
        ListSelect(1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "BTN_SelectConstraint_None Events"

    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "LBL_ConnectedPipe_Downstream Events"

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        ' With Option Compare Text this test is case-insensitive, so "none" also stops the jump.
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        ' The label holds a pipe tag number, which is mapped to a pipe index before the jump.
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        ' Calling the jump button's handler directly makes a label double-click follow the same
        ' jump path as pressing BTN_Jump.
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

#End Region

#Region "LBL_ConnectedPipe_Upstream Events"

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

#End Region

#Region "OPT_IncludeCost_All Events"

    ''' <summary>
    ''' CheckedChanged fires for the option losing its check as well as the one gaining it; each
    ''' handler re-reads which option is checked now, so the final CheckOptimizationOnTab call
    ''' matches the current selection either way.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        ' Cost database controls are enabled only when the cost data type is monetary.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "OPT_IncludeCost_CostReportOnly Events"

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "OPT_IncludeCost_DoNotInclude Events"

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        ' Unlike the other two cost handlers, this one disables the cost controls without looking
        ' at CostDataType, whether the option was checked or unchecked.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False


        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "OPT_InitialPressure Events"
    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        ' Only the option that became checked reloads units; index 0 loads head units and index 1
        ' loads pressure units.
        If OPT_InitialPressure_Head.Checked Then
            ' IsLoadingUnits stays True only while the unit list is refilled, and inputs are
            ' validated after it is cleared.
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

#End Region

#Region "OPT_LossCoefficient Events"

    Private Sub OPT_Loss_ConstantK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_KConstant.CheckedChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        ' Constant K resets the stored curve-fit type to polynomial, except during load so the
        ' saved type is kept.
        If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        LossControlArrangement(Me, 0)
        LBL_Loss.Text = "&K:"
        ' With automated sizing the curve tab stays visible for its first page (index 0) and the
        ' other pages are hidden; without it the whole tab is hidden.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
            TAB_Curve_Graph.TabVisible = False
            TAB_Curve_ParametersAndConstants.TabVisible = False
        Else
            TAB_Curve.Visible = False
        End If
        ' Screen dimensions stay editable only for standard screens, whose K is computed from
        ' them.
        If OPT_ScreenType_Standard.Checked Then
            EnableControlsInContainer(Me, FRM_ScreenDimensions, True, True, True)
        Else
            EnableControlsInContainer(Me, FRM_ScreenDimensions, False, False, True)
        End If
        SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)

        If TXT_Loss.Enabled And TXT_Loss.Visible Then TXT_Loss.Focus()
        ' The highlight is refreshed only when HighlightOn is -1.
        If HighlightOn = -1 Then ToggleHighlightTwice()
    End Sub

    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        If Not LoadFlag Then
            ' An existing fit type inside the range polynomial through XY interpolation is kept;
            ' anything outside that range is forced to polynomial.
            If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If

        TAB_Curve.Visible = True
        TAB_Curve_Graph.TabVisible = True
        TAB_Curve_ParametersAndConstants.TabVisible = True
        ' The tab opens on page 0 when automated sizing is in use and on page 2 otherwise.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If
        EnableControlsInContainer(Me, FRM_ScreenDimensions, False, False, True)
        LossControlArrangement(Me, 1)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)
        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)

        ' During load the constants button is neither focused nor flashed.
        If BTN_Constants.Visible And BTN_Constants.Enabled And LoadFlag = False Then
            BTN_Constants.Focus()
            ButtonFlash(True) ' Flash the button.
        End If

        If HighlightOn = -1 Then ToggleHighlightTwice()

        ' Because this handler also runs when the curve option is unchecked, the loss box is
        ' enabled again once constant K is the checked option.
        If OPT_Loss_KConstant.Checked = True Then
            TXT_Loss.Enabled = True
        ElseIf OPT_Loss_ResistanceCurve.Checked = True Then
            TXT_Loss.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached with AddHandler or called
    ''' directly. Apart from forcing the variable-K fit type, it follows the resistance curve steps.
    ''' </summary>
    Private Sub OPT_Loss_VariableK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK

        TAB_Curve.Visible = True
        TAB_Curve_Graph.TabVisible = True
        TAB_Curve_ParametersAndConstants.TabVisible = True
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If
        EnableControlsInContainer(Me, FRM_ScreenDimensions, False, False, True)
        LossControlArrangement(Me, 1)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)
        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
        If BTN_Constants.Visible And BTN_Constants.Enabled And LoadFlag = False Then
            BTN_Constants.Focus()
            ButtonFlash(True) ' Flash the button.
        End If

        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

#End Region

#Region "OPT_ScreenType Events"

    Private Sub OPT_ScreenType_Standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ScreenType_Standard.CheckedChanged

        If EXE_Mode Then
            On Error Resume Next
        End If
        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        EnableControlsInContainer(Me, FRM_ScreenDimensions, True, True, True)

        ' Standard screens only allow a constant K, so the curve option is disabled and constant K
        ' is checked at the end.
        OPT_Loss_ResistanceCurve.Enabled = False
        TXT_Loss.Visible = True
        LBL_Loss.Visible = True
        ' The R/D box is enabled only for the perforated plate type (index 1), which is also the
        ' only type that needs R/D before UpdateLossValue computes K.
        If CMB_StandardTypeScreens.SelectedIndex = 1 Then ' Perforated Plate
            EnableTextBox(TXT_R_D, True, True, False)
            LBL_R_D.Enabled = True
        Else
            EnableTextBox(TXT_R_D, False, True, True)
            LBL_R_D.Enabled = False
        End If
        TXT_Loss.Text = ""
        CMB_StandardTypeScreens.Enabled = True
        Load_ScreenTypes()
        ' If constant K was not already checked, this raises its CheckedChanged handler, which
        ' rearranges the loss controls and resets the fit type.
        OPT_Loss_KConstant.Checked = True

        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    Private Sub OPT_ScreenType_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ScreenType_User.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If
        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        ' The screen-dimension controls are passed False as their first flag here, where the
        ' standard screen passes True.
        EnableControlsInContainer(Me, FRM_ScreenDimensions, False, True, True)

        OPT_Loss_ResistanceCurve.Enabled = True
        CMB_StandardTypeScreens.Enabled = False

        CMB_StandardTypeScreens.BindStart()
        CMB_StandardTypeScreens.BindEnd()
        ' This handler also runs when the user option is unchecked, so the loss box is enabled
        ' only while the user type is the checked one.
        If OPT_ScreenType_Standard.Checked Then
            TXT_Loss.Enabled = False
        ElseIf OPT_ScreenType_User.Checked Then
            TXT_Loss.Enabled = True
        End If

        ' Unlike the other option handlers, the highlight is toggled here whatever HighlightOn
        ' holds.
        ToggleHighlightTwice()
    End Sub

#End Region

#Region "mEditGrid Events"
    Private Sub mEditGrid_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        ' Grid menu commands do nothing unless automated sizing is in use; the menu is hidden
        ' before the command runs.
        If IsAutomatedSizingUsedAny() Then
            Cursor = Cursors.WaitCursor
            mEditGrid.Hide()

            ' Commands are matched by the clicked item's Name, so renaming a menu item breaks its
            ' case.
            Select Case e.ClickedItem.Name
                Case mPaste.Name
                    SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
                Case mClear.Name
                    ' Clear empties the grid, then reloads the headers for the current loss mode
                    ' ("K" for constant K, none for curves) and resizes the grid.
                    GRD_LossMultiplier.Clear()
                    If OPT_Loss_KConstant.Checked = True Then
                        SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                    Else
                        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                    End If
                    SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
                Case mImport.Name
                    SpecWindowImportMultipliers(GRD_LossMultiplier, 0, False)
                Case mCopy.Name
                    SpecWindowCopyMultipliers(GRD_LossMultiplier, False, False)
                Case mChangeMaxDataPoints.Name
                    ChangeMaxAllowedDataPoints(GRD_LossMultiplier, Me)
            End Select

            Cursor = Cursors.Default
        End If
    End Sub
#End Region

End Class
