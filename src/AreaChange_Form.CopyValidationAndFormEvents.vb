' Drives the area-change junction editor: filling the form from a custom library entry or another
' junction, checking inputs as they change and again on close, handling keyboard shortcuts, and
' laying out the controls before the junction data is loaded. LoadFlag is the shared guard: it is
' raised while controls are refilled, so the combo handlers exit early instead of reacting to
' their own reload. JctObj(0) is the scratch slot that passes junction data between FormJctObj and
' the copy dialog. CloseFormFlag ties DataOnCloseOK to the live validation. Option Compare Text
' makes literal checks such as "(None)" and "What is this?" ignore case.
Option Compare Text

Imports ParaDotNET
Imports DevExpress.XtraEditors

Partial Class AreaChange_Form
	Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

	'************************************************
    ' UNITSRECONCILED
	'************************************************


#Region "Events"

    ''' <summary>
    ''' The "What is this?" entry opens a help topic instead of loading data, then refills the list.
    ''' LoadFlag stays raised during the refill so any SelectedIndexChanged it raises returns at
    ''' once. The type code 5 passed here is the same one the copy routine uses for this junction
    ''' type.
    ''' </summary>
    Private Sub CMB_CustomList_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim CustomIndex As Integer
        Dim Msg As String

        If Not LoadFlag And CMB_CustomList.Text = "What is this?" Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            Junction_Mod.LoadCustomData(CMB_CustomList, 5)
            LoadFlag = False
        Else
            ' "(None)" and an empty selection are rejected before the LoadFlag test, so they never
            ' change LoadFlag.
            If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then Exit Sub
            If LoadFlag Then Exit Sub
            ' LoadFlag is raised before the lookup so that control changes made while loading do
            ' not re-enter this handler; the not-found branch lowers it itself.
            LoadFlag = True

            CustomIndex = DBCustom_Mod.GetCustomCompIndex(CMB_CustomList.Text)
            ' Any index of zero or below is treated as "not in the user library".
            If CustomIndex <= 0 Then
                Msg = "Could not find specified custom junction type in user library."
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                LoadFlag = False
            Else
                LoadDataFromCustomObj(CustomIndex)
            End If

        End If
PROC_EXIT:
        Exit Sub
' Errors are trapped here only when EXE_Mode is set; otherwise they propagate to the caller.
PROC_ERR:
        ShowError("frmMinorLossObj.CMB_CustomList_SelectedIndexChanged")
        Resume PROC_EXIT
    End Sub

    ''' <summary>
    ''' Interface entry that lets other code load a custom junction by library index, skipping the
    ''' name lookup and LoadFlag handling done by the combo handler.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then On Error GoTo PROC_ERR

        LoadDataFromCustomObj(CustomIndex)
PROC_EXIT:
        Exit Sub
PROC_ERR:
        ShowErrorMessage()
        Resume PROC_EXIT
    End Sub

    Private Sub CMB_SameAs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Swallowing every keystroke means the entry can only be changed by picking from the list,
        ' never by typing text that matches no item.
        e.Handled = True

    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer
        Dim Selected As String

        If LoadFlag Then Exit Sub

        Selected = CMB_SameAs.Text

        If String.IsNullOrEmpty(Selected) Then Exit Sub

        ' Both conditions must hold: the parent entry is recognised by its text and by being the
        ' first item. It is copied with tag 0 and CopyParentData True, so CopyOtherJct uses its
        ' parent path.
        If Selected = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            'coming from the options in the user component library.
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(OtherJctIndex, 0, True)
        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            ' The selected value is used directly as an index into JctObj, and that junction's
            ' Number becomes the tag shown by the copy dialog.
            OtherJctTag = JctObj(OtherJctIndex).Number
            ' Choosing the junction currently being edited is a no-op, since copying a junction
            ' onto itself would change nothing.
            If OtherJctIndex = CurrentJctIndex Then
                Exit Sub
            End If
            'This is coming from another junction in this file.
            CopyOtherJct(OtherJctIndex, OtherJctTag, False)
        End If

        ' Clearing the selection leaves the combo blank, so the same source can be chosen again
        ' later.
        CMB_SameAs.SelectedIndex = -1

        ' HighlightOn stores a VB Boolean as an integer, so -1 means on; this only runs while
        ' highlighting is active, after the copied data has been loaded.
        If HighlightOn = -1 Then ToggleHighlightTwice()
PROC_EXIT:
        Exit Sub
PROC_ERR:
        ShowError("frmMinorLossObj.cmbSelectedIndexChanged")
        Resume PROC_EXIT
    End Sub


#End Region

#Region "Control Methods"

    ''' <summary>
    ''' Copies data into the form through the scratch slot JctObj(0). The current control values are
    ''' first saved into FormJctObj and mirrored into the slot. The dialog then works on the slot,
    ''' and on success the slot is copied back into FormJctObj and the controls are reloaded. On
    ''' cancel FormJctObj is never touched, so the form keeps exactly what the user had typed.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim FromJct As CopyDataFromPipeJct_Form

        ' Index 0 means no source was selected.
        If OtherJctIndex = 0 Then Exit Sub
        ' Parent data only applies to a junction that already exists in the model (index above 0).
        If CopyParentData And CurrentJctIndex = 0 Then Exit Sub

        ' Example: while editing junction 3, the slot is always rebuilt fresh and released again
        ' at the end. With CurrentJctIndex 0 an existing slot is reused and kept afterwards.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(5)
        End If

        ' The transfer must come before CopyMeFrom; otherwise unsaved edits still sitting in the
        ' controls would be missing from the copy.
        Transfer_AreaChange_Data(False)
        JctObj(0).CopyMeFrom(FormJctObj, 5)

        FromJct = New CopyDataFromPipeJct_Form
        With FromJct
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                ' The parent path also passes the form's own junction type to the dialog.
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
        End With

        ' On cancel only the scratch slot of an existing junction is released; the form's data and
        ' controls stay as they were.
        If FromJct.Cancelled Then
            If CurrentJctIndex > 0 Then
                JctObj(0) = Nothing
            End If
            FromJct = Nothing
            Exit Sub
        End If

        FromJct = Nothing
        FormJctObj.CopyMeFrom(JctObj(0), 5)
        ' LoadFlag brackets the reload so the SelectedIndexChanged handlers in this file ignore
        ' the values being written into their combos.
        LoadFlag = True
        Load_AreaChangeData()
        LoadFlag = False

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
        End If

        If HighlightOn = -1 Then ToggleHighlightTwice()
