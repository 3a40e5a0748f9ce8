' Validates the check valve junction form when OK is pressed, handles its keyboard shortcuts and
' input highlighting, and prepares the form before it is shown. DataOnCloseOK runs a chain of
' checks that share one errorFound flag, so later checks still run after an earlier one fails.
' CloseFormFlag, cleared by the raw data check, is folded into that flag at the end. A
' double-click on the form goes through the KeyDown handler as F2, so highlighting has one code
' path. SetupFormBeforeLoad resets the jump and cancel flags and calls SetFormObj before it loads
' junction data and snapshots FormJctObj's build strings.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports System.Math

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization

    ''' <summary>
    ''' The initial pressure and temperature boxes each pair with a units combo, and DataOnCloseOK
    ''' passes each box together with its combo to the pressure and temperature checks.
    ''' </summary>
    Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialPressureUnits As UnitComboBox
    Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This check box decides whether LBL_IconSize and CMB_IconSize are enabled, as handled in
    ''' CHK_DefaultIconSize_CheckStateChanged.
    ''' </summary>
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents CMB_IconSize As RENVEVIAComboBox
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label

    ''' <summary>
    ''' Returns -1 (VB's True) when every check passes and 0 when any check sets errorFound or the
    ''' raw data check clears CloseFormFlag. Each CheckParameterMagnitude call takes a lower bound
    ''' and its comparison, then an upper bound and its comparison, and sets errorFound by
    ''' reference. No call exits early.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        ' In EXE_Mode, a runtime error skips to the next statement, so a failing check doesn't
        ' raise out of the close handler.
        If EXE_Mode Then On Error Resume Next
        DataOnCloseOK = -1 'This will be changed to 0 if error found on form
        CloseFormFlag = True
        Dim errorFound As Boolean = False
        ' The junction number is checked only when CurrentJctIndex is positive. A blank box is
        ' refilled from that junction's stored Number rather than treated as an error.
        If CurrentJctIndex > 0 Then
            ' only exists if coming from Jct form
            If Len(TXT_JctNumber.Text) = 0 Then
                TXT_JctNumber.Text = ToSTR(GlobalDeclarations.JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, errorFound)
            End If
        End If
        ' The following code checks for changes on the form and updates
        ' the appropriate variables.
        CheckParameterMagnitude(TXT_RestrictedArea, "Restricted Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
        If XTSEnabled Then
            ' The reopen pressure is checked only when XTSEnabled and its box is enabled, and it
            ' must be zero or more.
            If TXT_DeltaPressure.Enabled Then CheckParameterMagnitude(TXT_DeltaPressure, "Delta Reopen Pressure", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
        End If

        ' Error Check for variable loss grid and Cv Flag switching
        If TXT_Loss.Enabled Then
            ' The loss box is read three ways depending on the selected option: a K factor may be
            ' zero, while Cv or Kv must be strictly positive with no upper limit. For Cv and Kv,
            ' xt, FL and FD must satisfy 0 < x ≤ 1, so xt = 0.7 passes while 0 or 1.2 fail. The
            ' inner diameter must be positive.
            If OPT_Loss_KConstant.Checked Then
                CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
            ElseIf OPT_Loss_Cv.Checked Then
                CheckParameterMagnitude(TXT_Loss, "Valve Cv", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_xt, "Valve xt", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_FL, "FL", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_FD, "FD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
            ElseIf OPT_Loss_KvConstant.Checked Then
                CheckParameterMagnitude(TXT_Loss, "Valve Kv", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_xt, "Valve xt", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_FL, "FL", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_FD, "FD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
                CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")
            End If
        End If
        CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")

        ' Pressure and temperature go through their own helpers rather than
        ' CheckParameterMagnitude, and each helper is given its units combo.
        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", errorFound, True)
        CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, errorFound, True, "")
        ' The base area or diameter must be positive, but only while its box is enabled.
        If TXT_UserBaseArea.Enabled = True Then CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, errorFound, False, True, "")

        ' CheckRawData signals an overwrite by setting TempRawDataOverwrite to -1. In that case
        ' the value is reset to 0 for the next OK press and CloseFormFlag is cleared, which the
        ' end of this function turns into errorFound.
        TempRawDataOverwrite = 0 ' this is used to see if an overwrite has been done
        If Not TempRawDataObj Is Nothing Then
            CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)
            If TempRawDataOverwrite = -1 Then
                TempRawDataOverwrite = 0 ' reset for next time
                CloseFormFlag = False
            End If
        End If

        ' ************************************************************************ '
        '        DATA VALIDATION FOR INERTIA SWING CHECK BLOCKED CIRCUIT           '

        If OPT_Inertia_SwingCheck.Checked Then
            ' A temporary RawDataSet with one Y group is filled from the Cv-vs-theta grid. Its X
            ' values are in the preferred units at index 24 and its Y values have no units, so the
            ' first and last points can be compared with the open and closed settings.
            Dim TempValue(2) As Single, TempString As String, rowIndex As Integer, colIndex As Integer
            Dim NumRowsToCheck As Integer
            Dim RawDataObj(1) As RawDataSet
            Dim TempInt1 As Integer
            RawDataObj(1) = New RawDataSet
            With RawDataObj(1)
                .ResetNumYGroups(1)
                .XUnits = ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
            NumRowsToCheck = 2
            With GRD_CvVsTheta
                ' Row 0 is the header, so data starts at row 1, and a row is used only if its
                ' theta in column 1 is numeric. NumRowsToCheck serves as the last column index, so
                ' only column 2, the loss, is read. A non-numeric loss is replaced by the value
                ' from GetSpecialOutputFlags(3, False).
                For rowIndex = 1 To .Rows - 1
                    If IsNumeric(.TextMatrix(rowIndex, 1)) Then
                        For colIndex = 2 To NumRowsToCheck
                            If IsNumeric(.TextMatrix(rowIndex, colIndex)) Then
                                TempValue(colIndex) = CSingle(.TextMatrix(rowIndex, colIndex), False, False)
                            Else
                                TempValue(colIndex) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                            End If
                        Next colIndex
                        If EXE_Mode Then On Error Resume Next
                        TempInt1 = RawDataObj(1).AddXYData(CSingle(.TextMatrix(rowIndex, 1), False, False), TempValue(2), 1, -2, False)
                    End If
                Next rowIndex
            End With
            With RawDataObj(1)
                ' The end-point checks run only when at least two points were collected, so an
                ' empty or single-row table passes. Example: points (0, 2.5), (30, 1.0), (60, 0)
                ' pass with a fully open angle of 0, a loss of 2.5 and a fully closed angle of 60,
                ' while a last loss of 0.1 or a closed angle of 55 would fail. A blank box skips
                ' its own comparison, and every comparison is exact Single equality.
                If .NumDataPoints > 1 Then
                    If Len(TXT_FullyOpenAngle.Text) > 0 Then
                        If CSingle(TXT_FullyOpenAngle.Text, False, False) <> .XValue(1) Then
                            TempString = "The first Θ entered in the Valve Loss vs. Θ table must match the specified Θ When Fully Open value."
                            Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                            errorFound = True
                        End If
                    End If
                    If Len(TXT_Loss.Text) > 0 Then
                        If CSingle(TXT_Loss.Text, False, False) <> .YValue(1, 1) Then
                            TempString = "The first Loss Value in the Valve Loss vs. Θ table must match Full Open Loss value."
                            Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                            errorFound = True
                        End If
                    End If
                    If Len(TXT_FullyClosedAngle.Text) > 0 Then
                        If CSingle(TXT_FullyClosedAngle.Text, False, False) <> .XValue(.NumDataPoints) Then
                            TempString = "The last Θ entered in the Valve Loss vs. Θ table must match the specified Θ When Fully Closed value."
                            Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                            errorFound = True
                        End If
                    End If
                    ' The last loss must be exactly zero whether or not the fully closed angle box
                    ' is filled.
                    If Not .YValue(.NumDataPoints, 1) = 0 Then
                        TempString = "The last Loss Value in the Valve Loss vs. Θ table must be zero (valve is closed)."
                        Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                        errorFound = True
                    End If
                End If
            End With
            ' Erase drops the temporary data set so nothing built for this check outlives the
            ' call.
            Erase RawDataObj
            ' The orientation angle is checked only when the user chooses to specify it, and it
            ' must lie from -90 to 90 inclusive.
            If OPT_ValveOrientation_SpecifyAngle.Checked Then
                CheckParameterMagnitude(CMB_ValveOrientationAngle, "Valve Orientation Angle", -90, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 90, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, errorFound, False, True, "")
            End If
        End If

        ' The constants grid is checked last. After that, a cleared CloseFormFlag counts as an
        ' error even if every field check passed.
        CheckGRD_Constants(errorFound)
        If CloseFormFlag = False Then errorFound = True

        If errorFound Then DataOnCloseOK = 0
    End Function

    ''' <summary>
    ''' A double-click on the form is handled as an F2 key press, which toggles highlighting.
    ''' </summary>
    Private Sub CheckValveForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        Call CheckValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The label and the combo share one enabled state, the inverse of the default check box,
        ' copied from the label to the combo. When the box is unchecked, the combo is set to the
        ' workspace's junction icon size. Any exception from that lookup is swallowed, which
        ' leaves the previous selection in place.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'before closing, the form must release all resources.
        'this is important as the form would not be closeable/releasable 
        Try
            ' Exceptions from disposing the controls are ignored so that closing the form still
            ' proceeds.
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' F2 toggles highlighting of the valve's input boxes, F5 jumps to another junction, and F1
    ''' opens help.
    ''' </summary>
    Private Sub CheckValveForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim SpecialControlColor, SpecialFrameColor As System.Drawing.Color
        If EXE_Mode Then On Error Resume Next

        ' Checks for F1, and Ctrl-K (F1) key press
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' HighlightOn is flipped and then compared with -1, VB's True. If the new state
            ' differs from ParameterData.Highlight, the main window's highlight menu handler is
            ' called with True.
            HighlightOn = Not HighlightOn
            If Not HighlightOn = ParameterData.Highlight Then GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(True)
            If HighlightOn = -1 Then
                SpecialControlColor = GetHighlightColor
                SpecialFrameColor = SpecialControlColor
                LBL_ConnectedPipe_Downstream.BackColor = SpecialControlColor
                TXT_DeltaPressure.BackColor = SpecialControlColor
                TXT_CloseVelocity.BackColor = SpecialControlColor
                ' When turning highlighting on, the loss box, the base area box (only for base
                ' area types 2 and 3) and xt (only for Cv or Kv) are coloured conditionally. The
                ' shared assignments further down then colour the loss box for every option.
                If OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked Then
                    TXT_Loss.BackColor = SpecialControlColor
                End If
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue()
                    Case 2, 3
                        TXT_UserBaseArea.BackColor = SpecialControlColor
                End Select
                If OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked Then
                    TXT_xt.BackColor = SpecialControlColor
                End If
                TXT_DiskInertia.BackColor = SpecialControlColor
                TXT_LengthToCG.BackColor = SpecialControlColor
                TXT_DiskArea.BackColor = SpecialControlColor
                TXT_DiskWeight.BackColor = SpecialControlColor
                TXT_SpringConstant.BackColor = SpecialControlColor
                TXT_ValveClosedTorque.BackColor = SpecialControlColor
                TXT_FullyOpenAngle.BackColor = SpecialControlColor
                TXT_FullyClosedAngle.BackColor = SpecialControlColor
            Else
                'toggle off
                SpecialControlColor = SystemColors.Window
                ' Turning highlighting off uses the window colour for text boxes and the control
                ' colour for labels and disabled boxes, so a disabled base area box goes grey
                ' rather than white.
                SpecialFrameColor = SystemColors.Control
                If OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked Then
                    TXT_xt.BackColor = SpecialControlColor
                End If
                With TXT_UserBaseArea
                    If .Enabled Then .BackColor = SpecialControlColor Else .BackColor = SpecialFrameColor
                End With
            End If
            ' From here both states share the same assignments. In the on state the frame and
            ' control colours are the same highlight colour, while in the off state the pipe
            ' labels get SystemColors.Control. The outlet elevation box takes the control colour
            ' whenever CHK_ElevationSame is checked.
            TXT_Loss.BackColor = SpecialControlColor

            LBL_ConnectedPipe_Upstream.BackColor = SpecialFrameColor
            LBL_ConnectedPipe_Downstream.BackColor = SpecialFrameColor
            TXT_DeltaPressure.BackColor = SpecialControlColor
            TXT_CloseVelocity.BackColor = SpecialControlColor
            TXT_Elevation.BackColor = SpecialControlColor
            If CHK_ElevationSame.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                TXT_ElevationOut.BackColor = SpecialControlColor
            Else
                TXT_ElevationOut.BackColor = SystemColors.Control
            End If
            TXT_DeltaPressure.BackColor = SpecialControlColor
            TXT_DiskInertia.BackColor = SpecialControlColor
            TXT_LengthToCG.BackColor = SpecialControlColor
            TXT_DiskArea.BackColor = SpecialControlColor
            TXT_DiskWeight.BackColor = SpecialControlColor
            TXT_SpringConstant.BackColor = SpecialControlColor
            TXT_ValveClosedTorque.BackColor = SpecialControlColor
            TXT_FullyOpenAngle.BackColor = SpecialControlColor
            TXT_FullyClosedAngle.BackColor = SpecialControlColor
            ' After recolouring, ValidateControlInputs runs, and the handler exits so no other key
            ' branch is tried.
            ValidateControlInputs()
            Exit Sub

        ElseIf eventArgs.Modifiers = (System.Windows.Forms.Keys.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
            Exit Sub

        ElseIf KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And Not FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            Select Case eventArgs.Modifiers
                Case System.Windows.Forms.Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                Case System.Windows.Forms.Keys.Shift
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                Case System.Windows.Forms.Keys.Shift + System.Windows.Forms.Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                Case Else
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End Select
            ' Thus, if jumping in reverse, you will be jumping to a
            ' junction which has a lower index than the current
            ' jct index.
            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            ' KeyCode is a local copy, so zeroing it leaves the event args unchanged.
            KeyCode = 0

        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub

    Private Sub CheckValveForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' When the general preference is set, pressing Enter triggers BTN_OK; otherwise the form
        ' has no accept button.
        If GeneralPref.EnterToCloseForm = True Then Me.AcceptButton = BTN_OK Else Me.AcceptButton = Nothing
        SetFonts(Me)
    End Sub

    Private Sub SetupFormBeforeLoad()

        ' Resetting these flags on every setup keeps an earlier visit's cancel or jump from
        ' carrying over.
        Cancelled = False
        'this is a flag saying user escaped out of form.
        JumpToJctIndex = 0
        JumpToPipeIndex = 0
        'this is the junction number to jump to. It is initially set to zero
        'to indicate no jump
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        ' Set form object
        SetFormObj()

        RawDataFileName = "None"
        SetTabIconImages()
        TAB_Specs.ImageList = TabIcons

        ' Set default attributes and values
        ' Displays as read in class data
        ArrangeForm()
        New_JctLoad()
        SizeGridGenericTopBottomRowsOnly(GRD_LossMultiplier, 10, 0)
        SizeGridGenericTopBottomRowsOnly(GRD_CvVsTheta, 10, 0)
        ' The two BuildData snapshots are taken after ArrangeForm and New_JctLoad have run, so
        ' they record the junction as the form opens. The second call differs only in passing True
        ' as its second argument.
        SuppressClearOutput = True
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub

End Class
