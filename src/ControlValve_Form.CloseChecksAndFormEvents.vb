' Validates a control valve junction's inputs when the form is closed. It also handles form-level
' events (double-click, the F2 highlight toggle, F5 junction jumping, F1 help), keeps dependent
' controls in step with their checkboxes, and prepares the form before it is shown. DataOnCloseOK
' collects every failure in one ThereIsABadInput flag plus the form-wide CloseFormFlag, so one
' close attempt runs all checks. A double-click is routed through the KeyDown handler as F2.
' SetupFormBeforeLoad resets the jump targets, arranges and loads the form, and only then records
' the junction's build strings.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports System.Math

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform

    Public WithEvents TXT_ID As System.Windows.Forms.TextBox
    Public WithEvents TXT_Xt As System.Windows.Forms.TextBox
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents TXT_LossSourceFixed As System.Windows.Forms.TextBox
    Public WithEvents GRD_RateLimits As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

    ''' <summary>
    ''' Returns -1 when every check passes and 0 when any fails. ThereIsABadInput is handed to each
    ''' check helper, and the result is read from it only at the end, so a failing check does not
    ''' stop later checks from running.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer

        ' In EXE_Mode, a runtime error in any check skips to the next statement rather than
        ' aborting the close attempt.
        If EXE_Mode Then On Error Resume Next

        ' Example code for validating that results are reasonable.
        ' In this section each input box may be checked for validity
        ' if such a check is easily done without calculating a new
        ' solution for the whole problem.  

        DataOnCloseOK = -1
        ' Starts True. The Percent Open table branches set it False, and it is folded into the
        ' bad-input result just before returning.
        CloseFormFlag = True
        Dim ThereIsABadInput As Boolean = False

        LoadTransientFirstRow(GRD_ControlTransientData_FirstTransient)

        ' The junction number is examined only when a junction is current (index above zero). An
        ' empty box is refilled with the object's existing number instead of being reported as
        ' bad.
        If CurrentJctIndex > 0 Then
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            Else
                ChkJctNum(Me, ThereIsABadInput)
            End If
        End If

        ' What the control box means depends on valve type. For flow control it must be strictly
        ' greater than 0 with no upper bound. For the two pressure types it goes through the
        ' unit-aware pressure check using CMB_ControlUnits. When neither option is selected, it is
        ' not checked at all.
        If OPT_ValveType_FCV.Checked Then
            CheckParameterMagnitude(TXT_Control, "Control Flow", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, _
                                 magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
        ElseIf OPT_ValveType_PRV.Checked Or OPT_ValveType_PSV.Checked Then
            CheckSpecWinPressure(TXT_Control, CMB_ControlUnits, "Control pressure", ThereIsABadInput, True)
        End If


        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, _
                             "Initial pressure", ThereIsABadInput, True)
        CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ThereIsABadInput, True, "")

        ' Each loss model has its own rules. K only needs to be 0 or more. Cv and Kv take either
        ' fixed values typed in the boxes or values from the Percent Open table. With no loss
        ' option selected, nothing here is checked.
        If OPT_Loss_K.Checked = True Then
            CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, _
                                        magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
        ElseIf OPT_Loss_Cv.Checked = True Then
            If OPT_FixedLoss.Checked = True Then

                CheckParameterMagnitude(TXT_LossSourceFixed, "Valve Cv", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, _
                                  magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
                ' xt must be greater than 0 and at most 1, so 0.72 passes while 0 and 1.2 both
                ' fail.
                CheckParameterMagnitude(TXT_Xt, "Valve xt", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                            magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ThereIsABadInput, False, True, "")
                ' Inner diameter must be strictly positive and is paired with magnitudeNoMaximum.
                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                                   magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
            Else
                ' In table mode, a negative result from GetMaxCvFromTable means the table has no
                ' 100% open point. That blocks the close and switches to TAB_Optional so the grid
                ' is in view.
                Dim tempI As Integer = 2
                If GetMaxCvFromTable(tempI) < 0 Then
                    CloseFormFlag = False

                    ShowMessage("You selected to use the control valve loss from the optional Percent Open table, but no 100% open data point exists.", _
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, _
                                HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    TAB_Specs.SelectedTab = TAB_Optional
                ElseIf Not DoesGridColumnHaveSomeData(GRD_PctOpen, 4, 1) Then
                    CloseFormFlag = False

                    ShowMessage("You selected to use the control valve loss from the optional Percent Open table, but there is no Xt data specified.", _
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, _
                                HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    TAB_Specs.SelectedTab = TAB_Optional
                End If

                ' The diameter is still required in table mode, because only the Cv and xt values
                ' come from the table.
                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                                   magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")

            End If
        ElseIf OPT_Loss_KvConstant.Checked = True Then
            ' Mirrors the Cv branch step for step, with the fixed value labelled as Kv in
            ' messages.
            If OPT_FixedLoss.Checked = True Then

                CheckParameterMagnitude(TXT_LossSourceFixed, "Valve Kv", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, _
                                  magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
                CheckParameterMagnitude(TXT_Xt, "Valve xt", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                            magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ThereIsABadInput, False, True, "")
                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                                   magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")
            Else
                ' Same Percent Open table test as the Cv branch, reporting the same two messages.
                Dim tempI As Integer = 2
                If GetMaxCvFromTable(tempI) < 0 Then
                    CloseFormFlag = False

                    ShowMessage("You selected to use the control valve loss from the optional Percent Open table, but no 100% open data point exists.", _
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, _
                                HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    TAB_Specs.SelectedTab = TAB_Optional
                ElseIf Not DoesGridColumnHaveSomeData(GRD_PctOpen, 4, 1) Then
                    CloseFormFlag = False

                    ShowMessage("You selected to use the control valve loss from the optional Percent Open table, but there is no Xt data specified.", _
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, _
                                HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    TAB_Specs.SelectedTab = TAB_Optional
                End If

                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, _
                                                   magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")

            End If
        End If
        ' The design factor applies to every valve type and loss model and must be strictly
        ' greater than 0.
        CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0 _
        , magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ThereIsABadInput, False, True, "")

        ' Grid checks run last and run even when earlier boxes have already failed, so all
        ' problems are reported together.
        CheckGRDS_Transient(ThereIsABadInput)
        CheckGRDPctOpen(ThereIsABadInput)

        ' A blocked close from the table checks counts as bad input, so the function returns 0 in
        ' that case too.
        If Not CloseFormFlag Then ThereIsABadInput = True
        If ThereIsABadInput Then DataOnCloseOK = 0
    End Function

    ''' <summary>
    ''' Reuses the F2 highlight toggle by building a KeyEventArgs for F2 and calling the KeyDown
    ''' handler directly.
    ''' </summary>
    Private Sub ControlValveForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        Call ControlValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub

    ''' <summary>
    ''' Checked disables and blanks the outlet elevation and gives it the form's background.
    ''' Unchecked re-enables it, seeds it with the inlet elevation text, and focuses it when
    ''' visible. Indeterminate changes nothing.
    ''' </summary>
    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        Select Case CHK_ElevationSame.CheckState
            Case System.Windows.Forms.CheckState.Checked
                TXT_ElevationOut.Enabled = False
                TXT_ElevationOut.Cursor = Me.Cursor
                TXT_ElevationOut.BackColor = Me.BackColor
                TXT_ElevationOut.Text = ""

            Case System.Windows.Forms.CheckState.Unchecked
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                TXT_ElevationOut.Text = TXT_Elevation.Text

                With TXT_ElevationOut
                    If .Enabled And .Visible Then
                        .Focus()
                    End If
                End With

        End Select
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The label and combo are enabled only while the default-size box is not selected, and the
        ' combo follows the label's state.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled
        'if we just unchecked the box, then set the combo box to the workspace default
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' An index the combo cannot take raises an exception here. It is swallowed, leaving
            ' the previous selection in place.
            Try
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch Ex As System.Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Disposal errors are swallowed so they cannot interrupt the form closing.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            DisposeControls(Me) ' Dispose all local controls

        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub ControlValveForm_KeyDown(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 drops the key code and keeps the modifier bits. For example,
        ' Shift+F2 gives 1, Ctrl+F2 gives 2 and Ctrl+Shift+F2 gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If EXE_Mode Then On Error Resume Next

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F2
                ' Flips the form's highlight state. When it then differs from
                ' ParameterData.Highlight, the MDI menu handler for highlighting is invoked.
                HighlightOn = Not HighlightOn
                If HighlightOn <> ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight(True)
                Dim BColor As System.Drawing.Color
                Dim ControlColor As System.Drawing.Color
                If HighlightOn = True Then

                    ControlColor = GetHighlightColor()
                    BColor = ControlColor

                    ' The first checked loss option wins. In Cv or Kv table mode, the three loss
                    ' boxes are painted gray instead of highlighted.
                    Select Case True

                        Case OPT_Loss_None.Checked
                            'No action required
                        Case OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked

                            If OPT_FixedLoss.Checked Then
                                TXT_Loss.BackColor = ControlColor
                                TXT_LossSourceFixed.BackColor = ControlColor
                                TXT_Xt.BackColor = ControlColor
                            Else
                                TXT_Loss.BackColor = System.Drawing.SystemColors.Control
                                TXT_LossSourceFixed.BackColor = System.Drawing.SystemColors.Control
                                TXT_Xt.BackColor = System.Drawing.SystemColors.Control
                            End If

                        Case OPT_Loss_K.Checked

                            TXT_Loss.BackColor = ControlColor
                            TXT_LossSourceFixed.BackColor = ControlColor
                            TXT_Xt.BackColor = ControlColor
                    End Select

                    ' The value from GetOption gates each event box: 1 highlights only the first
                    ' event value, while 2 or more highlights both.
                    If GetOption(FRM_Event, -1) >= 1 Then
                        TXT_EventValue_FirstEvent.BackColor = ControlColor
                    End If
                    If GetOption(FRM_Event, -1) >= 2 Then
                        TXT_EventValue_SecondEvent.BackColor = ControlColor
                    End If
                Else
                    ' Turning highlight off restores the window colour for input boxes and the
                    ' control colour for labels. TXT_Loss is always reset, but in Cv or Kv table
                    ' mode the other two loss boxes keep their gray.
                    ControlColor = System.Drawing.SystemColors.Window
                    BColor = System.Drawing.SystemColors.Control

                    TXT_Loss.BackColor = ControlColor
                    If OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked Then
                        If OPT_FixedLoss.Checked Then
                            TXT_LossSourceFixed.BackColor = ControlColor
                            TXT_Xt.BackColor = ControlColor
                        End If
                    ElseIf OPT_Loss_K.Checked Then
                        TXT_LossSourceFixed.BackColor = ControlColor
                        TXT_Xt.BackColor = ControlColor
                    End If
                    TXT_EventValue_FirstEvent.BackColor = ControlColor
                    TXT_EventValue_SecondEvent.BackColor = ControlColor
                End If
                LBL_ConnectedPipe_Upstream.BackColor = BColor
                LBL_ConnectedPipe_Downstream.BackColor = BColor
                TXT_Elevation.BackColor = ControlColor
                TXT_Control.BackColor = ControlColor
                ' With the first override function selected (index 0), the override value box
                ' stays gray whether highlighting is on or off.
                If CMB_OverrideFunction.SelectedIndex = 0 Then
                    TXT_OverrideValue.BackColor = System.Drawing.SystemColors.Control
                Else
                    TXT_OverrideValue.BackColor = ControlColor
                End If
                EventOperatorUndefinedCheck()
            Case System.Windows.Forms.Keys.K
                If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
                    Exit Sub
                End If

            Case System.Windows.Forms.Keys.F5
                ' Jumping needs more than one junction and a usage mode other than
                ' specwinUsageNormalNoJump. Ctrl passes the negated current index, Shift passes
                ' True as the second argument, and both together combine the two.
                If MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then

                    Select Case eventArgs.Modifiers
                        Case System.Windows.Forms.Keys.Control
                            JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                        Case System.Windows.Forms.Keys.Shift
                            JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                        Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
                            JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                        Case Else
                            JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
                    End Select

                    Call BTN_Jump_Click(BTN_Jump, New System.EventArgs)
                    KeyCode = 0
                End If
            Case System.Windows.Forms.Keys.F1
                BTN_Help_Click(BTN_Help, New System.EventArgs)
                KeyCode = 0
        End Select

    End Sub

    Private Sub ControlValveForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Enter triggers OK only when the general preference asks for it.
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
    End Sub

    Private Sub SetupFormBeforeLoad()
        'If you are using a grid control, you need to set it up here
        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        ' Must run before the loading calls below, which work through the form's junction object.
        Call SetFormObj()

        Call SetTabIconImages()
        TAB_Specs.ImageList = TabIcons

        Call ArrangeForm()
        LoadOverrideFunctions()
        New_JctLoad()
        ' The rate limit grid is sized in full, while the four transient grids are sized by their
        ' top and bottom rows only.
        SizeGridGeneric(GRD_RateLimits, 10, 0, False, False)

        SizeGridGenericTopBottomRowsOnly(GRD_ControlTransientData_FirstTransient, 10, 0)
        SizeGridGenericTopBottomRowsOnly(GRD_ControlTransientData_SecondTransient, 10, 0)

        SizeGridGenericTopBottomRowsOnly(GRD_FailureTransientData_ClosingTransient, 10, 0)
        SizeGridGenericTopBottomRowsOnly(GRD_FailureTransientData_OpeningTransient, 10, 0)

        SuppressClearOutput = True

        ' Both build strings are captured after all loading, so they describe the junction data as
        ' it stood when the form opened. The second call passes True for the output-dependent
        ' variant.
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)

        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)


        'get the full build string of the incoming data

    End Sub

End Class