PROC_EXIT:
        Exit Sub
PROC_ERR:
        ShowError("FrmAreaChange.CopyOtherJct")
        Resume PROC_EXIT
    End Sub

    ''' <summary>
    ''' Returns -1 when every check passes and 0 when any check sets Cancel, which keeps the form
    ''' open. If an error is trapped before the final assignment, the function keeps its default of
    ''' 0, so the form also stays open.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        If EXE_Mode Then On Error GoTo PROC_ERR

        ' -1 means the data passed; 0 (as in the other junction windows) keeps the form open when a check set Cancel.
        Dim FuncRtn As Integer = -1
        Dim Cancel As Boolean

        'CloseFormFlag should ALWAYS be set to true just before
        'returning a 0 from this function.
        'When set to true an invalid input won't trigger the extended tooltip
        'to be displayed again.

        'Set CloseFormFlag so validate doesn't pop up MsgBox if entry is invalid
        CloseFormFlag = True

        Cancel = False
        'Validate Section
        If CurrentJctIndex > 0 Then
            ' For an existing junction, a blank number is silently restored from the stored
            ' junction rather than rejected. Only a typed number goes through ChkJctNum, and new
            ' junctions skip the number check entirely.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = CommonStrings.ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                Junction_Mod.ChkJctNum(Me, Cancel)
            End If
        End If

		'Needs to be done before calls to GetActualStringAndMagnitudePressure and GetActualStringAndMagnitudeTemperature
		'because the value is transferred to the jctObj in it's own units and the Actual combo box is used as reference data
		If TXT_Angle.Enabled Then TXT_Angle_Leave(TXT_Angle, New System.EventArgs())

        ' Each check receives Cancel and can set it. The pressure and temperature checks run after
        ' the angle transfer above, as the existing note requires.
        Junction_Mod.CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", Cancel, True)
        Junction_Mod.CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, Cancel, , "")

        ' Loss uses "greater than or equal to" 0 while Design Factor and CdA use "greater than" 0.
        ' So an entry of 0 passes for Loss but fails for Design Factor or CdA.
        CommonControls.CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum, Cancel, , , "")

        CommonControls.CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum, Cancel, , , "")

        ' The base area is only checked while its text box is enabled, matching the live rule that
        ' requires it only for base-area types 2 and 3.
        If TXT_UserBaseArea.Enabled Then
            CommonControls.CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum, Cancel, , , "")
        End If

        CommonControls.CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum, Cancel, , , "")

        'If they still want to close the form, then they hit the x button and
        'it doesn't make sense to pop up the extended tooltip
        'flag gets set back in ValidateControlInputs procedure
        If Not CloseFormFlag Then
            Cancel = True
        End If

        ' A single failed check is enough to return 0.
        If Cancel Then
            FuncRtn = 0
        End If

        DataOnCloseOK = FuncRtn
