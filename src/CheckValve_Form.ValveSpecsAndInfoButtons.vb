' Event handlers for the check valve specification form. They check the spring torque and swing
' angle boxes when focus leaves them, run one shared grid-editing menu against whichever grid is
' showing on the selected tab, and plot the Cv vs theta grid. They also switch panels and controls
' to match the chosen options and show fixed information text or help topics. The handlers read
' and write form controls and the FormJctObj junction. The cost handler copies FormJctObj into
' slot 0 of JctObj before opening the cost dialog and copies it back only when the dialog returns
' OK. Option Compare Text makes string comparisons in this file case-insensitive, including the
' menu item name match.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text
Imports ARRSysModule
Imports ARRTypesModule
Imports C1.Win.C1FlexGrid.Classic
Imports Arrow_CostEvalForm_Dll
Imports Arrow_CostEventForm_Dll
Imports RENVEVIAControls
Imports RENVEVIAValueTypes
Imports ARRSharedModule

Partial Friend Class CheckValve_Form
    Inherits Form

#Region "  Local Specification Parameters (diamCv)"

    ''' <summary>
    ''' Checks the spring torque when focus leaves its box. An empty box is ignored. The value is
    ''' first snapped to zero, and then checked against the spring constant, so the second check
    ''' always sees the snapped text.
    ''' </summary>
    Private Sub TXT_ValveClosedTorque_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_ValveClosedTorque.Leave
        Dim strMsg As String
        If Not String.IsNullOrEmpty(TXT_ValveClosedTorque.Text) Then
            ' Anything at or below 1e-6 becomes "0.0". For example, "0.0000004" or "-3" both
            ' become "0.0", so tiny and negative entries are stored as zero.
            If CSingle(TXT_ValveClosedTorque.Text) <= 0.000001 Then TXT_ValveClosedTorque.Text = "0.0"

            ' A spring constant under 1e-6 counts as zero, and torque is then required to be zero
            ' too. For example, spring 0 with torque 2.5 shows the message, while spring 0 with
            ' torque "0.0" passes. VB And evaluates both sides, so both boxes are always
            ' converted.
            If CSingle(TXT_SpringConstant.Text) < 0.000001 And CSingle(TXT_ValveClosedTorque.Text) > 0.000001 Then
                strMsg = "If the Spring Constant is zero, then the Spring Torque With Valve Closed must also be zero."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_ValveClosedTorque
                    ' Focus is returned and the whole text is selected only when the box can take
                    ' input, so the user can type straight over the rejected value.
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If

            If CSingle(TXT_ValveClosedTorque.Text) < 0 Then
                strMsg = "Spring torque when valve is closed must be greater than or equal to zero."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_ValveClosedTorque
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the fully-open angle when focus leaves its box. It runs two independent checks: a 0
    ''' to 90 range check, then an ordering check against the fully-closed angle. Both messages can
    ''' appear in one leave. For example, open 95 with closed 60 fails both.
    ''' </summary>
    Private Sub TXT_FullyOpenAngle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FullyOpenAngle.Leave
        Dim strMsg As String
        If Not String.IsNullOrEmpty(TXT_FullyOpenAngle.Text) Then
            ' The range is inclusive. Both 0 and 90 are accepted, while -1 or 90.5 are rejected.
            If CSingle(TXT_FullyOpenAngle.Text) < 0 Or CSingle(TXT_FullyOpenAngle.Text) > 90 Then
                strMsg = "Angle when fully open must be greater than or equal to zero, and less than or equal to 90."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_FullyOpenAngle
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

        ' The ordering check runs only when both angle boxes hold text. Because it also runs after
        ' a failed range check, one bad entry can raise two messages.
        If Not String.IsNullOrEmpty(TXT_FullyOpenAngle.Text) And
           Not String.IsNullOrEmpty(TXT_FullyClosedAngle.Text) Then
            ' The open angle must be strictly below the closed angle. Open 30 with closed 30 is
            ' rejected, while open 29.9 with closed 30 passes.
            If CSingle(TXT_FullyOpenAngle.Text) >= CSingle(TXT_FullyClosedAngle.Text) Then
                strMsg = "Angle when fully open must be less than Angle when fully closed."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_FullyOpenAngle
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the fully-open check for the fully-closed angle. Whichever of the two boxes the
    ''' user leaves last reports an ordering conflict, and focus goes back to that box.
    ''' </summary>
    Private Sub TXT_FullyClosedAngle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FullyClosedAngle.Leave
        Dim strMsg As String
        If Not String.IsNullOrEmpty(TXT_FullyClosedAngle.Text) Then
            If CSingle(TXT_FullyClosedAngle.Text) < 0 Or CSingle(TXT_FullyClosedAngle.Text) > 90 Then
                strMsg = "Angle when fully closed must be greater than or equal to zero, and less than or equal to 90."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_FullyClosedAngle
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If
        If Not String.IsNullOrEmpty(TXT_FullyOpenAngle.Text) And
           Not String.IsNullOrEmpty(TXT_FullyClosedAngle.Text) Then
            If CSingle(TXT_FullyOpenAngle.Text) >= CSingle(TXT_FullyClosedAngle.Text) Then
                ' Same strict test as the open-angle handler, with the message worded from the
                ' closed angle's side. Equal angles fail here too.
                strMsg = "Angle when fully closed must be greater than Angle when fully open."
                ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                With TXT_FullyClosedAngle
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The shared edit menu also carries the items mAddTime and mCvVsTime, which are hidden for
    ''' this grid. The menu opens at the button's left edge, one button-height down, so it drops
    ''' just below the button.
    ''' </summary>
    Private Sub BTN_EditCvThetaGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditCvThetaGrid.Click
        mAddTime.Visible = False
        mCvVsTime.Visible = False
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Runs the chosen edit-menu command against one grid. The target grid and its type come from
    ''' the selected tab and from which panel or grid is visible. The type only affects how headers
    ''' are rebuilt after a Clear.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Dim GRD_EditedGrid As C1FlexGridClassic
        Dim GRD_EditedGridType As meditGridTypeEnum

        Me.Cursor = Cursors.WaitCursor

        ' On the valve model tab, a visible curve panel means the loss multiplier grid is the
        ' target; otherwise it is the Cv vs theta grid. On the transient tab, the opening grid is
        ' used when visible, else the closing grid. Both transient grids share one type.
        If TAB_Specs.SelectedTab Is TAB_ValveModel Then
            If CType(TAB_Curve, Control).Visible Then
                GRD_EditedGrid = GRD_LossMultiplier
                GRD_EditedGridType = meditGridTypeEnum.meditGridTypeMultipliers
            Else
                GRD_EditedGrid = GRD_CvVsTheta
                GRD_EditedGridType = meditGridTypeEnum.meditGridTypeCvTheta
            End If
        ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
            If CType(GRD_TransientData_OpeningTransient, Control).Visible Then
                GRD_EditedGrid = GRD_TransientData_OpeningTransient
                GRD_EditedGridType = meditGridTypeEnum.meditGridTypeOpenClosing
            Else
                GRD_EditedGrid = GRD_TransientData_ClosingTransient
                GRD_EditedGridType = meditGridTypeEnum.meditGridTypeOpenClosing
            End If
        End If

        ' The menu is hidden before the command runs, so it does not stay open over any dialog the
        ' command opens.
        mEditGrid.Hide()

        ' Items are matched by control name rather than by reference. Under Option Compare Text
        ' the match ignores case.
        Select Case e.ClickedItem.Name
            Case mPaste.Name 'Paste multipliers
                SpecWindowPasteMultipliers(GRD_EditedGrid, False)

            Case mClear.Name 'Clear Multiplier grid
                ' Clearing removes cell content only. The grid's header text is then reloaded by
                ' the branch that matches the grid type.
                CType(GRD_EditedGrid, C1.Win.C1FlexGrid.C1FlexGridBase).Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                If GRD_EditedGridType = meditGridTypeEnum.meditGridTypeMultipliers Then
                    ' Multiplier headers are rebuilt from the loss option. The Cv option passes
                    ' extra settings to the header loader. The Kv and K constant options pass only
                    ' their label. With no loss option checked, an empty label is passed and the
                    ' label is switched off.
                    If (TAB_Specs.SelectedTab Is TAB_ValveModel) Then
                        If OPT_Loss_Cv.Checked Then
                            SpecWindowLoadMultiplierHeaders(Me, True, "Cv", True, True, True, 8)
                        ElseIf OPT_Loss_KvConstant.Checked Then
                            SpecWindowLoadMultiplierHeaders(Me, True, "Kv", True, False, False, 0)
                        ElseIf OPT_Loss_KConstant.Checked Then
                            SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                        Else
                            SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                        End If

                        ' The grid is resized after its headers are rebuilt, so the new column
                        ' headings are measured.
                        SizeGridGeneric(GRD_EditedGrid, 10, 0, False, False)
                    End If

                ElseIf GRD_EditedGridType = meditGridTypeEnum.meditGridTypeCvTheta Then
                    LoadValveCvDataGridHeaders()

                ElseIf GRD_EditedGridType = meditGridTypeEnum.meditGridTypeOpenClosing Then
                    LoadTransientGridHeaders()

                End If

            Case mImport.Name
                SpecWindowImportMultipliers(GRD_EditedGrid, 0, False)

            Case mCopy.Name 'Copy data in multiplier grid to clipboard
                SpecWindowCopyMultipliers(GRD_EditedGrid, False, False)

            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(GRD_EditedGrid, Me)

        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clicking the picture forwards to the button's handler and passes the button as sender. That
    ''' handler casts the sender to Button and anchors the menu to it.
    ''' </summary>
    Private Sub PIC_CvThetaButton_Click(sender As Object, e As EventArgs) Handles PIC_CvThetaButton.Click
        BTN_EditCvThetaGrid_Click(BTN_EditCvThetaGrid, New EventArgs)
    End Sub

    ''' <summary>
    ''' Builds a one-curve data set from the Cv vs theta grid and shows it in a quick graph. Theta
    ''' from column 1 is the X value, and the value in column 2 is Y.
    ''' </summary>
    Private Sub BTN_ShowCVThetaGraph_Click(sender As Object, e As EventArgs) Handles BTN_ShowCVThetaGraph.Click

        Dim RawTempData() As Single
        Dim temprow As Integer
        Dim tempcol As Integer
        Dim col As Integer
        Dim RawDataGraph(1) As RawDataSet

        ' Index 2 is the only slot filled and read, because iLastCol limits the column loop to
        ' column 2.
        ReDim RawTempData(2)

        RawDataGraph(1) = New RawDataSet
        With RawDataGraph(1)
            Call .ResetNumYGroups(1)

            ' X units follow the user's preferred unit setting, while Y is unitless.
            .XUnits = ParameterData.PreferredUnits(24)
            .YUnits(1) = "None"
        End With

        Dim iLastCol As Integer = 2

        With GRD_CvVsTheta
            ' Row 0 is the header, so reading starts at row 1. A row is plotted only if its theta
            ' cell is numeric.
            For temprow = 1 To .Rows - 1
                If IsNumeric(.TextMatrix(temprow, 1)) Then

                    For tempcol = 2 To iLastCol
                        If IsNumeric(.TextMatrix(temprow, tempcol)) Then
                            RawTempData(tempcol) = CSingle(.TextMatrix(temprow, tempcol))
                        Else
                            ' A non-numeric value cell is plotted as the special output flag value
                            ' instead of being skipped. For example, a row with theta 40 and a
                            ' blank Cv still adds a point at X=40.
                            RawTempData(tempcol) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)))
                        End If
                    Next tempcol

                    ' In EXE mode, errors from adding a point are skipped. The resume-next
                    ' handling stays active for the rest of this procedure.
                    If EXE_Mode Then On Error Resume Next
                    col = RawDataGraph(1).AddXYData(CSingle(.TextMatrix(temprow, 1)), RawTempData(2), 1, -2, False)
                End If
            Next temprow
        End With

        ' The graph is shown only for the Cv or Kv constant option, with the Y label set to match.
        ' The title carries the junction number, for example "Junction J12". For other options the
        ' data set is built but not displayed.
        If OPT_Loss_Cv.Checked Then
            Call DisplayQuickGraphData(Me, RawDataGraph(1), "Θ", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 0, , , , , , 100000)
        ElseIf OPT_Loss_KvConstant.Checked Then
            Call DisplayQuickGraphData(Me, RawDataGraph(1), "Θ", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 0, , , , , , 100000)
        End If
    End Sub

    ''' <summary>
    ''' Reacts only while the decelerate inertia option is checked. Selection index 13 shows the
    ''' valve Cv data frame and hides the dynamic performance picture and the Thorley reference
    ''' label. Any other index does the opposite.
    ''' </summary>
    Private Sub CMB_DynPerformance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_DynPerformance.SelectedIndexChanged
        If OPT_Inertia_Decelerate.Checked Then
            With CMB_DynPerformance
                Select Case .SelectedIndex
                    Case 13
                        PIC_DynamicPerf.Visible = False
                        LBL_ThorleyReference.Visible = False
                        FRM_ValveCvData.Visible = True
                    Case Else
                        PIC_DynamicPerf.Visible = True
                        LBL_ThorleyReference.Visible = True
                        FRM_ValveCvData.Visible = False
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows a fixed description of the check valve model options in an information box.
    ''' </summary>
    Private Sub BTN_Inertia_Info_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Inertia_Info.Click
        Dim st As New StringBuilder
        Dim strMsg As String

        st.AppendLine("Check Valve Models Without Inertia:")
        st.AppendLine()
        st.AppendLine(" Traditional:")
        st.AppendLine("  The Traditional check valve model opens and closes")
        st.AppendLine("  based on user-defined values for velocity to close")
        st.AppendLine("  and delta pressure to reopen. Unless a Cv vs. Time")
        st.AppendLine("  transient is defined, the valve opens and closes")
        st.AppendLine("  instantaneously.")
        st.AppendLine()
        st.AppendLine(" Single Closure Based on Fluid Deceleration (No Reopen):")
        st.AppendLine("  This model attempts to predict, and use the maximum reverse")
        st.AppendLine("  velocity at which the valve will close, based on experimental")
        st.AppendLine("  predictions involving fluid deceleration and various check")
        st.AppendLine("  valve types found in:")
        st.AppendLine("    Thorley, A.R.D. , ""Fluid Transients In Pipeline Systems"",")
        st.AppendLine("    D&L George, Ltd., Copyright 1991, Pp. 241-243.")
        st.AppendLine("  Only one valve in the system may use this option, and once")
        st.AppendLine("  the valve closes, it will not reopen.")
        st.AppendLine()
        st.AppendLine(" Check Valve Models With Inertia:")
        st.AppendLine()
        st.AppendLine(" Swing Check:")
        st.AppendLine("  This model is based on work published in:")
        st.AppendLine("    Wylie and Steeter, ""Fluid Transients in Systems"", ")
        st.AppendLine("    Prentice-Hall, Inc., Copyright 1993, Pp.134-135.")
        st.AppendLine("  This model uses a torque balance to estimate the valve")
        st.AppendLine("  rate and position over time.")

        strMsg = st.ToString

        ShowMessage(strMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the option is unchecked, so the guard acts only on selection.
    ''' Choosing horizontal blanks and disables the custom angle.
    ''' </summary>
    Private Sub OPT_ValveOrientation_Horizontal_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ValveOrientation_Horizontal.CheckedChanged
        If OPT_ValveOrientation_Horizontal.Checked Then
            CMB_ValveOrientationAngle.Text = ""
            CMB_ValveOrientationAngle.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same as the horizontal case: a vertical orientation needs no custom angle, so the angle box
    ''' is blanked and locked.
    ''' </summary>
    Private Sub OPT_ValveOrientation_Vertical_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ValveOrientation_Vertical.CheckedChanged
        If OPT_ValveOrientation_Vertical.Checked Then
            CMB_ValveOrientationAngle.Text = ""
            CMB_ValveOrientationAngle.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enabling a custom angle reloads the angle stored on the junction's check valve data. Text
    ''' typed earlier that was not saved there is replaced.
    ''' </summary>
    Private Sub OPT_ValveOrientation_SpecifyAngle_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ValveOrientation_SpecifyAngle.CheckedChanged
        If OPT_ValveOrientation_SpecifyAngle.Checked Then
            CMB_ValveOrientationAngle.Text = CStr(FormJctObj.JCheckValve.ValveOrientationAngle)
            CMB_ValveOrientationAngle.Enabled = True
        End If
    End Sub

    Private Sub BTN_Help_SwingCheckInertia_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help_SwingCheckInertia.Click
        HelpLinks(HelpEnum.Estimating_Swing_Check_Valve_Inertia).OpenHelpFile()
    End Sub

    Private Sub BTN_Help_SubmergedWeight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help_SubmergedWeight.Click
        HelpLinks(HelpEnum.Estimating_Swing_Check_Valve_Submerged_Weight).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Opens the valve guide dialog and copies its FD, FL and xT results into the form. In EXE
    ''' mode, errors inside this procedure are skipped.
    ''' </summary>
    Private Sub BTN_CVGuide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CVGuide.Click
        Dim CVGuide As ValveXtGuide_Form

        If EXE_Mode Then On Error Resume Next

        CVGuide = New ValveXtGuide_Form
        CVGuide.ShowDialog(Me)

        ' On Cancel the dialog is disposed and the three boxes keep their current text.
        If CVGuide.DialogResult = DialogResult.Cancel Then
            CVGuide.Dispose()
            Exit Sub
        End If

        ' The boxes are blanked first, so any guide result that is not positive leaves its box
        ' empty rather than stale. For example, FD 0.9, FL 0 and XT 0.7 fill FD and xT and leave
        ' FL blank.
        TXT_FD.Text = ""
        TXT_xt.Text = ""
        TXT_FL.Text = ""

        If CVGuide.FD > 0 Then TXT_FD.Text = ToSTR(CVGuide.FD)
        If CVGuide.FL > 0 Then TXT_FL.Text = ToSTR(CVGuide.FL)
        If CVGuide.XT > 0 Then TXT_xt.Text = ToSTR(CVGuide.XT)
        CVGuide.Dispose()

    End Sub

    ''' <summary>
    ''' Shows fixed text on Cv, xT, FL, FD and valve inner diameter. The MsgBoxStyle values are
    ''' converted to integers for the ShowMessage call.
    ''' </summary>
    Private Sub BTN_CVInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CVInfo.Click
        Dim st As New StringBuilder
        Dim strTitle As String
        Dim intButtons As Integer
        Dim intIcon As Integer

        st.Append("Cv and xT as defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), Flow Equations for Sizing Control Valves, ")
        st.Append(" Approved August 27, 2012. Note that there are numerous other definitions of Cv")
        st.Append(" for gas valves which yield different pressure drop predictions than ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        st.Append(" Data for valve Kv, if defined according to ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), can be converted to Cv")
        st.Append(" by the following relationship: Kv = 0.865 * Cv")
        st.AppendLine()
        st.AppendLine()
        st.Append("FL and FD are correction factors to Cv for non-turbulent flow, also defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        st.Append(" If the flow is turbulent, FD and FL do not impact results.")
        st.AppendLine()
        st.AppendLine()
        st.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        st.Append(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")

        strTitle = st.ToString
        intButtons = CInt(MsgBoxStyle.OkOnly)
        intIcon = CInt(MsgBoxStyle.Information)

        ShowMessage(strTitle, intButtons, intIcon, Me)

    End Sub

    ''' <summary>
    ''' Opens the same shared edit menu as the Cv vs theta button. The menu handler then picks the
    ''' loss multiplier grid when the curve panel is visible.
    ''' </summary>
    Private Sub BTN_EditLossGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditLossGrid.Click
        mAddTime.Visible = False
        mCvVsTime.Visible = False
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_FDInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FDInfo.Click
        Dim st As New StringBuilder
        Dim intButtons As Integer
        Dim intIcon As Integer

        st.Append("FD is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        st.Append(" If this value is available from the manufacturer, the manufacturer value should be used.")
        st.AppendLine()
        st.AppendLine()
        st.Append("If the flow is turbulent, FD does not impact results and is thus not needed.")

        intButtons = CInt(MsgBoxStyle.OkOnly)
        intIcon = CInt(MsgBoxStyle.Information)

        ' The StringBuilder is passed to ShowMessage directly, without calling ToString as the
        ' other information handlers do.
        ShowMessage(st, intButtons, intIcon, Me)

    End Sub

    Private Sub BTN_FLInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FLInfo.Click
        Dim st As New StringBuilder
        Dim intButtons As Integer
        Dim intIcon As Integer

        st.Append("FL is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        st.Append(" If this value is available from the manufacturer, the manufacturer value should be used.")
        st.AppendLine()
        st.AppendLine()
        st.Append("If the flow is turbulent, FL does not impact results and is thus not needed.")

        intButtons = CInt(MsgBoxStyle.OkOnly)
        intIcon = CInt(MsgBoxStyle.Information)

        ShowMessage(st, intButtons, intIcon, Me)

    End Sub

    Private Sub BTN_GetNominalID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

    Private Sub BTN_IDInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_IDInfo.Click
        Dim st As New StringBuilder
        Dim strTitle As String
        Dim intButtons As Integer
        Dim intIcon As Integer

        st.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        st.Append(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD). If the pipe and valve diameters are the same")
        st.Append(" this data will have no effect.")
        st.AppendLine()
        st.AppendLine()
        st.Append("If area change losses are accounted for elsewhere, this field should be left blank.")

        strTitle = st.ToString
        intButtons = CInt(MsgBoxStyle.OkOnly)
        intIcon = CInt(MsgBoxStyle.Information)

        ShowMessage(strTitle, intButtons, intIcon, Me)

    End Sub

    ''' <summary>
    ''' Always scales multiplier columns 2 and 3 by diameter. The further column pairs 6-7 and 8-9
    ''' are scaled only when the Kv constant option is checked; the condition depends on that option
    ''' alone.
    ''' </summary>
    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
        If OPT_Loss_KvConstant.Checked Or False Then
            SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 6, 7)
            SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 8, 9)
        End If
    End Sub


    ''' <summary>
    ''' Opens the cost manager for junction slot 0. When a junction is being edited (CurrentJctIndex
    ''' above 0), slot 0 is first replaced by a fresh junction of the same type, filled from the
    ''' form's working copy. This lets the dialog, which is set up for index 0, see unsaved edits.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim dlRslt As DialogResult
        Dim CostAppObj As CostApplicationMgr_Form

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostAppObj = New CostApplicationMgr_Form
        CostAppObj.SetupForm(objtypesEnum.objtypeJct, 0)

        dlRslt = CostAppObj.ShowDialog(Me)

        ' Only an OK result copies slot 0 back into the form's junction and refreshes the cost
        ' list. Any other result leaves the form's data as it was.
        If dlRslt = Windows.Forms.DialogResult.OK Then
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
        CostAppObj.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the cost summary dialog modally and disposes it when it closes.
    ''' </summary>
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim CostSumObj As CostSummary_Form

        CostSumObj = New CostSummary_Form
        CostSumObj.ShowDialog(Me)
        CostSumObj.Dispose()

    End Sub


    Private Sub BTN_UpdateGraph_Click(sender As Object, e As EventArgs) Handles BTN_UpdateGraph.Click

        ' The typed maximum axis value is stored on the junction before redrawing, because the
        ' curve display reads its settings from FormJctObj.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text)

        Call DisplaySpecWinCurveData(Me, FormJctObj, 0)

    End Sub


    ''' <summary>
    ''' Links the outlet elevation box to the "same elevation" check box. The Indeterminate state
    ''' changes no control, but validation still runs for every state change.
    ''' </summary>
    Private Sub CHK_ElevationSame_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        Select Case CHK_ElevationSame.CheckState
            Case CheckState.Checked
                TXT_ElevationOut.Enabled = False
                ' When checked, the box takes the form's cursor and background so it looks
                ' inactive, and its text is cleared.
                TXT_ElevationOut.Cursor = Cursor
                TXT_ElevationOut.BackColor = Me.BackColor
                TXT_ElevationOut.Text = ""
            Case CheckState.Unchecked
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                ' When unchecked, the outlet elevation is seeded from the inlet elevation. For
                ' example, an inlet of 12.5 starts the outlet at 12.5 for the user to edit.
                TXT_ElevationOut.Text = TXT_Elevation.Text
                With TXT_ElevationOut
                    If .Enabled = True And .Visible = True Then .Focus()
                End With
        End Select

        ' Input validation is re-run after either branch, so checks that depend on the outlet
        ' elevation reflect its new state.
        ValidateControlInputs()

    End Sub


    ''' <summary>
    ''' A double-click on the graph redraws it through the update button's handler, but only while
    ''' that button is enabled, so the same axis value rules apply.
    ''' </summary>
    Private Sub GRA_Curve_DoubleClick(sender As Object, e As EventArgs) Handles GRA_Curve.DoubleClick

        If BTN_UpdateGraph.Enabled = True Then BTN_UpdateGraph_Click(BTN_UpdateGraph, New System.EventArgs())
    End Sub

#End Region

End Class
