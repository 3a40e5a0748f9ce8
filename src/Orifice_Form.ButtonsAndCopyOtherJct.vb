' Handles the buttons, lists, grid, tabs and combo boxes of the orifice junction specification
' window, and validates its inputs before it closes. Edits go into the working object FormJctObj,
' and a shared LoadFlag stops change handlers from acting while controls are refilled from data.
' Copying data from another junction uses slot 0 of JctObj as a scratch object that the copy
' dialog edits. Closing through OK or a jump first goes through UnloadJctData, which must succeed
' before the form closes. Option Compare Text makes the literal text checks below, such as
' "(None)", case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports AFT.Core
Imports AFT.VisualBasic.Compatibility
Imports C1.Win.C1FlexGrid

Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Rejects any grid edit that does not parse as a real number. Double.TryParse uses the current
    ''' culture, so the accepted decimal separator follows the user's locale.
    ''' </summary>
    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        ' user has enter a value for a custom constant
        ' make sure that the value is valid, otherwise cancel the edit
        ' GRD_Constants.Text property is set automatically by the grid control

        If eventArgs.Row < 4 Then Exit Sub

        Dim ConstantName As Integer
        Dim ParamName As Integer
        Dim MagnitudeIndex As Single


        Dim TempStr As String

        Try
            With GRD_Constants

                ' An empty cell is stored as "0" rather than rejected, so clearing a constant sets
                ' it to zero.
                If String.IsNullOrEmpty(.EditText) Then
                    .EditText = "0"
                Else
                    Dim Value As Double
                    If Not Double.TryParse(.EditText, Value) Then
                        TempStr = "Only real numbers are allowed for constants. Please enter a new constant."
                        ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If

                ' RowData holds an integer constant id, and dividing it by 100 and truncating
                ' gives its parameter group. For example, 1203 gives 12.
                ConstantName = CInt(.RowData(eventArgs.Row))
                ParamName = CInt(Int(ConstantName / 100))

                eventArgs.Cancel = False

            End With
        Catch ex As Exception
            ShowMessage(ex, Me)
            ' Any exception cancels the edit, so the cell keeps its previous value.
            eventArgs.Cancel = True
        End Try

    End Sub

    Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click

        ' Stores the axis maximum from the text box and then redraws the curve with that limit.
        FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text, False, False)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)


    End Sub

    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged


        With LST_Undefined
            ' Clears any selection as soon as the list has entries, so this list only displays
            ' items and does not act on a choice.
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With


    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged


        ' The status list is rebuilt only when the last tab is shown. The optional-data and
        ' design-alert checks run on every tab change.
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then UpdateStatusList()

        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub

    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged


        ' Stores the new maximum on each keystroke but does not redraw. It only enables the update
        ' button, so the graph changes when that button is clicked.
        FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click


        ' Cancelled and the Cancel result tell the caller to discard the edits.
        ' SuppressClearOutput is reset so that it does not carry over to later actions.
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()

    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click


        ChangeJctIcon(IMG_Icon, FormJctObj)

    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click


        TXT_Notes.Text = ""
        ' Calls the same notes check as on leaving the box, so the notes tab indicator updates
        ' right away when the text is cleared.
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave


        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

    End Sub

    Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click


        Dim CurveFitFormObj As CurveFit_Form
        Dim CurveFitResult As System.Windows.Forms.DialogResult
        ' In EXE_Mode, errors in this handler are skipped so that the user gets no error dialog.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not LoadFlag Then
            ' Outside a load, changing loss data marks the selected custom component as no longer
            ' matching.
            ChkCustomVal(CMB_CustomList)
        End If

        ' Stops any flashing that draws attention to this button, because the user is now acting
        ' on it.
        ButtonFlash(False)

        'Load
        CurveFitFormObj = New CurveFit_Form

        CurveFitFormObj.ShowJctData(Me, False)

        'show
        CurveFitResult = CurveFitFormObj.ShowDialog(Me)

        BringToFront()

        ' On any result other than OK, the temporary raw data object is dropped if it was never
        ' filled (index 0 and no points). This way an empty set is not left behind to be checked
        ' on close.
        If CurveFitResult <> System.Windows.Forms.DialogResult.OK Then
            'if user cancelled then
            With TempRawDataObj
                If .TempObjIndex = 0 And .NumDataPoints = 0 Then
                    TempRawDataObj = Nothing
                End If
            End With
            CommonControls.DisposeControls(CurveFitFormObj)
            Exit Sub
        End If

        'Retrieve Data from the form
        CurveFitFormObj.XferJctDataFromForm(Me)


        ' After the curve-fit data is accepted, the loss controls are rearranged and the graph tab
        ' is shown so the new curve is visible.
        LossControlArrangement(Me, 1)


        DisplaySpecWinCurveData(Me, FormJctObj, 0)

        TAB_Curve.SelectedTab = TAB_Curve_Graph

        CommonControls.DisposeControls(CurveFitFormObj)

    End Sub

    ''' <summary>
    ''' Each tick toggles the button between the normal and flash colours, counting a flash each
    ''' time the flash colour is applied. For example, with NumFlashes 3 the count reaches 3 on the
    ''' fifth tick, and the sixth tick stops the timer, which takes about 1.5 s at 250 ms.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick

        With BTN_Constants

            ' While the button is hidden, disabled or loading, ticks do nothing, so the count
            ' pauses instead of advancing.
            If .Visible And .Enabled And Not LoadFlag Then

                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = SystemColors.Control
                End If

            End If
        End With

    End Sub

    ''' <summary>
    ''' NumFlashes 0 turns flashing off entirely. The count is reset on every call so that each
    ''' flashing run starts fresh.
    ''' </summary>
    Private Sub ButtonFlash(ByRef State As Boolean)

        If GeneralPref.NumFlashes = 0 Then Exit Sub
        ButtonFlashCount = 0
        With TIM_ButtonFlash
            ' Starts the timer only if it is not already running, so repeated requests do not
            ' restart a run. Any other call stops it and restores the normal colour.
            If State And Not .Enabled Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_Constants.BackColor = System.Drawing.SystemColors.Control
            End If
        End With

    End Sub

    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave

        ButtonFlash(False)

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click


        HelpSource.HelpLinks(HelpSource.HelpEnum.Orifice_Specifications_Window).OpenHelpFile()

    End Sub

    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click

        Dim FindObjectFormObj As FindWkspcObjects_Form
        Dim OldJctIndex As Integer

        FindObjectFormObj = New FindWkspcObjects_Form

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' If the current data cannot be unloaded, pending jump targets are cleared and the form
        ' stays as it is.
        If Not UnloadJctData() Then
            JumpToJctIndex = 0 : JumpToPipeIndex = 0 : Exit Sub
        End If

        OldJctIndex = CurrentJctIndex

        ' With no pending target, the user picks one in the find dialog. Otherwise the pending
        ' pipe or junction index is put into the dialog without showing it, and a pipe takes
        ' precedence over a junction.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            FindObjectFormObj.ShowJump(Me)
            FindObjectFormObj.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                FindObjectFormObj.JumpToPipeIndex = JumpToPipeIndex
                FindObjectFormObj.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                FindObjectFormObj.JumpToPipeIndex = 0
                FindObjectFormObj.JumpToJctIndex = JumpToJctIndex
            End If
        End If

        ' Cancelling, or choosing the junction already open, abandons the jump and clears the
        ' pending targets.
        If FindObjectFormObj.DialogResult = System.Windows.Forms.DialogResult.Cancel Or FindObjectFormObj.JumpToJctIndex = OldJctIndex Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0 : JumpToJctIndex = 0
            FindObjectFormObj.Dispose()
            Exit Sub
        End If

        If FindObjectFormObj.JumpToJctIndex > 0 Then
            ' A junction of the same type is reloaded into this same window. The working object
            ' and temporary raw data are reset before CurrentJctIndex changes and New_JctLoad
            ' refills the controls.
            If JctObj(FindObjectFormObj.JumpToJctIndex).JctType = JctObj(OldJctIndex).JctType Then
                SetFormObj()
                TempRawDataObj = Nothing
                CurrentJctIndex = FindObjectFormObj.JumpToJctIndex
                FORMInput.JumpToJctIndex = CurrentJctIndex
                SelectObjectGraphics(CurrentJctIndex)
                New_JctLoad()
                JumpToPipeIndex = 0 : JumpToJctIndex = 0
            Else
                ' A different junction type cannot be shown here, so the target is recorded and
                ' the form closes with OK, leaving the caller to open the matching window.
                JumpToJctIndex = FindObjectFormObj.JumpToJctIndex
                JumpToPipeIndex = FindObjectFormObj.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex
                SelectObjectGraphics(JumpToJctIndex)
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Else
            JumpToJctIndex = FindObjectFormObj.JumpToJctIndex
            JumpToPipeIndex = FindObjectFormObj.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex
            ' Pipe targets are passed to SelectObjectGraphics with the index negated, while
            ' junction targets are passed as positive indices.
            SelectObjectGraphics(-JumpToPipeIndex)
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

        FindObjectFormObj.Dispose()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' If UnloadJctData reports a failure, the window stays open and the user's data is kept.
        If Not UnloadJctData() Then Exit Sub

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    ''' <summary>
    ''' Derives the loss factor from the entered orifice size and the adjacent pipe areas. In
    ''' diameter mode the area is factor² × d² × π / 4, so with a factor of 1 and d = 2 the area is
    ''' about 3.1415927.
    ''' </summary>
    Private Function Calculate_K() As Single

        Dim TotalLoss As Single
        Dim FlowArea As Single
        Dim AreaRatioUpstream As Single
        Dim AreaRatioDownstream As Single
        Dim Radius_Diameter As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        'Calculate new flow area
        If OPT_FlowAreaType_Area.Checked Then
            FlowArea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CommonNumbers.CSingle(TXT_FlowArea.Text, False, False)
        ElseIf OPT_FlowAreaType_Diameter.Checked Then
            FlowArea = (Convert_To_Feet(CMB_FlowAreaUnits.Text) ^ 2) * (CommonNumbers.CSingle(TXT_FlowArea.Text, False, False) ^ 2) * 3.1415927 / 4.0#
        End If
        ' The area ratio is orifice area over pipe area. For example, 0.5 over 2.0 gives 0.25.
        AreaRatioUpstream = CommonNumbers.CSingle(FlowArea / UpstreamPipeArea, False, False)
        If CHK_ExitOrifice.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' For an exit orifice the downstream ratio is set to a tiny non-zero value, so the
            ' zero check below does not stop the calculation.
            AreaRatioDownstream = 1.0E-10
        Else
            AreaRatioDownstream = CommonNumbers.CSingle(FlowArea / DownstreamPipeArea, False, False)
        End If
        Radius_Diameter = CommonNumbers.CSingle(TXT_R_D.Text, False, False)

        ' A zero ratio, for instance from an empty size field, returns 0 instead of calling the
        ' loss correlations.
        If AreaRatioUpstream = 0 Or AreaRatioDownstream = 0 Then
            Calculate_K = 0
            Exit Function
        End If

        'assign value to TotalLoss value depending on radiobutton selected
        If OPT_OrificeType_Sharp.Checked Then
            TotalLoss = K_Orifice_SquareEdged(AreaRatioUpstream, AreaRatioDownstream, BaseAreaRatioSpecWindow(Me))
        ElseIf OPT_OrificeType_Round.Checked Then
            TotalLoss = K_Orifice_RoundEdge(AreaRatioUpstream, AreaRatioDownstream, Radius_Diameter, BaseAreaRatioSpecWindow(Me))
        Else
            ' With neither the sharp nor the round edge type selected, the function returns its
            ' default of 0.
            Exit Function
        End If


        Calculate_K = TotalLoss

    End Function


    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged

        'loads custom data from the data base
        Dim CompIndex As Integer
        Dim OutputMsg As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Choosing the help entry opens help and then reloads the list under LoadFlag, so that the
        ' reload does not run this handler's loading logic again.
        If Not LoadFlag And CType(CMB_CustomList, ComboBox).Text = "What is this?" Then

            'open help file
            HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()

            'reset combo box
            LoadFlag = True
            LoadCustomData(CMB_CustomList, 12)
            LoadFlag = False
            Exit Sub
        ElseIf CType(CMB_CustomList, ComboBox).Text = "(None)" Or CType(CMB_CustomList, ComboBox).SelectedIndex < 0 Then
            Exit Sub
        ElseIf LoadFlag Then
            Exit Sub
        Else
            ' LoadFlag is set before the custom data loads, so that control changes made during
            ' the load are not treated as user edits. Only the not-found path below clears it
            ' here.
            LoadFlag = True
        End If

        'find the index from the Custom_Data structure
        CompIndex = GetCustomCompIndex(CType(CMB_CustomList, ComboBox).Text)

        'if index is less than 1
        If CompIndex <= 0 Then
            OutputMsg = "Could not find specified custom junction type in user library."
            ShowMessage(OutputMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            LoadFlag = False ' unlock the junction
            Exit Sub
        End If

        LoadDataFromCustomObj(CompIndex)

    End Sub

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Lets other code load a custom component into this window by its index, through the
        ' shared junction-form interface.
        LoadDataFromCustomObj(CustomIndex)
    End Sub

    ''' <summary>
    ''' Recomputes the orifice area in the new units and checks it against both pipe areas before
    ''' updating the loss.
    ''' </summary>
    Private Sub CMB_FlowAreaUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowAreaUnits.SelectedIndexChanged

        Dim OrificeArea As Single
        Dim OutputMsg As String
        Dim ErrorInLossCalc As Boolean = False

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        If CMB_FlowAreaUnits.SelectedItem Is Nothing Then Exit Sub

        If OPT_FlowAreaType_Area.Checked Then

            OrificeArea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CommonNumbers.CSingle(TXT_FlowArea.Text, False, False)

        ElseIf OPT_FlowAreaType_Diameter.Checked Then

            OrificeArea = (Convert_To_Feet(CMB_FlowAreaUnits.Text) ^ 2) * (CommonNumbers.CSingle(TXT_FlowArea.Text, False, False) ^ 2) * 3.1415927 / 4.0#

        End If

        ' A pipe area of zero or less skips that comparison and leaves its ratio label as it was.
        If UpstreamPipeArea > 0 Then
            If OrificeArea > UpstreamPipeArea Then
                OutputMsg = "Orifice area cannot be larger than the upstream pipe area."
                LBL_AreaRatioUpstream.Text = "0.00000"
                ErrorInLossCalc = True
            Else
                ' Ratios are shown to five decimals. For example, 0.5 over 2.0 shows "0.25000".
                LBL_AreaRatioUpstream.Text = Format(OrificeArea / UpstreamPipeArea, "0.00000")
            End If
        End If
        ' Once the upstream check has failed, the downstream check is skipped, so only one message
        ' is shown.
        If Not ErrorInLossCalc Then
            If DownstreamPipeArea > 0 Then
                If OrificeArea > DownstreamPipeArea Then
                    OutputMsg = "Orifice area cannot be larger than the downstream pipe area."
                    LBL_AreaRatioDownstream.Text = "0.00000"
                    ErrorInLossCalc = True
                Else
                    LBL_AreaRatioDownstream.Text = Format(OrificeArea / DownstreamPipeArea, "0.00000")
                End If
            End If
        End If

        If ErrorInLossCalc Then
            ' For the built-in orifice types the loss and area are cleared, because they no longer
            ' agree. A user-specified loss is kept.
            If Not OPT_OrificeType_User.Checked Then
                TXT_Loss.Text = ""  'clear the loss value
                TXT_FlowArea.Text = ""  'clear the area value
            End If
            ShowMessage(OutputMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            ' Clearing CloseFormFlag tells the close validation that an input error is still open.
            Me.CloseFormFlag = False
        Else
            UpdateLossValue()
        End If

    End Sub

    Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress

        ' Marking every key press handled blocks typing, so an entry can only be chosen from the
        ' list.
        e.Handled = True

    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If
        If LoadFlag Then Exit Sub

        Dim Otherindex As Integer         'the data index of CMB_SameAs when loading parent or when loading previously examined component
        Dim OtherTag As Integer           'Index used to retrieve data from low-level tempobj arrays containing component data

        Dim CBO_Value As String                                      'value of the selected item on cmb_SameAs

        CBO_Value = CType(CMB_SameAs, ComboBox).Text : If CBO_Value = "" Then Exit Sub


        ' The parent entry counts only when its text matches and it sits at index 0. Any other
        ' selection is treated as an existing junction, whose Number is passed as the tag.
        If CBO_Value = "Parent Junction Data" And CType(CMB_SameAs, ComboBox).SelectedIndex = 0 Then
            'case of parent junction data
            Otherindex = CMB_SameAs.RENVEVIAListSelectedValue()
            CopyOtherJct(Otherindex, 0, True)

        Else
            'case of previously defined component
            Otherindex = CMB_SameAs.RENVEVIAListSelectedValue()
            OtherTag = JctObj(Otherindex).Number
            ' Picking the junction being edited would copy it onto itself, so that case is
            ' ignored.
            If Otherindex = CurrentJctIndex Then Exit Sub
            CopyOtherJct(Otherindex, OtherTag, False)

        End If

        'reset the default text on CMB_SameAs (looks better this way)
        CType(CMB_SameAs, ComboBox).SelectedIndex = -1

        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)

        Dim CopyDataFromJctForm As CopyDataFromPipeJct_Form

        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Index 0 is the scratch slot, not a real source junction. Copying from the parent also
        ' needs a real current junction.
        If OtherJctIndex = 0 Then Exit Sub
        If CopyParentData And CurrentJctIndex = 0 Then Exit Sub


        'if no junction has been run then load a junction in th zeroeth index so you can transfer data between this junction and the zeroth index
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(12)
        End If

        'Define temporary jct object to hold SpecWin values during this routine
        Transfer_Orifice_Data(False)
        JctObj(0).CopyMeFrom(FormJctObj, 5)
        CopyDataFromJctForm = New CopyDataFromPipeJct_Form

        With CopyDataFromJctForm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
            ' If the copy is cancelled, the scratch slot is released, but only when it is not the
            ' junction being edited, and the form data is left unchanged.
            If .Cancelled = True Then
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing ' added to prevent memory leak
                CopyDataFromJctForm = Nothing
                Exit Sub
            End If
        End With

        CopyDataFromJctForm = Nothing

        ' The merged result is copied back, and the controls are refilled under LoadFlag so that
        ' their change handlers do not treat the refill as user input.
        FormJctObj.CopyMeFrom(JctObj(0), 5)
        LoadFlag = True

        Load_OrificeData()

        LoadFlag = False

        If CurrentJctIndex > 0 Then JctObj(0) = Nothing ' added to prevent memory leak
        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Returns -1 when all inputs pass and 0 when any check fails. CloseFormFlag is reset here so
    ''' that a check, or a handler it triggers, can clear it to keep the form open.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        DataOnCloseOK = -1

        CloseFormFlag = True
        Dim NewError As Boolean = False

        If CurrentJctIndex > 0 Then
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                ' An empty junction number is refilled from the stored junction rather than
                ' reported as an error.
                TXT_JctNumber.Text = CommonStrings.ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, NewError)
            End If
        End If

        If TXT_BackPressure.Enabled = True Then
            CheckSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "Exit Pressure", NewError, OPT_BackPressureType_Pressure.Checked)
            CheckSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits, NewError)
        End If

        CommonControls.CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)

        If OPT_Loss_KConstant.Checked Then
            CommonControls.CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)
        ElseIf OPT_Loss_Cd.Checked Or OPT_Loss_Cd_Inline.Checked Then
            ' The discharge coefficient must be greater than zero. A loss factor only needs to be
            ' zero or more.
            CommonControls.CheckParameterMagnitude(TXT_Loss, "Discharge Coefficent", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)
        End If

        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", NewError, True)
        CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, NewError, True)

        ' The inline Cd model combined with the exit orifice option is rejected.
        If OPT_Loss_Cd_Inline.Checked And CHK_ExitOrifice.Checked Then
            Dim OutputMsg As String
            OutputMsg = "Cannot use the Cd (Inline) loss model with the Exit Orifice option. The Cd (Exit) model should be used."
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage(OutputMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            NewError = True
        End If

        If TXT_FlowArea.Enabled Then
            CommonControls.CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)
            ' The flow area leave handler runs again only while no earlier step has cleared
            ' CloseFormFlag, so that the derived values are current.
            If CloseFormFlag Then TXT_FlowArea_Leave(TXT_FlowArea, New System.EventArgs())
        End If

        If TXT_R_D.Enabled Then
            ' The radius-to-diameter ratio must be greater than 0 and at most 0.5.
            CommonControls.CheckParameterMagnitude(TXT_R_D, "R/D Ratio", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.5, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NewError, False)
        End If
        CommonControls.CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)

        If TXT_UserBaseArea.Enabled Then
            CommonControls.CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0.0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, NewError, False)
        End If

        TempRawDataOverwrite = 0
        If Not TempRawDataObj Is Nothing Then
            CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)
            ' A -1 from the raw data check means close is stopped partway through. The flag is
            ' reset, and the form stays open without a reported input error.
            If TempRawDataOverwrite = -1 Then TempRawDataOverwrite = 0 : CloseFormFlag = False  'we are not closing the form this is the halfway point
        End If

        CheckGRD_Constants(NewError)

        ' Any step that cleared CloseFormFlag counts as an error, even if it did not set NewError
        ' itself.
        If Not CloseFormFlag Then NewError = True

        If NewError = True Then DataOnCloseOK = 0 : Exit Function

    End Function


End Class