PROC_EXIT:
        Exit Function
PROC_ERR:
        ShowError("frmAreaChange.DataOnCloseOK")
        Resume PROC_EXIT
    End Function

    ''' <summary>
    ''' Any change to one of the listed controls re-runs every rule below, so a change in one
    ''' control (such as the type option or the base-area type) updates the error tips of the
    ''' controls that depend on it. Each rule is a lambda, so it reads the controls' state at the
    ''' moment ValidateInput calls it. A rule that returns Nothing adds no error, which is how
    ''' conditional rules switch themselves off.
    ''' </summary>
    Private Sub ValidateControlInputs(ByVal Sender As Object, ByVal EventArg As System.EventArgs) Handles _
     TXT_UserBaseArea.TextChanged, _
     TXT_DesignFactorJct.TextChanged, _
     TXT_InitialTemperature.TextChanged, _
     CMB_InitialTemperatureUnits.SelectedIndexChanged, _
     CMB_InitialPressureUnits.SelectedIndexChanged, _
     TXT_Loss.TextChanged, _
     TXT_Angle.TextChanged, _
     TXT_RestrictedArea.TextChanged, _
     TXT_Elevation.TextChanged, _
     CHK_ElevationSame.CheckedChanged, _
     TXT_ElevationOut.TextChanged, _
     OPT_Type_User.CheckedChanged, _
     OPT_Type_Abrupt.CheckedChanged, _
     OPT_Type_Conical.CheckedChanged, _
     CMB_BaseAreaType.SelectedValueChanged, _
     TXT_InitialPressure.TextChanged
        'NOTE: never change the sender, this is meant to work on just that control

        If IsLoadingUnits Then Exit Sub

        ' Any child controls hosted inside TXT_Elevation are removed before the elevation rules
        ' run again.
        TXT_Elevation.Controls.Clear()

        Junction_Mod.ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateRequiredInput(TXT_Elevation),
            Function() Junction_Mod.ValidateNumericInput(TXT_Elevation)
        }, TTP_InputInvalid)

        ' The angle is required only when the conical type is selected; the numeric and magnitude
        ' rules are passed to ValidateInput in every case.
        Junction_Mod.ValidateInput(TXT_Angle, New List(Of Func(Of String)) From {
            Function() If(OPT_Type_Conical.Checked, Junction_Mod.ValidateRequiredInput(TXT_Angle), Nothing),
            Function() Junction_Mod.ValidateNumericInput(TXT_Angle),
            Function() CommonControls.ValidateParameterMagnitude(TXT_Angle, "Area Change Angle", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 180, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }, TTP_InputInvalid)

        ' The outlet elevation becomes required only when the "same elevation" box is unchecked.
        Junction_Mod.ValidateInput(TXT_ElevationOut, New List(Of Func(Of String)) From {
            Function() If(Not CHK_ElevationSame.Checked, Junction_Mod.ValidateRequiredInput(TXT_ElevationOut), Nothing),
            Function() Junction_Mod.ValidateNumericInput(TXT_ElevationOut)
        }, TTP_InputInvalid)

        Junction_Mod.ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateNumericInput(TXT_InitialPressure),
            Function() Junction_Mod.ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
        }, TTP_InputInvalid)

        Junction_Mod.ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateNumericInput(TXT_InitialTemperature),
            Function() Junction_Mod.ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
        }, TTP_InputInvalid)

        Junction_Mod.ValidateInput(TXT_Loss, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateNumericInput(TXT_Loss),
            Function() CommonControls.ValidateParameterMagnitude(TXT_Loss, "Loss Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        Junction_Mod.ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateNumericInput(TXT_DesignFactorJct),
            Function() CommonControls.ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        ' User base area is required only when the base-area type value is 2 or 3, the same two
        ' values that get highlighted in the F2 handler.
        Junction_Mod.ValidateInput(TXT_UserBaseArea, New List(Of Func(Of String)) From {
            Function() If(CMB_BaseAreaType.RENVEVIAListSelectedValue().Equals(2) OrElse CMB_BaseAreaType.RENVEVIAListSelectedValue().Equals(3), Junction_Mod.ValidateRequiredInput(TXT_UserBaseArea), Nothing),
            Function() Junction_Mod.ValidateNumericInput(TXT_UserBaseArea),
            Function() CommonControls.ValidateParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

        Junction_Mod.ValidateInput(TXT_RestrictedArea, New List(Of Func(Of String)) From {
            Function() Junction_Mod.ValidateNumericInput(TXT_RestrictedArea),
            Function() CommonControls.ValidateParameterMagnitude(TXT_RestrictedArea, "CdA", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, TTP_InputInvalid)

    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Double-clicking the form behaves exactly like pressing F2, toggling field highlighting.
    ''' </summary>
    Private Sub AreaChangeForm_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles Me.DoubleClick

        AreaChangeForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Windows.Forms.Keys.F2))

    End Sub

    Private Sub FrmClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any failure while disposing is swallowed so that it cannot stop the form from closing.
        Try
            'dispose all controls/variables created
            CommonControls.DisposeControls(Me)
        Catch ExceptionErr As Exception
        End Try

    End Sub

    Private Sub AreaChangeForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down to the low bits.
        Dim shift As Short = eventArgs.KeyData \ &H10000
        Dim BackColor As Color
        Dim HighlightColor As Color
        Dim BaseType As Integer
        Dim blnParseOK, blnCannotParse As Boolean

        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' Because HighlightOn holds -1 or 0, Not flips between them: Not -1 gives 0 and Not 0
            ' gives -1.
            HighlightOn = Not (HighlightOn)

            ''make sure form menu has same value as what is being used here.
            'This is to make sure that the flag, a global variable, is set 
            'and the form/menu will retrieve its current value when
            'this form is created when the button is selected.
            'Ideally, we want this to look at one global variable/function for
            'when to use highlighting.
            If HighlightOn <> ComponentData.ParameterData.Highlight Then
                ' When the form's state now differs from the global preference, the menu option is
                ' triggered so that both agree again.
                FORMMDI.MNU_OptionsHighlight(True)
            End If

            ' Only fields the current setup makes significant are coloured: Angle for the conical
            ' type, Loss for the user type, a zero area ratio when the type is not user-defined,
            ' and the user base area for base types 2 and 3.
            If HighlightOn Then
                BackColor = Junction_Mod.GetHighlightColor()
                HighlightColor = BackColor
                'UPSTREAM---------------------------------------------------------
                If OPT_Type_Conical.Checked Then
                    TXT_Angle.BackColor = BackColor
                ElseIf OPT_Type_User.Checked Then
                    TXT_Loss.BackColor = BackColor
                End If

                If Not OPT_Type_User.Checked Then
                    If CommonNumbers.CSingle(LBL_AreaRatio.Text, blnParseOK, blnCannotParse) = 0 Then
                        LBL_AreaRatio.BackColor = BackColor
                    End If
                End If

                BaseType = CMB_BaseAreaType.RENVEVIAListSelectedValue
                If BaseType = 2 Or BaseType = 3 Then TXT_UserBaseArea.BackColor = BackColor
            Else
                ' Turning highlighting off resets editable fields to the window colour and
                ' read-only ones to the control colour. The user base area gets whichever colour
                ' matches its enabled state.
                BackColor = SystemColors.Window
                HighlightColor = SystemColors.Control

                'UPSTREAM---------------------------------------------------------
                TXT_Angle.BackColor = BackColor
                TXT_Loss.BackColor = BackColor
                LBL_AreaRatio.BackColor = HighlightColor
                TXT_BaseArea.BackColor = HighlightColor 'Always disabled

                With TXT_UserBaseArea
                    If .Enabled Then
                        .BackColor = BackColor
                    Else
                        .BackColor = HighlightColor
                    End If
                End With

            End If
            ' The elevation box and the connected-pipe labels are coloured in both branches, using
            ' the colours chosen above.
            TXT_Elevation.BackColor = BackColor
            LBL_ConnectedPipe_Upstream.BackColor = HighlightColor
            LBL_ConnectedPipe_DownStream.BackColor = HighlightColor

        ElseIf eventArgs.Modifiers = Windows.Forms.Keys.Control And eventArgs.KeyCode = Windows.Forms.Keys.K Then
            KeyCode = 0

        ElseIf KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
            'This ablity to jump from junction to component screen probably
            'wouldn't work for loading but doesn't show up during loading anyway.
            Select Case eventArgs.Modifiers
                ' Each key combination maps to the same FindNextJct call shape. Ctrl passes the
                ' current index negated, Shift passes True as the second argument, and Shift+Ctrl
                ' does both.
                Case Windows.Forms.Keys.Control
                    'Ctrl+F5
                    JumpToJctIndex = Junction_Mod.FindNextJct(-CurrentJctIndex, False)
                Case Windows.Forms.Keys.Shift
                    'Shift+F5
                    JumpToJctIndex = Junction_Mod.FindNextJct(CurrentJctIndex, True)
                Case Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Control
                    'Shift+Ctrl+F5
                    JumpToJctIndex = Junction_Mod.FindNextJct(-CurrentJctIndex, True)
                Case Else
                    'F5
                    JumpToJctIndex = Junction_Mod.FindNextJct(CurrentJctIndex, False)
            End Select

            ' The jump itself is handled by the Jump button's handler, which runs with
            ' JumpToJctIndex already set.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            KeyCode = 0
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 runs the same code as the Help button.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub

    Private Sub AreaChangeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'change enter to tab if necessary
        Me.AcceptButton = If(ComponentData.GeneralPref.EnterToCloseForm, BTN_OK, Nothing)
        CommonControls.SetFonts(Me)
    End Sub

