' Event handlers for the bend junction form: they lay out the loss inputs for the chosen bend
' type, keep the sizing tab in step with the include-cost options and the selected constraints,
' and move to or describe connected pipes. Each bend-type handler returns at once when its option
' is being unchecked, so only the newly checked option does the layout work. Most of them run
' ChkCustomVal only when LoadFlag is False, then reposition the R/D and K controls relative to
' FRM_BaseAreaType, redraw through ChangeGraphic and refresh the highlight. Option Compare Text
' makes string comparisons here, such as the "None" checks, case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinOptimization

    ''' <summary>
    ''' Hands the loss multiplier grid to the shared scaling routine with the fixed arguments
    ''' "diameter", 2 and 3.
    ''' </summary>
    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
    End Sub
    ''' <summary>
    ''' Selects the whole constraint list, then recomputes the sizing tab's optimization state from
    ''' the new selection count.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' ListSelect is given mode -1 here; the Invert handler passes 1 and the None handler
        ' passes 0, all with True as the last argument.
        Call ListSelect(-1, LST_Constraints, True)

        ' The include-cost options are tested in a fixed order and the first checked one wins:
        ' DoNotInclude passes (-1, 0), CostReportOnly passes (0, 1) and All passes (1, 2), each
        ' with the selected constraint count. If no option is checked, CheckOptimizationOnTab is
        ' not called. For example, with All checked and 3 constraints selected, the call is
        ' CheckOptimizationOnTab(TAB_Sizing, 1, 2, 3).
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Inverts the constraint selection, then recomputes the optimization state with the same
    ''' include-cost dispatch used by the other selection buttons.
    ''' </summary>
    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        Call ListSelect(1, LST_Constraints, True)

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the constraint selection. With CostReportOnly checked, the call becomes
    ''' CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0).
    ''' </summary>
    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        Call ListSelect(0, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' "None" means no pipe is connected, so nothing happens. Otherwise the label text is read as a
    ''' pipe tag and turned into an index.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        ' JumpToPipeIndex must be set before BTN_Jump_Click runs, because the jump handler is
        ' called directly and works from this shared field rather than from its event arguments.
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))

        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Mirrors the downstream handler. It jumps to the upstream pipe whose tag is shown in the
    ''' label.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Fires both when the 90-degree option is checked and when it is unchecked. The control resets
    ''' and the redraw happen in both cases, but the loss is recomputed only when the option is
    ''' checked.
    ''' </summary>
    Private Sub OPT_Angle_90_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Angle_90.CheckedChanged
        Dim uaa, uab As Integer


        ' ChkCustomVal is skipped while LoadFlag is True, so filling the form does not trigger the
        ' custom-value check.
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        LBL_Angle.Enabled = False
        LBL_Degree.Enabled = False

        ' A 90-degree bend needs no typed angle, so the angle box is emptied and locked.
        TXT_Angle.Text = ""
        EnableTextBox(TXT_Angle, False, False, False)

        Call ChangeGraphic()
        If OPT_Angle_90.Checked Then UpdateLossValue()


        Exit Sub

    End Sub

    ''' <summary>
    ''' For a standard bend, the non-90 angle is fixed at 45 degrees and locked. For any other bend
    ''' type, the angle box is unlocked so the user can type a value.
    ''' </summary>
    Private Sub OPT_Angle_Non90_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Angle_Non90.CheckedChanged
        Dim uaa, uab As Integer

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        If OPT_Type_Standard.Checked Then
            LBL_Angle.Enabled = True
            LBL_Degree.Enabled = True

            ' With Option Strict Off, the integer 45 is converted implicitly to the text "45".
            TXT_Angle.Text = 45
            EnableTextBox(TXT_Angle, False, False, False)

            ' The loss is recomputed only when the upstream pipe label has text. The graphic is
            ' redrawn for both branches.
            If Not EmptyString(LBL_ConnectedPipe_Upstream.Text) Then UpdateLossValue()
        Else
            LBL_Angle.Enabled = True
            LBL_Degree.Enabled = True
            TXT_Angle.Enabled = True

            EnableTextBox(TXT_Angle, True, False, False)
        End If
        Call ChangeGraphic()
    End Sub

    Private Sub OPT_Type_Mitre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_Mitre.CheckedChanged
        ' In EXE_Mode, any run-time error in the rest of the handler is skipped and the next
        ' statement runs. Outside EXE_Mode, errors propagate.
        If EXE_Mode Then On Error Resume Next

        ' Radio options raise CheckedChanged for the one losing its check as well, so this guard
        ' keeps the layout from being rebuilt twice.
        If OPT_Type_Mitre.Checked = False Then Exit Sub

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        ' The 3K and equivalent-length lists belong to the other bend types, so they are emptied
        ' whenever a K-based type is chosen.
        CMB_3K.RENVEVIAList.Clear()
        CMB_EquivalentLength.RENVEVIAList.Clear()

        If OPT_Angle_Non90.Checked Then EnableTextBox(TXT_Angle, True, False, False)

        ' If the mitre option is disabled, checking User hands the layout over to
        ' OPT_Type_User_CheckedChanged, and this handler stops.
        If Not OPT_Type_Mitre.Enabled Then
            OPT_Type_User.Checked = True
            Exit Sub
        End If

        ' R/D is shown but disabled for a mitre bend. The label sits 10 px right of and 10 px
        ' below the top of FRM_BaseAreaType, and its box is 5 px to the right and 5 px higher. For
        ' example, if the frame's Right is 200 and its Top is 20, the label lands at (210, 30) and
        ' the box top at 25.
        LBL_R_D.Enabled = False
        LBL_R_D.Visible = True
        LBL_R_D.Left = FRM_BaseAreaType.Right + 10
        LBL_R_D.Top = FRM_BaseAreaType.Top + 10

        TXT_R_D.Enabled = False
        TXT_R_D.Visible = True
        TXT_R_D.Top = LBL_R_D.Top - 5
        TXT_R_D.Left = LBL_R_D.Right + 5
        TXT_R_D.Text = ""

        ' The K row sits 10 px below the R/D label, and its box is aligned with TXT_R_D so the two
        ' rows line up.
        LBL_Loss.Visible = True
        LBL_Loss.Width = 25
        LBL_Loss.Top = LBL_R_D.Bottom + 10
        LBL_Loss.Text = "&K:"
        LBL_Loss.Left = LBL_R_D.Left

        ' K is read-only here because UpdateLossValue supplies it. Only the User type makes it
        ' editable.
        TXT_Loss.ReadOnly = True
        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = TXT_R_D.Left

        LBL_Loss2.Visible = False
        TXT_Loss2.Visible = False

        LBL_Loss3.Visible = False
        TXT_Loss3.Visible = False

        ' The curve tab is hidden while automated sizing is in use. The User handler is the only
        ' one that shows it again.
        If IsAutomatedSizingUsedAny() Then TAB_Curve.Visible = False

        CMB_EquivLengthUnits.Visible = False
        LBL_EquivLengthModified_Units.Visible = False

        CMB_3K.Enabled = False
        CMB_EquivalentLength.Enabled = False
        FRM_Angle.Enabled = True

        LBL_Degree.Visible = True
        ' The mitre range text reads 0-90, while the smooth handler shows 0-180.
        LBL_Degree.Text = "Degrees (0-90)"

        ' The loss is recomputed before focus moves, so the K box already holds the new value.
        UpdateLossValue()

        If TXT_R_D.Visible And TXT_R_D.Enabled Then TXT_R_D.Focus()
        LBL_EquivLength_Note.Visible = False

        Call ChangeGraphic()

        ToggleHighlightTwice()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same layout as the mitre handler, except that R/D is enabled and editable. No loss update
    ''' runs here; TXT_Loss gets the Control back colour, and focus moves to the empty R/D box.
    ''' </summary>
    Private Sub OPT_Type_Smooth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_Smooth.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Type_Smooth.Checked = False Then Exit Sub

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        CMB_3K.RENVEVIAList.Clear()
        CMB_EquivalentLength.RENVEVIAList.Clear()

        If OPT_Angle_Non90.Checked Then EnableTextBox(TXT_Angle, True, False, False)

        If Not OPT_Type_Smooth.Enabled Then
            OPT_Type_User.Checked = True
            Exit Sub
        End If

        ' Of the handlers here, only the smooth type enables the R/D label and box.
        LBL_R_D.Enabled = True
        LBL_R_D.Visible = True
        LBL_R_D.Left = FRM_BaseAreaType.Right + 10
        LBL_R_D.Top = FRM_BaseAreaType.Top + 10

        TXT_R_D.Enabled = True
        TXT_R_D.Visible = True
        TXT_R_D.Top = LBL_R_D.Top - 5
        TXT_R_D.Left = LBL_R_D.Right + 5
        TXT_R_D.Text = ""

        LBL_Loss.Visible = True
        LBL_Loss.Width = 25
        LBL_Loss.Top = LBL_R_D.Bottom + 10
        LBL_Loss.Text = "&K:"
        LBL_Loss.Left = LBL_R_D.Left

        TXT_Loss.ReadOnly = True
        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = TXT_R_D.Left

        LBL_Loss2.Visible = False
        TXT_Loss2.Visible = False

        LBL_Loss3.Visible = False
        TXT_Loss3.Visible = False

        If IsAutomatedSizingUsedAny() Then TAB_Curve.Visible = False

        CMB_EquivLengthUnits.Visible = False
        LBL_EquivLengthModified_Units.Visible = False

        CMB_3K.Enabled = False
        CMB_EquivalentLength.Enabled = False
        FRM_Angle.Enabled = True
        TXT_Angle.Visible = True

        LBL_Degree.Visible = True
        LBL_Degree.Text = "Degrees (0-180)"

        TXT_Loss.BackColor = System.Drawing.SystemColors.Control

        If TXT_R_D.Visible And TXT_R_D.Enabled Then TXT_R_D.Focus()
        LBL_EquivLength_Note.Visible = False
        Call ChangeGraphic()

        ToggleHighlightTwice()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Same R/D and K layout as the mitre handler with R/D locked. The angle is handled separately,
    ''' and the degree label is hidden rather than given a range.
    ''' </summary>
    Private Sub OPT_Type_Standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_Standard.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Type_Standard.Checked = False Then Exit Sub

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        CMB_3K.RENVEVIAList.Clear()
        CMB_EquivalentLength.RENVEVIAList.Clear()

        If OPT_Angle_Non90.Checked Then EnableTextBox(TXT_Angle, True, False, False)

        If Not OPT_Type_Standard.Enabled Then
            OPT_Type_User.Checked = True
            Exit Sub
        End If

        LBL_R_D.Enabled = False
        LBL_R_D.Visible = True
        LBL_R_D.Left = FRM_BaseAreaType.Right + 10
        LBL_R_D.Top = FRM_BaseAreaType.Top + 10

        TXT_R_D.Enabled = False
        TXT_R_D.Visible = True
        TXT_R_D.Top = LBL_R_D.Top - 5
        TXT_R_D.Left = LBL_R_D.Right + 5
        TXT_R_D.Text = ""

        LBL_Loss.Visible = True
        LBL_Loss.Width = 25
        LBL_Loss.Top = LBL_R_D.Bottom + 10
        LBL_Loss.Text = "&K:"
        LBL_Loss.Left = LBL_R_D.Left

        TXT_Loss.ReadOnly = True
        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = TXT_R_D.Left

        LBL_Loss2.Visible = False
        TXT_Loss2.Visible = False

        LBL_Loss3.Visible = False
        TXT_Loss3.Visible = False

        ' A standard non-90 bend gets the fixed value 45, which is locked. A 90-degree bend gets
        ' an empty angle box.
        If OPT_Angle_Non90.Checked Then
            TXT_Angle.Text = 45
            EnableTextBox(TXT_Angle, False, False, False)
        Else
            TXT_Angle.Text = ""
        End If

        LBL_Degree.Visible = False

        If IsAutomatedSizingUsedAny() Then TAB_Curve.Visible = False

        CMB_EquivLengthUnits.Visible = False
        LBL_EquivLengthModified_Units.Visible = False

        CMB_3K.Enabled = False
        CMB_EquivalentLength.Enabled = False
        FRM_Angle.Enabled = True

        LBL_EquivLength_Note.Visible = False

        ' The loss is recomputed after the angle is set, so it uses the 45 or the empty value
        ' written above.
        UpdateLossValue()

        Call ChangeGraphic()
        ToggleHighlightTwice()

        Exit Sub

    End Sub

    ''' <summary>
    ''' There is no check of this option's Enabled state, because User is the type the other
    ''' handlers fall back to when their own option is disabled.
    ''' </summary>
    Private Sub OPT_Type_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_User.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Type_User.Checked = False Then Exit Sub

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        ' The previous computed K is cleared because the user types it in this mode.
        TXT_Loss.Text = ""
        CMB_3K.RENVEVIAList.Clear()
        CMB_EquivalentLength.RENVEVIAList.Clear()

        If OPT_Angle_Non90.Checked Then EnableTextBox(TXT_Angle, True, False, False)

        LBL_R_D.Enabled = False
        LBL_R_D.Visible = True
        LBL_R_D.Left = FRM_BaseAreaType.Right + 10
        LBL_R_D.Top = FRM_BaseAreaType.Top + 10

        TXT_R_D.Enabled = False
        TXT_R_D.Visible = True
        TXT_R_D.Top = LBL_R_D.Top - 5
        TXT_R_D.Left = LBL_R_D.Right + 5
        TXT_R_D.Text = ""

        LBL_Loss.Visible = True
        LBL_Loss.Width = 25
        LBL_Loss.Top = LBL_R_D.Bottom + 10
        LBL_Loss.Text = "&K:"
        LBL_Loss.Left = LBL_R_D.Left

        ' Of the K-based types, only this one leaves TXT_Loss editable.
        TXT_Loss.ReadOnly = False
        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = TXT_R_D.Left

        LBL_Loss2.Visible = False
        TXT_Loss2.Visible = False

        LBL_Loss3.Visible = False
        TXT_Loss3.Visible = False

        ' Loads the multiplier grid headers using the label "K".
        SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)

        ' The curve tab and an editable multiplier grid appear only when automated sizing is in
        ' use. The first two columns are set to 75 px and the third to 30 px.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.Visible = True
            GRD_LossMultiplier.Enabled = True
            GRD_LossMultiplier.Editable = True

            GRD_LossMultiplier.ColWidth(1) = 75
            GRD_LossMultiplier.ColWidth(2) = 75
            GRD_LossMultiplier.ColWidth(3) = 30
        End If

        CMB_EquivLengthUnits.Visible = False
        LBL_EquivLengthModified_Units.Visible = False

        CMB_3K.Enabled = False
        CMB_EquivalentLength.Enabled = False
        ' The angle frame is disabled and its value cleared.
        FRM_Angle.Enabled = False
        TXT_Angle.Text = ""

        If TXT_Loss.Visible And TXT_Loss.Enabled Then TXT_Loss.Focus()
        LBL_EquivLength_Note.Visible = False
        Call ChangeGraphic()

        ToggleHighlightTwice()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Unlike the K-based handlers, this one neither calls ChkCustomVal nor falls back to User. It
    ''' lays out three loss boxes, K1, Ki and Kd, on one row.
    ''' </summary>
    Private Sub OPT_Type_3K_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_3K.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_Type_3K.Checked = False Then Exit Sub

        CMB_EquivalentLength.RENVEVIAList.Clear()

        CMB_EquivLengthUnits.Visible = False
        LBL_EquivLengthModified_Units.Visible = False

        LBL_Loss.Visible = True

        ' Each label is 23 wide, each box sits 5 px right of its label, and the next label starts
        ' 20 px past the previous box. For example, with a frame Right of 200, the K1 label spans
        ' 210 to 233 and its box starts at 238.
        LBL_Loss.Width = 23
        LBL_Loss.Height = 20
        LBL_Loss.Top = FRM_BaseAreaType.Top + 10
        LBL_Loss.Left = FRM_BaseAreaType.Right + 10
        LBL_Loss.Text = "&K1:"

        TXT_Loss.Visible = True
        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = LBL_Loss.Right + 5
        TXT_Loss.Text = ""

        LBL_Loss2.Visible = True

        LBL_Loss2.Width = 23
        LBL_Loss2.Height = 20
        LBL_Loss2.Top = LBL_Loss.Top
        LBL_Loss2.Left = TXT_Loss.Right + 20
        LBL_Loss2.Text = "Ki:"

        TXT_Loss2.Visible = True
        TXT_Loss2.Top = TXT_Loss.Top
        TXT_Loss2.Left = LBL_Loss2.Right + 5
        TXT_Loss2.Text = ""

        LBL_Loss3.Visible = True

        LBL_Loss3.Width = 23
        LBL_Loss3.Height = 20
        LBL_Loss3.Top = LBL_Loss.Top
        LBL_Loss3.Left = TXT_Loss2.Right + 20
        LBL_Loss3.Text = "Kd:"

        TXT_Loss3.Visible = True
        TXT_Loss3.Top = TXT_Loss.Top
        TXT_Loss3.Left = LBL_Loss3.Right + 5
        TXT_Loss3.Text = ""


        CMB_3K.Enabled = True
        CMB_EquivalentLength.Enabled = False
        ' R/D has no role in the 3K layout, so it is cleared, disabled and hidden, and the angle
        ' frame is disabled.
        LBL_R_D.Enabled = False
        TXT_R_D.Text = ""
        TXT_R_D.Enabled = False

        LBL_R_D.Visible = False
        TXT_R_D.Visible = False

        FRM_Angle.Enabled = False

        ' TXT_Loss is editable only when the 3K list's selected value is 16. The check is made
        ' before LoadDarby3KLossTypeText_Elbows reloads that list.
        If CMB_3K.RENVEVIAListSelectedValue = 16 Then
            TXT_Loss.ReadOnly = False
        Else
            TXT_Loss.ReadOnly = True
        End If

        LoadDarby3KLossTypeText_Elbows(CMB_3K)
        LBL_EquivLength_Note.Visible = False
        Call ChangeGraphic()

        ' The highlight is refreshed only when HighlightOn is -1. The mitre, smooth, standard and
        ' user handlers refresh it every time.
        If HighlightOn = -1 Then ToggleHighlightTwice()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Lays out two rows for the equivalent length: a table value with a units combo to its right,
    ''' and an adjusted value with a units label. Like the 3K handler, it has no ChkCustomVal call
    ''' and no fallback to User.
    ''' </summary>
    Private Sub OPT_Type_EquivLength_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_EquivLength.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_Type_EquivLength.Checked = False Then Exit Sub
        CMB_3K.RENVEVIAList.Clear()
        CMB_EquivLengthUnits.Visible = True

        LBL_EquivLengthModified_Units.Visible = True

        LBL_R_D.Enabled = False
        TXT_R_D.Text = ""
        TXT_R_D.Enabled = False
        LBL_R_D.Visible = False

        TXT_R_D.Visible = False
        FRM_Angle.Enabled = False
        CMB_3K.Enabled = False

        CMB_EquivalentLength.Enabled = True
        LBL_Loss.Visible = True

        ' The labels are 150 px wide to fit their longer text. The adjusted row sits 10 px below
        ' the table row, and its units label sits 7 px right of TXT_Loss2.
        LBL_Loss.Width = 150
        LBL_Loss.Height = 20
        LBL_Loss.Top = FRM_BaseAreaType.Top + 10
        LBL_Loss.Left = FRM_BaseAreaType.Right + 10
        LBL_Loss.Text = "Equivalent Length (Table):"
        TXT_Loss.Visible = True

        TXT_Loss.Top = LBL_Loss.Top - 5
        TXT_Loss.Left = LBL_Loss.Right + 5
        TXT_Loss.Text = ""

        CMB_EquivLengthUnits.Top = TXT_Loss.Top
        CMB_EquivLengthUnits.Left = TXT_Loss.Right + 5

        LBL_Loss2.Visible = True
        LBL_Loss2.Width = 150
        LBL_Loss2.Height = 20

        LBL_Loss2.Top = LBL_Loss.Bottom + 10
        LBL_Loss2.Left = LBL_Loss.Left
        LBL_Loss2.Text = "Equivalent Length (Adjusted):"

        TXT_Loss2.Visible = True
        TXT_Loss2.Top = LBL_Loss2.Top - 5
        TXT_Loss2.Left = LBL_Loss2.Right + 5
        TXT_Loss2.Text = ""

        LBL_EquivLengthModified_Units.Top = LBL_Loss2.Top
        LBL_EquivLengthModified_Units.Left = TXT_Loss2.Right + 7

        LBL_Loss3.Visible = False
        TXT_Loss3.Visible = False

        ' The table value is editable only when the list's selected value is 3. This is checked
        ' before the list is loaded and before item 1 is selected below.
        If CMB_EquivalentLength.RENVEVIAListSelectedValue = 3 Then
            TXT_Loss.ReadOnly = False
        Else
            TXT_Loss.ReadOnly = True
        End If

        LoadEquivLengthLossTypeText_Elbows(CMB_EquivalentLength)

        ' After the list is loaded, its item 1 is selected. The note is then placed beside
        ' FRM_Type rather than beside the base area frame.
        CMB_EquivalentLength.RENVEVIAListSetSelectedItem(1, True)
        LBL_EquivLength_Note.Left = FRM_Type.Right + 10
        LBL_EquivLength_Note.Top = FRM_Type.Top + 6
        LBL_EquivLength_Note.Visible = True

        Call ChangeGraphic()

        If HighlightOn = -1 Then ToggleHighlightTwice()

        Exit Sub
    End Sub
    ''' <summary>
    ''' The cost database controls are enabled only when the cost data type is monetary. The
    ''' include-cost dispatch then runs for whichever option is now checked, not just this one,
    ''' because the event also fires when the option is unchecked.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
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
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same logic as the All handler: the cost controls depend on the monetary data type, and the
    ''' dispatch reads the current checked option.
    ''' </summary>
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
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The cost controls are disabled whatever the data type, even when this option is being
    ''' unchecked. The dispatch then follows the option that is currently checked.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        If OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' IsLoadingUnits is True only while the unit list is being reloaded, and it is reset before
    ''' ValidateControlInputs runs. The head option passes 0 and the pressure option passes 1.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the units with mode 1 and then revalidates; nothing happens when the option is being
    ''' unchecked.
    ''' </summary>
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
    ''' <summary>
    ''' A right-button press shows the data popup for the pipe number in
    ''' LBL_ConnectedPipe_Downstream. CInt throws on text such as "None", and the Catch swallows it,
    ''' so no popup appears.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'Pipe doesn't exist yet, so don't show anything
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Releasing the right button hides the shared tooltip that the matching MouseDown handler
    ''' showed.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub
End Class
