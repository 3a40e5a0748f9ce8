' Backs part of the valve specification window: information buttons that show fixed help text, the
' hand-off of junction cost data to a cost dialog, optimization flags, edit gating and number
' checks for the loss-multiplier and transient grids, a timer that flashes BTN_Constants, and the
' reduced-port loss coefficient. The coefficient path starts in ConfigureRedPortLossModel, which
' reads line size, port size and angles into form fields. It then picks a branch from the
' port-type combo, optionally calls AbruptReduction to fix both angles at 180, and calls
' CalculateRedPortK, which fills the shared F1–F7 fields. Finally it copies one of F5, F6 or F7
' into K and shows it in TXT_Loss. UsePortAreaFlag must be set before CalculateRedPortK runs, and
' CalculateRedPortK clears it, so each area-based branch sets it again. ConfigOnly decides whether
' units come from the combo or from the stored junction.
Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining
    ''' <summary>
    ''' Holds the reduced-port size; it is read as a diameter or as an area depending on
    ''' LBL_PortDia's text, and CalculateRedPortK overwrites it with the line size when the port is
    ''' larger than the line.
    ''' </summary>
    Public WithEvents TXT_PortDia As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Uses Append to continue a paragraph and AppendLine to end one, so each pair of bare
    ''' AppendLine calls leaves a blank line between the three topics.
    ''' </summary>
    Private Sub BTN_CVInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MsgTxt As New System.Text.StringBuilder
        '
        MsgTxt.Append("Cv and xT as defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), Flow Equations for Sizing Control Valves,")
        MsgTxt.Append(" Approved August 27, 2012. Note that there are numerous other definitions of Cv")
        MsgTxt.Append(" for gas valves which yield different pressure drop predictions than ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        MsgTxt.Append(" Data for valve Kv, if defined according to ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), can be converted to Cv")
        MsgTxt.AppendLine(" by the following relationship: Kv = 0.865 * Cv")
        MsgTxt.AppendLine()
        MsgTxt.AppendLine()
        MsgTxt.Append("FL and FD are correction factors to Cv for non-turbulent flow, also defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        MsgTxt.Append(" If the flow is turbulent, FD and FL do not impact results.")
        MsgTxt.AppendLine()
        MsgTxt.AppendLine()
        MsgTxt.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        MsgTxt.Append(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
    End Sub
    ''' <summary>
    ''' Builds two short paragraphs and shows them through the form's shared message helper with an
    ''' information icon.
    ''' </summary>
    Private Sub BTN_FDInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MsgTxt As New System.Text.StringBuilder
        '
        MsgTxt.Append("FD is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        MsgTxt.AppendLine(" If this value is available from the manufacturer, the manufacturer value should be used.")
        MsgTxt.AppendLine()
        MsgTxt.AppendLine("If the flow is turbulent, FD does not impact results and is thus not needed.")
        ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
    End Sub
    Private Sub BTN_FLInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MsgTxt As New System.Text.StringBuilder
        '
        MsgTxt.Append("FL is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        MsgTxt.AppendLine(" If this value is available from the manufacturer, the manufacturer value should be used.")
        MsgTxt.AppendLine()
        MsgTxt.Append("If the flow is turbulent, FL does not impact results and is thus not needed.")
        ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
    End Sub
    ''' <summary>
    ''' Same message pattern as the other info buttons; the text covers the diameter field used for
    ''' area-change losses.
    ''' </summary>
    Private Sub BTN_IDInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim MsgTxt As New System.Text.StringBuilder
        '
        MsgTxt.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        MsgTxt.AppendLine(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD). If the pipe and valve diameters are the same this data will have no effect.")
        MsgTxt.AppendLine()
        MsgTxt.AppendLine("If area change losses are accounted for elsewhere, this field should be left blank.")
        ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
    End Sub
    ''' <summary>
    ''' Slot 0 of GlobalDeclarations.JctObj is a work slot shared with CostApplicationMgr_Form,
    ''' which is set up with index 0 and reads and edits that slot.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim res As DialogResult
        Dim MgrForm As CostApplicationMgr_Form
        '
        If CurrentJctIndex > 0 Then
            '// Use current junction data for the cost application form
            GlobalDeclarations.JctObj(0) = Nothing
            GlobalDeclarations.JctObj(0) = New JunctionCommon()
            GlobalDeclarations.JctObj(0).InitializeJctType(FormJctObj.JctType)
            GlobalDeclarations.JctObj(0).CopyMeFrom(FormJctObj, ComponentData.copyJctEnum.copyJctEverythingExceptNames)
        End If

        ' Changes are copied back into FormJctObj only on OK, so Cancel leaves the form's junction
        ' untouched; the dialog is disposed on both paths.
        MgrForm = New CostApplicationMgr_Form
        MgrForm.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)
        res = MgrForm.ShowDialog(Me)
        If res = System.Windows.Forms.DialogResult.OK Then
            '// Copy the new cost information
            FormJctObj.CopyMeFrom(GlobalDeclarations.JctObj(0), ComponentData.copyJctEnum.copyJctEverythingExceptNames)
            '// Update the display
            Junction_Mod.FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
        MgrForm.Dispose()
    End Sub
    ''' <summary>
    ''' Leaving the button stops the flash timer and restores the normal color, unless NumFlashes is
    ''' zero, in which case ButtonFlash returns at once.
    ''' </summary>
    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
        ButtonFlash(False)
    End Sub
    ''' <summary>
    ''' Maps the three cost radio buttons onto the valve's OptimizeFlag; if none is checked the flag
    ''' keeps its previous value.
    ''' </summary>
    Private Sub TransferOptimizationData()
        '
        If EXE_Mode Then On Error Resume Next
        With FormJctObj.JValve
            If OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = optimumEnum.optNotAnOption
            ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = optimumEnum.optCostReportOnly
            ElseIf OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = optimumEnum.optEverything
            End If
        End With
    End Sub
    ''' <summary>
    ''' Opens the cost summary as a modal dialog and disposes it as soon as it closes.
    ''' </summary>
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click
        Dim sumForm As CostSummary_Form
        sumForm = New CostSummary_Form
        sumForm.ShowDialog(Me)
        sumForm.Dispose()

    End Sub
    ''' <summary>
    ''' Each cost option passes its own pair of values (-1 and 0, 0 and 1, or 1 and 2) with the
    ''' number of selected constraints; if no option is checked, nothing is called.
    ''' </summary>
    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Call Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Call Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Call Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub
    ''' <summary>
    ''' Clearing the tracked row and column after an edit resets the focus position that other grid
    ''' code keeps.
    ''' </summary>
    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        '
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub
    ''' <summary>
    ''' Runs each time the grid prepares an editor, so every new editor control gets the mEditGrid
    ''' context menu.
    ''' </summary>
    Private Sub GRD_LossMultiplier_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid
    End Sub
    ''' <summary>
    ''' An empty cell is accepted without checks; text that is not a Double is rejected with a
    ''' message and the edit stays open.
    ''' </summary>
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        With GRD_LossMultiplier
            Dim Msg As String
            Dim varVal As Double
            '
            If Not String.IsNullOrEmpty(.EditText) Then
                If Not Double.TryParse(.EditText, varVal) Then
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                Else
                    Dim CheckFlag As Boolean = False
                    '
                    TXT_Check.Text = .EditText
                    Select Case eventArgs.Col
                        Case 1    '// Pipe diameter
                            CheckParameterMagnitude(TXT_Check, "Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag)
                        ' Columns 2, 4, 6 and 8 must be above zero; for example 0 is rejected
                        ' while 0.5 is accepted.
                        Case 2, 4, 6, 8
                            CheckParameterMagnitude(TXT_Check, "Multiplier", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag)
                        ' Column 3 is range-checked only when a Cv, Kv or K constant loss option
                        ' is selected; under other options any number passes.
                        Case 3
                            If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked Then
                                ' The column header in row 0 is passed as the parameter name, so
                                ' the message matches whatever the header currently says.
                                CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag)
                            End If
                        Case 5
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 5), 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag)
                        ' Column 7 must lie from 0 to 1 inclusive, so 1.2 is rejected and 1 is
                        ' accepted; columns not listed get no range check.
                        Case 7
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 7), 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, CheckFlag)
                        Case 9
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 9), 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag)
                    End Select
                    If CheckFlag Then
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            ' Reached for an empty cell or a number that passed its column's check.
            eventArgs.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Only the change to FlashColor is counted, so each flash takes two ticks; at 250 ms with
    ''' NumFlashes = 3, the button flashes three times over about 1.5 seconds, then the next tick
    ''' resets the count, stops the timer and restores the color.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        With BTN_Constants
            ' While the button is hidden, disabled or the form is loading, ticks change nothing
            ' and the timer keeps running.
            If .Visible = True And .Enabled = True And Not LoadFlag Then
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' A zero NumFlashes turns flashing off entirely, including the color reset in the else branch.
    ''' </summary>
    Private Sub ButtonFlash(ByRef State As Boolean)
        '
        If GeneralPref.NumFlashes = 0 Then Exit Sub
        ButtonFlashCount = 0
        With TIM_ButtonFlash
            ' Starts a 250 ms timer only when flashing is requested and the timer is not already
            ' running; any other call stops it and restores the normal color.
            If State = True And .Enabled = False Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_Constants.BackColor = System.Drawing.SystemColors.Control
            End If
        End With
    End Sub
    Private Sub BTN_GetNominalID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click
        Call Junction_Mod.GetNominalID(Me)
    End Sub
    ''' <summary>
    ''' The column pair (2, 3) is always passed; pairs (6, 7) and (8, 9) are added only for Cv or Kv
    ''' constant losses, which are the only options that use those columns.
    ''' </summary>
    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        '
        Junction_Mod.SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
        If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Then
            Junction_Mod.SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 6, 7)
            Junction_Mod.SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 8, 9)
        End If
    End Sub
    ''' <summary>
    ''' The header row and column are never editable; rows below 1 are always editable.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit
        '
        If e.Col < 1 OrElse e.Row < 1 Then
            e.Cancel = True
            Exit Sub
        End If
        ' When the transient starts by time, row 1 is editable only in columns above 2 and only
        ' when the closed special condition is selected; otherwise the whole of row 1 is open.
        If e.Row = 1 Then
            If OPT_StartTransient_Time.Checked Then
                If OPT_SpecialCondition_Closed.Checked Then
                    If e.Col > 2 Then
                    Else
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only column 0 is blocked here; unlike the first grid, row 0 can still be edited.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit
        '
        If e.Col < 1 Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Accepts an empty cell or any text that parses as a Double; no range is enforced for
    ''' transient values.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_TransientData_FirstTransient
            Dim Msg As String
            Dim varVal As Double
            '
            If Not String.IsNullOrEmpty(.EditText) Then
                If Not Double.TryParse(.EditText, varVal) Then
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same number check as the first transient grid, applied to the second grid's editor text.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_TransientData_SecondTransient
            Dim Msg As String
            Dim varVal As Double
            '
            If Not String.IsNullOrEmpty(.EditText) Then
                If Not Double.TryParse(.EditText, varVal) Then
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' ConfigOnly is kept in a form field so that CalculateRedPortK, which this method calls, reads
    ''' units from the stored junction instead of the combo when it is True.
    ''' </summary>
    Friend Sub ConfigureRedPortLossModel(Optional ByVal LocalConfigOnly As Object = False)
        ConfigOnly = LocalConfigOnly
        ' The base diameter is divided by 0.08333333, and port input is converted to feet and then
        ' divided by the same factor (squared for areas), so the port and line sizes share one
        ' unit before they are compared.
        varLineSize = GetBaseDiameter() / 0.08333333
        varLineArea = 3.1415927 * varLineSize ^ 2 / 4
        ' The label still reflects the previous model choice, because CalculateRedPortK rewrites
        ' it only later in this call.
        If LBL_PortDia.Text.Contains("Area") Then
            ' Converts an area back to an equivalent diameter with d = sqrt(4 * a / pi); an area
            ' of 3.1415927 in line units gives a diameter of 2.
            varRedPortDia = CSng((CSng(CommonNumbers.CSingle((TXT_PortDia.Text))) * Convert_To_Feet_Squared(CMB_RedPortUnits.Text) / 0.08333333 ^ 2 / 3.1415927 * 4) ^ 0.5)
        Else
            varRedPortDia = (CSng(CommonNumbers.CSingle((TXT_PortDia.Text))) * Convert_To_Feet(CMB_RedPortUnits.Text) / 0.08333333)
        End If



        varInletAngle = CommonNumbers.CSingle((TXT_InletAngle.Text)) '// Degrees
        varOutletAngle = CommonNumbers.CSingle((TXT_OutletAngle.Text)) '// Degrees

        ' The line size passes through CStr and CommonNumbers.CSingle before reaching
        ' Junction_Mod.f_t; the result is stored in ft and later scaled by the K_Multi argument.
        ft = Junction_Mod.f_t(CommonNumbers.CSingle(CStr(varLineSize)))
        '
        If CHK_AngleSame.CheckState = System.Windows.Forms.CheckState.Checked Then
            varOutletAngle = CommonNumbers.CSingle((TXT_InletAngle.Text))
        End If
        '
        Select Case CMB_RedPortType.RENVEVIAListSelectedValue
            Case 0
                AbruptReduction()
                CalculateRedPortK(8)
                K = F6
            ' Types 1 and 15 keep the user's angles: below 45 degrees the result is F5, otherwise
            ' F6; for example an inlet angle of 30 gives F5.
            Case 1
                CalculateRedPortK(8)
                If varInletAngle < 45 Then
                    K = F5
                Else
                    K = F6
                End If
            Case 2, 3
                AbruptReduction()
                CalculateRedPortK(340)
                K = F7
            Case 4
                AbruptReduction()
                CalculateRedPortK(150)
                K = F7
            Case 5
                AbruptReduction()
                CalculateRedPortK(55)
                K = F7
            Case 6
                AbruptReduction()
                CalculateRedPortK(55)
                K = F7
            Case 7
                AbruptReduction()
                CalculateRedPortK(600)
                K = F7
            Case 8
                AbruptReduction()
                CalculateRedPortK(55)
                K = F7
            Case 9
                AbruptReduction()
                CalculateRedPortK(400)
                K = F7
            Case 10
                AbruptReduction()
                CalculateRedPortK(200)
                K = F7
            Case 11
                AbruptReduction()
                CalculateRedPortK(300)
                K = F7
            Case 12
                AbruptReduction()
                CalculateRedPortK(350)
                K = F7
            Case 13
                AbruptReduction()
                CalculateRedPortK(55)
                K = F7
            Case 14
                AbruptReduction()
                CalculateRedPortK(55)
                K = F7
            Case 15
                CalculateRedPortK(3)
                If varInletAngle < 45 Then
                    K = F5
                Else
                    K = F6
                End If
            ' Types 16 to 18 read TXT_PortDia as an area; the flag must be set before each call
            ' because CalculateRedPortK clears it.
            Case 16
                UsePortAreaFlag = True
                AbruptReduction()
                CalculateRedPortK(18)
                K = F6
            Case 17
                UsePortAreaFlag = True
                AbruptReduction()
                CalculateRedPortK(30)
                K = F6
            Case 18
                UsePortAreaFlag = True
                AbruptReduction()
                CalculateRedPortK(90)
                K = F6
        End Select
        '
        If HighlightOn Then ToggleHighlightTwice()
        ' A zero result, which CalculateRedPortK returns for invalid or oversized ports, leaves
        ' the loss box blank instead of showing 0.
        If K > 0 Then
            TXT_Loss.Text = RoundNumber(K, 0, 4)
        Else
            TXT_Loss.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Setting both angles to 180 makes sin(angle / 2) equal 1 in CalculateRedPortK, and disabling
    ''' the check box keeps the outlet angle tied to the inlet angle.
    ''' </summary>
    Friend Sub AbruptReduction()
        '
        varInletAngle = 180
        varOutletAngle = 180
        EnableTextBox(TXT_InletAngle, False, True, True)
        TXT_InletAngle.Text = "180"
        CHK_AngleSame.Checked = True
        CHK_AngleSame.Enabled = False
    End Sub
    ''' <summary>
    ''' Clears both angle boxes and unlocks the inlet angle and the check box, undoing what
    ''' AbruptReduction locks.
    ''' </summary>
    Friend Sub SymetricReduction()
        '
        TXT_InletAngle.Text = ""
        EnableTextBox(TXT_InletAngle, True, True, False)
        TXT_OutletAngle.Text = ""
        CHK_AngleSame.Checked = True
        CHK_AngleSame.Enabled = True
    End Sub
    Friend Sub CalculateRedPortK(ByVal K_Multi As Single)
        Dim varUnits1 As String
        Dim varUnits2 As String
        '
        If ConfigOnly = False Then
            varUnits1 = CMB_RedPortUnits.Text
        Else
            varUnits1 = FormJctObj.JValve.RedPortUnits
        End If
        varUnits2 = varUnits1
        If UsePortAreaFlag Then
            Units_Mod.Load_Area_Units(CMB_RedPortUnits)
            LBL_PortDia.Text = "Port Area (a1)"
            CMB_RedPortUnits.RENVEVIAListSetSelectedItem(varUnits2, True)
        Else
            Units_Mod.Load_Diameter_Units(CMB_RedPortUnits)
            LBL_PortDia.Text = "Port Diameter (d1)"
            CMB_RedPortUnits.RENVEVIAListSetSelectedItem(varUnits2, True)
            ' Only the diameter branch recomputes the port size after the reload; the area branch
            ' keeps the value ConfigureRedPortLossModel derived.
            varRedPortDia = (CSng(CommonNumbers.CSingle((TXT_PortDia.Text))) * Convert_To_Feet(CMB_RedPortUnits.Text) / 0.08333333)
        End If
        UsePortAreaFlag = False
        ' A port larger than the line zeroes F5 to F7; the message and the reset of the port box
        ' are skipped when the line size is negative, meaning no lines are defined yet.
        If (varRedPortDia > varLineSize) Then
            If varLineSize < 0 Then
                '// Lines have not yet been defined, do not report error message
            Else
                Dim msgText As String = "The port size must be smaller than the line size."
                ShowMessage(msgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                If LBL_PortDia.Text.Contains("Area") Then
                    ' Writes the line size back in the port's units, cut (not rounded) to three
                    ' decimals; for example 4.12345 becomes 4.123.
                    TXT_PortDia.Text = CStr((System.Math.Truncate(varLineArea * 0.08333333 ^ 2 / Convert_To_Feet_Squared(CMB_RedPortUnits.Text) * 1000) / 1000)) '// converted to port diameter
                Else
                    TXT_PortDia.Text = CStr((System.Math.Truncate(varLineSize * 0.08333333 / Convert_To_Feet(CMB_RedPortUnits.Text) * 1000) / 1000)) '// converted to port diameter
                End If
                TXT_PortDia.Focus()
            End If
            F5 = 0
            F6 = 0
            F7 = 0
        ElseIf (varLineSize * varRedPortDia * varInletAngle * varOutletAngle <= 0) Then
            F5 = 0
            F6 = 0
            F7 = 0
        Else
            ' For an area, Beta is the square root of the port-to-line area ratio; for a diameter
            ' it is the plain diameter ratio.
            If LBL_PortDia.Text.Contains("Area") Then
                varRedPortArea = (CSng(CommonNumbers.CSingle((TXT_PortDia.Text))) * Convert_To_Feet_Squared(CMB_RedPortUnits.Text) / 0.08333333 ^ 2)
                Beta2 = CSng(varRedPortArea / varLineArea)
                Beta = CSng(CommonNumbers.Sqrt(Beta2))
            Else
                Beta = varRedPortDia / varLineSize
            End If
            ' Worked example: a port of 2 and a line of 4 give Beta 0.5 and Beta^4 0.0625; with
            ' both angles at 180, F2 = 0.5 * 0.75 / 0.0625 = 6 and F4 = 0.5625 / 0.0625 = 9, so F7
            ' = 16 * K1 + 0.5 * 15 = 16 * K1 + 7.5.
            K1 = K_Multi * ft
            F1 = CSng((0.8 * System.Math.Sin(varInletAngle / 2 * 3.1415927 / 180) * (1 - Beta ^ 2)) / Beta ^ 4)
            F2 = CSng((0.5 * (1 - Beta ^ 2) * CommonNumbers.Sqrt(System.Math.Sin(varInletAngle / 2 * 3.1415927 / 180))) / Beta ^ 4)
            F3 = CSng((2.6 * System.Math.Sin(varOutletAngle / 2 * 3.1415927 / 180) * (1 - Beta ^ 2) ^ 2) / Beta ^ 4)
            F4 = CSng(((1 - Beta ^ 2) ^ 2) / Beta ^ 4)
            F5 = CSng((K1 / (Beta ^ 4)) + F1 + F3)
            F6 = CSng((K1 / (Beta ^ 4)) + F2 + F4)
            F7 = CSng((K1 / (Beta ^ 4)) + (Beta * (F2 + F4)))
        End If
    End Sub
End Class