#End Region

#Region "Form Methods-Initial Show"
    ''' <summary>
    ''' Resets the result flags and jump targets, prepares tabs and layout, then loads the junction.
    ''' The two BuildData strings are captured last, so they record the data as loaded, before any
    ''' user edit. They differ only in BuildData's second argument.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()

        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        'The tab icons are part of resources. Load them at form show.
        SetTabIconImages()

        TAB_Specs.ImageList = TabIcons

        SetFormObj()
        ArrangeForm()
        'Must be called before loading junction data.'
        'New junction data is ready to load
        '   which is typically set before the form is displayed
        New_JctLoad()
        SuppressClearOutput = True

        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub

    ''' <summary>
    ''' Sets up the fixed layout for this junction type. The elevation frame shrinks to a single
    ''' field, the restricted-area frame is shown, and the head/pressure choice is hidden so only
    ''' pressure remains. The sizing tab shows as "Cost" only when no automated sizing is used and
    ''' full-cost mode is on; otherwise it is hidden. Higher complexity levels then hide further
    ''' tabs and fields.
    ''' </summary>
    Private Sub ArrangeForm()

        'Set form style
        CommonControls.SetFormStyles(Me, 0)

		'Rearranges elevation for specwin only (runs through a lot less rearrangement
		'this way). The very last thing that the form does is call 'specwin_arrangeform'
		LBL_ElevationOut.Visible = False
		TXT_ElevationOut.Visible = False
		CHK_ElevationSame.Visible = False
		LBL_ElevationIn.Visible = False

		FRM_Elevation.Height = CSng(55)
		TXT_Elevation.Width = CSng(93)
		TXT_Elevation.Left = CSng(11)

		FRM_RestrictedArea.Visible = True

        'This has to be before specwin arrange form because otherwise
        'multipoint cases messes up the form.
        OPT_InitialHead.Visible = False
        OPT_InitialPressure.Visible = False
        LBL_InitialPressure.Visible = True

        If Not IsAutomatedSizingUsedAny() Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_Cost_CostReportOnly.Text = "Include Cost in Cost &Report"
                OPT_Cost_IncludeAll.Visible = False
                ' The frame loses 20 units of height because the "include all" option above is
                ' hidden in cost-only mode.
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If
        Else
            TAB_Sizing.TabVisible = False
        End If

        ' Sets a single tab stop at 50 in the costs list box.
        Dim colWidth As Integer = CommonControls.SetTabStopsInRENVEVIAListBox(LST_CostsInfo, {50})

        TAB_Specs.SelectedIndex = 0

        'Capabilities based View cost rearrangement
        'for form consistency with other accessory forms.
        'Specwin arrange form routine has to be run before the capabilities based arrangement'
        If Not ComplexityLevel < 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False
            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            TXT_InitialPressure.Top += 5
            CMB_InitialPressureUnits.Top += 5
            ' The pressure frame must get its new height before FRM_Icon is placed 7 units below
            ' its bottom edge.
            FRM_InitialPressure.Height = FRM_Display.Height
            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If

    End Sub
#End Region
End Class
