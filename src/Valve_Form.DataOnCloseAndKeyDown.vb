' Validates a valve junction's inputs when its window closes, and handles the window's keyboard
' shortcuts. DataOnCloseOK runs field checks that receive a shared ErrFlag, while table and
' special-condition checks clear CloseFormFlag; the two are merged at the end so that either one
' makes the result False. ValveForm_KeyDown toggles parameter highlighting on F2, jumps to another
' junction on F5, opens help on F1 and ignores Ctrl+K, and a double-click on the form reaches the
' F2 path. CheckOptionalDataOnTab marks the Optional tab with an icon when optional settings
' differ from their defaults. Option Compare Text makes the text comparisons with = in this file
' case-insensitive.
Option Compare Text

#Region "Imports"
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Imports C1.Win.C1FlexGrid
Imports SharedSpecs
#End Region

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    Private Function DataOnCloseOK() As Boolean
        ' Error skipping is only active in EXE_Mode; there a failing statement is passed over and
        ' validation goes on, so the result still depends only on the flags.
        If EXE_Mode = True Then On Error Resume Next
        ' Starts as True and is set to False only at the very end, after every check has run, so
        ' the user sees all messages in one pass.
        DataOnCloseOK = True

        ' Cleared directly by the table and special-condition checks below, which do not touch
        ' ErrFlag; it is folded into ErrFlag just before the function returns.
        CloseFormFlag = True
        Dim ErrFlag As Boolean = False

        ' The junction number is checked only when a junction is current (index above 0); an empty
        ' box is refilled from the stored junction number instead of being reported as an error.
        If CurrentJctIndex > 0 Then
            If String.IsNullOrEmpty(TXT_JctNumber.Text) = True Then
                TXT_JctNumber.Text = CommonStrings.ToSTR(GlobalDeclarations.JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, ErrFlag)
            End If

        End If

        ' Runs before CheckGRDS_Transient at the end of this function, which checks the transient
        ' grids.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        ' CdA must be strictly greater than 0, with no upper limit.
        CommonControls.CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ErrFlag, True)
        CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ErrFlag, True, "")
        ' Back pressure is checked only while its box is enabled, but back temperature is checked
        ' either way.
        If TXT_BackPressure.Enabled = True Then
            CheckSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "Exit Pressure", ErrFlag, True)
        End If
        CheckSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits, ErrFlag, True, "")


        ' For a Darby 3K source, the three K parts are checked separately and each must be at
        ' least 0; a plain constant K uses only TXT_Loss.
        If OPT_Loss_KConstant.Checked = True Or OPT_ValveSource_Darby3K.Checked = True Then
            If OPT_ValveSource_Darby3K.Checked = True Then
                CommonControls.CheckParameterMagnitude(TXT_Loss, "K1", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                CommonControls.CheckParameterMagnitude(TXT_Loss2, "Ki", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                CommonControls.CheckParameterMagnitude(TXT_Loss3, "Kd", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")

            Else
                CommonControls.CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")

            End If
        ElseIf OPT_Loss_EquivLength.Checked = True Then
            CommonControls.CheckParameterMagnitude(TXT_Loss, "Equivalent Length", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")

        ElseIf OPT_Loss_CvConstant.Checked = True Or OPT_Loss_KvConstant.Checked = True Then
            ' With the Characteristic source, percent open must lie in 0..100 inclusive, and the
            ' Cv or Kv comes from the percent open table rather than being typed in.
            If OPT_ValveSource_Characteristic.Checked = True Then
                CommonControls.CheckParameterMagnitude(TXT_PctOpen, "Percent Open", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")

                ' A negative result from GetMaxCvFromTable means the table has no usable 100% open
                ' point; the first tab is then shown so the user can fix the table.
                If GetMaxCvFromTable() < 0 Then
                    CloseFormFlag = False
                    ShowMessage("With the Characteristic Loss Source selected, the Percent Open table must at least have a 100% open Cv data point.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

                    TAB_Specs.SelectedIndex = 0
                End If

                If OPT_Loss_CvConstant.Checked = True Then
                    ' Here Cv/Kv may equal 0, while the branch without a Characteristic source
                    ' requires it to be strictly greater than 0.
                    CommonControls.CheckParameterMagnitude(TXT_Loss, "Valve Cv", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                Else
                    CommonControls.CheckParameterMagnitude(TXT_Loss, "Valve Kv", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                End If

                ' PctOpen dataset is now RawDataSet
                If FormJctObj.JValve.OpenPctInfo.GetNumValidPoints(3) < 2 Then
                    ' Needs at least two valid points from OpenPctInfo; one point alone blocks
                    ' closing, because two are the fewest that define a curve.
                    CloseFormFlag = False
                    ShowMessage("At least two valid points of xT Characteristic data are required." _
                    , MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                End If

            Else
                ' Without the Characteristic source, Cv/Kv must be strictly positive and xT must
                ' lie in (0, 1], e.g. 0.7 passes while 0 and 1.2 fail.
                If OPT_Loss_CvConstant.Checked = True Then
                    CommonControls.CheckParameterMagnitude(TXT_Loss, "Valve Cv", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                Else
                    CommonControls.CheckParameterMagnitude(TXT_Loss, "Valve Kv", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
                End If

                CommonControls.CheckParameterMagnitude(TXT_xt, "Valve xT", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")
            End If

            ' FL and FD must lie in (0, 1] and the inner diameter must be positive for every Cv or
            ' Kv model, whatever the source.
            CommonControls.CheckParameterMagnitude(TXT_FL, "FL", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_FD, "FD", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")


            ' The open-percent transient check runs only when XTS is enabled or GetAppNumber
            ' returns 9 or 20.
            If GlobalDeclarations.XTSEnabled Or GetAppNumber("") = 9 Or
               GetAppNumber("") = 20 Then

                If OPT_AbsoluteTransient_OpenPct.Checked = True Then
                    'look for at least two values in percent open grid
                    Dim numpos As Integer = 0
                    Dim hasOneHundred As Boolean = False
                    ' Row 0 is skipped as the header. A row counts only when both column 1
                    ' (percent) and column 2 (Cv/Kv) hold text, e.g. rows ("0","0"), ("50",""),
                    ' ("100","120") give numpos = 2 and hasOneHundred = True.
                    For Rowndx As Integer = 1 To GRD_PctOpen.Rows - 1
                        If Not CommonStrings.EmptyString(GRD_PctOpen.TextMatrix(Rowndx, 1)) Then
                            If Not CommonStrings.EmptyString(GRD_PctOpen.TextMatrix(Rowndx, 2)) Then
                                numpos += 1
                                ' Only the exact text "100" counts as fully open, so a row entered
                                ' as "100.0" does not set hasOneHundred.
                                If GRD_PctOpen.TextMatrix(Rowndx, 1) = "100" Then hasOneHundred = True
                            End If
                        End If
                    Next Rowndx
                    ' Too few points takes precedence; the missing-100% message appears only when
                    ' at least two points exist.
                    If numpos < 2 Then
                        If OPT_Loss_CvConstant.Checked Then
                            ShowMessage("You must enter a Cv vs. Percent Open profile to apply an Open Percent transient.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                        Else
                            ShowMessage("You must enter a Kv vs. Percent Open profile to apply an Open Percent transient.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

                        End If
                        CloseFormFlag = False

                    ElseIf hasOneHundred = False Then
                        If OPT_Loss_CvConstant.Checked Then
                            ShowMessage("You must enter a Cv value corresponding to 100% Percent Open on the Loss Model Tab to use an Open Percent valve transient.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                        Else
                            ShowMessage("You must enter a Kv value corresponding to 100% Percent Open on the Loss Model Tab to use an Open Percent valve transient.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

                        End If
                        CloseFormFlag = False

                    End If
                End If
            End If

            'Invalid Initial Valve Open Percent special condition
            If (OPT_ValveSource_Characteristic.Checked) Then
                ' Applies only to the Characteristic source. When the initial percent open is
                ' judged near 0 and no special condition is chosen, the valve must be set to
                ' Closed first.
                If (CommonNumbers.NearRealNumbers(CommonNumbers.CSingle(TXT_PctOpen.Text, False, False), 0, 0.999) AndAlso OPT_SpecialCondition_None.Checked) Then
                    ShowMessage("The special condition must be set to Closed when using an initial Open Percent of 0%.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    CloseFormFlag = False
                End If
            End If

        End If
        ' The design factor is checked for every loss model and must be strictly positive.
        CommonControls.CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")

        ' The base area is checked only while its box is enabled, which depends on the base area
        ' type chosen.
        If TXT_UserBaseArea.Enabled = True Then
            CommonControls.CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")

        End If


        ' The overwrite code is reset before CheckRawData. A result of -1 blocks closing and is
        ' reset to 0 so the next close attempt starts clean.
        TempRawDataOverwrite = 0
        If TempRawDataObj IsNot Nothing Then
            CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)
            If TempRawDataOverwrite = -1 Then
                TempRawDataOverwrite = 0
                CloseFormFlag = False
            End If
        End If
        ' The grid checks run last, after all single-field checks, and share the same ErrFlag.
        CheckGRDS_Transient(ErrFlag)

        CheckGRD_Constants(ErrFlag)
        CheckGRDPctOpen(ErrFlag)
        ' Merges the two flags: e.g. a missing 100% point leaves ErrFlag False but clears
        ' CloseFormFlag, which still produces a False result here.
        If CloseFormFlag = False Then
            ErrFlag = True
        End If
        If ErrFlag = True Then
            DataOnCloseOK = False
        End If
    End Function

    ''' <summary>
    ''' A double-click on the form raises the same F2 highlight toggle as the keyboard.
    ''' </summary>
    Private Sub ValveForm_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles Me.DoubleClick

        ValveForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
    End Sub

    ''' <summary>
    ''' Icon 4 is shown when any optional setting differs from its default; otherwise -1 removes the
    ''' icon.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        Dim tabPage As RENVEVIATabPage
        tabPage = TAB_Optional
        ' The caption is trimmed, and an empty caption stays empty instead of calling Trim on it.
        tabPage.Text = If(String.IsNullOrEmpty(TAB_Optional.Text), "", TAB_Optional.Text.Trim)

        ' The design factor is compared as text, so "1.0" differs from "1" and still shows the
        ' icon.
        If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_None.Checked = False Then
            tabPage.ImageIndex = 4
        Else
            If CHK_FillingDrainingVentProperties.Checked = True Then
                tabPage.ImageIndex = 4
            Else
                ' Sets it back to default  (no icon)
                tabPage.ImageIndex = -1
            End If

        End If


    End Sub

    ''' <summary>
    ''' F2, Ctrl+K, F5 and F1 are tested in that order, so F2 is handled whatever modifiers are
    ''' held.
    ''' </summary>
    Private Sub ValveForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 key bits of KeyData, so integer division by &H10000
        ' leaves Shift = 1, Control = 2 and Alt = 4, e.g. Ctrl+Shift gives 3.
        Dim ShiftState As Integer = eventArgs.KeyData \ &H10000
        If EXE_Mode = True Then On Error Resume Next

        ' Each press flips HighlightOn. When the new state differs from ParameterData.Highlight,
        ' the MDI highlight option routine is called.
        If KeyCode = Keys.F2 Then
            HighlightOn = Not HighlightOn
            If HighlightOn <> ParameterData.Highlight Then
                FORMMDI.MNU_OptionsHighlight(True)
            End If

            Dim JunctionHighlightColor As Color
            Dim ValveHighlightColor As Color
            ' With highlighting on, required inputs get the highlight color. With it off, editable
            ' inputs go back to Window and labels or read-only boxes go back to Control.
            If HighlightOn Then
                JunctionHighlightColor = GetHighlightColor()
                ValveHighlightColor = JunctionHighlightColor
                ' pipe downstream
                If GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Unchecked Then
                    ' An unchecked exit-valve box highlights the downstream pipe label. A checked
                    ' box greys the label and highlights back pressure instead, plus back
                    ' temperature only when heat transfer is modeled.
                    LBL_ConnectedPipe_Downstream.BackColor = JunctionHighlightColor
                ElseIf GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Checked Then
                    LBL_ConnectedPipe_Downstream.BackColor = SystemColors.Control
                    TXT_BackPressure.BackColor = JunctionHighlightColor
                    If IsHeatTransferModeled() Then
                        TXT_BackTemperature.BackColor = JunctionHighlightColor
                    End If
                End If
                ' valve source entry table

                Select Case LocalAltLossFactorMethod

                    ' The three 3K boxes are highlighted only when the alternate-loss list value
                    ' is 11 or the user source is chosen.
                    Case alternateLossMethodEnum.alternateLossMethod3K
                        If CMB_AltLoss.RENVEVIAListSelectedValue = 11 Or OPT_ValveSource_User.Checked Then
                            TXT_Loss.BackColor = JunctionHighlightColor
                            TXT_Loss2.BackColor = JunctionHighlightColor
                            TXT_Loss3.BackColor = JunctionHighlightColor
                        End If


                    Case alternateLossMethodEnum.alternateLossMethodBaldwin, alternateLossMethodEnum.alternateLossMethodIdelchik

                        If CMB_AltLoss.RENVEVIAListSelectedValue = 3 Or OPT_ValveSource_User.Checked Then
                            TXT_LengthVal.BackColor = JunctionHighlightColor
                        End If

                End Select

                ' The base area box is highlighted only for the user-entered diameter or area
                ' types.
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    Case CInt(BaseAreaTypeEnum.baseareaUserDiameter), CInt(BaseAreaTypeEnum.baseareaUserArea)
                        TXT_UserBaseArea.BackColor = JunctionHighlightColor
                End Select

                ' The first event value is highlighted unless the transient starts on time; the
                ' second event value only for dual cyclic or dual sequential starts.
                If OPT_StartTransient_Time.Checked = False Then
                    TXT_EventValue_FirstEvent.BackColor = JunctionHighlightColor
                End If

                If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
                    TXT_EventValue_SecondEvent.BackColor = JunctionHighlightColor
                End If

            Else
                ' In the off state, JunctionHighlightColor becomes the normal editable color, so
                ' the shared code below restores plain colors instead of highlights.
                JunctionHighlightColor = SystemColors.Window
                ValveHighlightColor = SystemColors.Control
                LBL_ConnectedPipe_Downstream.BackColor = ValveHighlightColor

                TXT_PctOpen.BackColor = JunctionHighlightColor


                TXT_xt.BackColor = JunctionHighlightColor
                TXT_Loss.BackColor = JunctionHighlightColor
                TXT_Loss2.BackColor = JunctionHighlightColor
                TXT_Loss3.BackColor = JunctionHighlightColor

                If (OPT_Loss_CvConstant.Checked = True Or OPT_Loss_KvConstant.Checked = True) Then
                    TXT_xt.BackColor = JunctionHighlightColor
                End If

                If GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Checked Then
                    TXT_BackPressure.BackColor = JunctionHighlightColor

                    If IsHeatTransferModeled() Then
                        TXT_BackTemperature.BackColor = JunctionHighlightColor
                    Else
                        TXT_BackTemperature.BackColor = ValveHighlightColor
                    End If

                    ' The base area is reset here only when the exit-valve box is checked.
                    With TXT_UserBaseArea
                        If .Enabled = True Then
                            .BackColor = JunctionHighlightColor
                        Else
                            .BackColor = ValveHighlightColor
                        End If
                    End With

                Else
                    TXT_BackPressure.BackColor = ValveHighlightColor
                    TXT_BackTemperature.BackColor = ValveHighlightColor
                End If

                TXT_EventValue_FirstEvent.BackColor = JunctionHighlightColor
                TXT_EventValue_SecondEvent.BackColor = JunctionHighlightColor
            End If

            ' color percent open grid
            ColorPctOpenGrid()

            ' pipe upstream
            LBL_ConnectedPipe_Upstream.BackColor = ValveHighlightColor
            ' elevation
            TXT_Elevation.BackColor = JunctionHighlightColor
            ' elevation out
            If CHK_ElevationSame.CheckState = CheckState.Unchecked Then
                TXT_ElevationOut.BackColor = JunctionHighlightColor
            Else
                TXT_ElevationOut.BackColor = SystemColors.Control
            End If

            ' Select Case True runs only the first option that is checked, so the order of cases
            ' matters. Because it runs in both states, read-only boxes are set back to Control
            ' even when highlighting is turned off.
            With Me
                Select Case True
                    Case .OPT_Loss_CvConstant.Checked, .OPT_Loss_KvConstant.Checked
                        If .OPT_ValveSource_Characteristic.Checked Then
                            .TXT_PctOpen.BackColor = JunctionHighlightColor
                            .TXT_Loss.BackColor = SystemColors.Control
                            .TXT_xt.BackColor = SystemColors.Control
                        Else
                            .TXT_Loss.BackColor = JunctionHighlightColor
                            .TXT_xt.BackColor = JunctionHighlightColor
                        End If

                    Case .OPT_Loss_KConstant.Checked
                        ' valve form loss frame
                        If .OPT_ValveSource_Handbook.Checked Then
                            .TXT_Loss.BackColor = SystemColors.Control
                        Else
                            .TXT_Loss.BackColor = JunctionHighlightColor

                            If .OPT_ValveSource_Characteristic.Checked Then
                                .TXT_PctOpen.BackColor = JunctionHighlightColor
                            End If
                        End If

                    Case .OPT_ValveSource_EquivLength.Checked
                        ' valvesource
                        If .CMB_AltLoss.RENVEVIAListSelectedValue = 3 Or .OPT_ValveSource_User.Checked Then
                            .TXT_LengthVal.BackColor = JunctionHighlightColor
                            .TXT_AdjustedLengthVal.BackColor = SystemColors.Control

                        Else
                            .TXT_LengthVal.BackColor = SystemColors.Control
                            .TXT_AdjustedLengthVal.BackColor = SystemColors.Control
                        End If

                    Case .OPT_ValveSource_Darby3K.Checked
                        If .CMB_AltLoss.RENVEVIAListSelectedValue = 11 Or .OPT_ValveSource_User.Checked Then
                            .TXT_Loss.BackColor = JunctionHighlightColor
                            .TXT_Loss2.BackColor = JunctionHighlightColor
                            .TXT_Loss3.BackColor = JunctionHighlightColor

                        Else
                            .TXT_Loss.BackColor = SystemColors.Control
                            .TXT_Loss2.BackColor = SystemColors.Control
                            .TXT_Loss3.BackColor = SystemColors.Control
                        End If

                    Case .OPT_Loss_ReducedPort.Checked
                        ' valve form reduced port frame
                        .TXT_Loss.BackColor = SystemColors.Control
                        .TXT_PortDia.BackColor = JunctionHighlightColor
                        If .TXT_InletAngle.Enabled = True Then
                            .TXT_InletAngle.BackColor = JunctionHighlightColor
                        Else
                            .TXT_InletAngle.BackColor = SystemColors.Control
                        End If

                        If .CHK_AngleSame.Checked = False Then
                            .TXT_OutletAngle.BackColor = JunctionHighlightColor
                        Else
                            .TXT_OutletAngle.BackColor = SystemColors.Control
                        End If

                End Select
            End With

            ' These handlers are called with Nothing as sender and arguments, so they must not
            ' rely on either. Running them last means any colors or states they set win over the
            ' ones above.
            EventOperatorUndefinedCheck()
            ValidateControlInputs()
            OPT_XtSource_OpenPct_CheckedChanged(Nothing, Nothing)
            OPT_XtSource_User_CheckedChanged(Nothing, Nothing)

        ElseIf (eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K) Then
            ' Ctrl+K is consumed without any action, so it never reaches the F5 or F1 tests.
            Return

        ElseIf KeyCode = Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then

            ' F5 needs more than one junction and a usage that allows jumping. Ctrl passes the
            ' negated index (e.g. 5 becomes -5), and Shift passes True as the second argument to
            ' FindNextJct.
            Select Case eventArgs.Modifiers
                Case Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                Case Keys.Shift
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                Case Keys.Shift Or Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                Case Else
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End Select
            ' The jump button handler is reused so that a keyboard jump follows the same path as
            ' clicking the button.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            ' KeyCode is a local copy, so clearing it changes only this variable and not
            ' eventArgs.
            KeyCode = 0
            Exit Sub

        ElseIf KeyCode = Keys.F1 Then
            ' F1 reuses the Help button handler.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
            Exit Sub

        End If

    End Sub
#End Region

End Class
