Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform
    '
    '=============================================================================================
    '       SOURCE FILE:   AssignedFlowJCT_form.frm
    '
    '       Form module to specify assigned flow junctions.
    '
    '       Created:  7/24/95
    '
    '=============================================================================================

    'These variables are used specifically for jumping to graphics objects from within the 
    'junctions. Initialize to zero here, and if needed the variables will be set within 
    'the unload procedure.

    '
    'These next two variables are used to check for transients existing and being needed after
    'the form closes, particularly due to constant value changes.

    'command.

    '
    '=========================================================================================
    '   Unload form and update variables associated with the form.
    '=========================================================================================
    '
    Private Function UnloadJctData() As Boolean
        '
        Dim WarningMsg As String
        Dim CanSaveFlow As Boolean
        '
        CanSaveFlow = True
        '
        If EXE_Mode Then On Error Resume Next

        '
        '   Determine if new data is OK to keep by checking all LostFocus messages.
        '   Return if not OK.
        '
        If DataOnCloseOK() = 0 Then
            ' DataOnCloseOK returns 0 when any field failed its check.
            UnloadJctData = False
            Exit Function
        End If
        '
        '   If the number already exists, give an error message.
        '   Return if not OK to unload.
        '
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
                If cCurrentJctIndex > 0 Then
                    CanSaveFlow = False
                    SuppressClearOutput = False
                    ' Renumbering an existing junction needs the user's consent. On cancel, the
                    ' saved state goes back to ModelSavedFlag so closing leaves the model's save
                    ' state as it was.
                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ' make sure nothing changed during for the cancel option to the transient clear message.
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Return False
                    Else
                        ' at this point the clear was requested, no need to check for changes during the transient input menu forms.

                        ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                    End If
                End If
            End If
        End If
        '
        '   Transfer data from form objects into junction object.
        '
        Transfer_Flow_Data(True)
        '
        '   See if something has changed and whether the user intends to continue.
        '   If not, return without unloading this form.
        '   Otherwise, update the data according to other options specified by user.

        If FormUsage = specwinUsageEnum.specwinUsageNormal And CanSaveFlow Then
            ' Skipped when the junction number changed (CanSaveFlow False). That keeps the
            ' modelNotSavedEraseOutputRequired state set above from being replaced.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = ModelSaveFlagEnum.Cancel_Command_No_Msg Then
                Me.ModelSavedStateAfterClose = ModelSavedFlag
                Return False

            End If
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            '
            '   Check for meaningful transient data and steady state transient existence for flow.
            '   Note that initial temperature data is checked when leaving the transient for the junction.
            '   (There could be many points, and doing this for all of them is a waste of time.)
            '   
            Dim CheckTransientData As Boolean = True
            Dim AppName As String = ""
            ' For this application number, the transient consistency check is skipped when the
            ' temperature or flow units stored on the junction do not exist.
            If GetAppNumber(AppName) = 20 Then
                If Not UnitsExist(FormJctObj.JFlowKnown.TemperatureUnits) Or Not UnitsExist(FormJctObj.JFlowKnown.FlowUnits) Then
                    CheckTransientData = False
                End If
            End If
            If CheckTransientData Then
                '
                If Not FormJctObj.JFlowKnown.SteadyTransientConsistent(FormJctObj, WarningMsg, False) Then
                    If ShowMessage(WarningMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                        Return False ' have the user return to the menu. 
                    End If
                End If

                '
            End If

            If OPT_Location_Outflow.Checked = True Then
                With FormJctObj.JFlowKnown
                    For LoopCounter As Integer = 0 To 1
                        Dim MissingTempFlag As Boolean = False
                        Dim NegativeFlowFlag As Boolean = False
                        ' The flags are reset for each of the two transients, so a warning needs a
                        ' negative flow and a low temperature within the same transient. Column 1
                        ' is checked for a negative value and column 2 against the special output
                        ' flag.
                        With .TransientData(LoopCounter)
                            For DataCounter As Integer = 1 To .NumDataPoints
                                If .YValue(DataCounter, 1) < 0 Then
                                    NegativeFlowFlag = True
                                End If
                                If .YValue(DataCounter, 2) < GetSpecialOutputFlags(0, True) Then
                                    MissingTempFlag = True
                                End If
                            Next
                        End With
                        ' Raised only for an outflow junction, because a negative flow point means
                        ' fluid enters and so needs its own temperature.
                        If NegativeFlowFlag And MissingTempFlag Then
                            WarningMsg = "A temperature is needed for all data points when there is an inflow (negative value)."
                            WarningMsg = WarningMsg & vbNewLine & "The transient cannot run until these problems are addressed." & vbNewLine & "Would you like to return to the property window?"
                            If ShowMessage(WarningMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                                Return False
                            End If
                        End If
                    Next
                End With
            End If
        End If 'End of normal specwin requirements
        '
        ' now check for an icon change (i.e. the junction itself changed)
        If FormJctObj.JFlowKnown.TransientData(0).YDataVaries(1) <> JctObj(CurrentJctIndex).JFlowKnown.TransientData(0).YDataVaries(1) Then
            GraphicsChange = True
        End If
        If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then
            GraphicsChange = True
        End If

        If (FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False)) Then
            ' The old and new numbers are recorded as a finished undo step before the junction
            ' data is copied.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If


        '   Update junction data, primarily in the junction object array.
        ' this only takes places if we succeeded above - if the junction data is corrupt for some reason, then do not copy it over. 
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        '
        '   Do all other transfers as needed.
        '
        If FormUsage = specwinUsageEnum.specwinUsageNormal _
                Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        '   Update default values if the junction data has "new default data."
        With JctObj(CurrentJctIndex)
            ' The elevation and units are remembered as the last elevation only when
            ' ElevationSpecified is 2.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With
        '
        '   Close this form.
        UnloadJctData = True
        '
    End Function
    Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Cancel.Click
        '
        '   This button unloads the form but makes no changes in data.
        Cancelled = True
        ' SuppressClearOutput is reset here as well as on a renumber, so a cancelled window does
        ' not suppress the clearing of output.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        '
        '
        SuppressClearOutput = False

        Close()
        '
    End Sub
    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ChangeIcon.Click
        '
        Junction_Mod.ChangeJctIcon(IMG_Icon, FormJctObj)
        '
    End Sub
    Private Sub BTN_ClearText_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ClearText.Click
        '
        '
        Me.TXT_Notes.Text = ""
        '
        Junction_Mod.CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
        '
    End Sub
    Private Sub TXT_Notes_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TXT_Notes.Leave
        '
        Junction_Mod.CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
        '
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Help.Click
        '
        HelpLinks(HelpEnum.Assigned_Flow_Specifications_Window).OpenHelpFile()
        '
    End Sub

    Private Sub BTN_Jump_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Jump.Click
        '
        '   This button unloads the form and goes to the next specified object.
        Dim TempIndex As Integer
        Dim JumpForm As New FindWkspcObjects_Form
        If EXE_Mode Then On Error Resume Next

        '
        '   Unload form and see if unload is allowed.
        '
        If UnloadJctData() = False Then
            '   Set jump variables to zero.
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
        Else
            '
            '   Show jump form only if not already selected.
            '
            TempIndex = CurrentJctIndex
            ' Both indices are zero only when the jump was not preset. F5 fills JumpToJctIndex
            ' before calling this handler, and then the selection dialog is not shown.
            If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
                Call JumpForm.ShowJump(Me)
                Call JumpForm.ShowDialog(Me)
            Else
                If JumpToPipeIndex > 0 Then
                    JumpForm.JumpToPipeIndex = JumpToPipeIndex
                    JumpForm.JumpToJctIndex = 0
                ElseIf JumpToJctIndex > 0 Then
                    JumpForm.JumpToPipeIndex = 0
                    JumpForm.JumpToJctIndex = JumpToJctIndex
                End If
            End If

            ' A jump to the junction just saved counts as a cancel. UnloadJctData has already
            ' copied the data into JctObj, so Cancel is disabled: it could no longer discard those
            ' changes.
            If JumpForm.DialogResult = Windows.Forms.DialogResult.Cancel Or JumpForm.JumpToJctIndex = TempIndex Then
                BTN_Cancel.Enabled = False
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                If JumpForm.JumpToJctIndex > 0 Then
                    ' A junction of the same type is loaded into this open form with a fresh
                    ' working object. Any other type closes the form with OK so the caller can
                    ' open the right window.
                    If JctObj(JumpForm.JumpToJctIndex).JctType = JctObj(TempIndex).JctType Then
                        SetFormObj()
                        ' The new working object is created before the index changes and the
                        ' controls reload.
                        CurrentJctIndex = JumpForm.JumpToJctIndex
                        FORMInput.JumpToJctIndex = CurrentJctIndex
                        Call SelectObjectGraphics(CurrentJctIndex, False)
                        Call New_JctLoad()
                        JumpToPipeIndex = 0
                        JumpToJctIndex = 0
                    Else
                        JumpToJctIndex = JumpForm.JumpToJctIndex
                        JumpToPipeIndex = JumpForm.JumpToPipeIndex
                        FORMInput.JumpToJctIndex = JumpToJctIndex
                        Call SelectObjectGraphics(JumpToJctIndex, False)
                        '
                        '   Close junction form and jump back to main form control.
                        '
                        Me.DialogResult = Windows.Forms.DialogResult.OK

                        Me.Close()
                    End If
                Else
                    JumpToJctIndex = JumpForm.JumpToJctIndex
                    JumpToPipeIndex = JumpForm.JumpToPipeIndex
                    FORMInput.JumpToPipeIndex = JumpToPipeIndex
                    ' A pipe is passed to SelectObjectGraphics as a negated index, e.g. pipe 7
                    ' becomes -7.
                    Call SelectObjectGraphics(0 - JumpToPipeIndex, False)
                    '
                    '   Close junction form and jump back to main form control.
                    '
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    '
                    Me.Close()
                    '
                End If
            End If
        End If
        JumpForm.Dispose()
    End Sub
    Private Sub SetFormObj()


        ' The working junction is always a new temporary object, so nothing from a previously
        ' loaded junction carries over.
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True


        ' Uses the same type argument as the scratch junction in CopyOtherJct.
        FormJctObj.InitializeJctType(3)

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_OK.Click
        '
        '   This button unloads the form setting new data.
        '
        If EXE_Mode Then On Error Resume Next
        '
        '   Unload form and see if unload is allowed.
        '
        If UnloadJctData() = False Then Exit Sub
        '
        '
        '   If data is OK, close this form.
        '
        Me.DialogResult = Windows.Forms.DialogResult.OK
        '
        Me.Close()


    End Sub
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        '
        '   Get data from custom junction selection.
        '
        Dim CustomIndex As Integer
        Dim CustomMsg As String
        '
        If EXE_Mode Then On Error Resume Next
        '
        '   If the user select "What is this?", then show the help file on adding and updating
        '   custom junctions.
        '
        If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            LoadCustomData(Me.CMB_CustomList, SpecificJctTypeEnum.Transient_Flow_Jct)
            LoadFlag = False

            Exit Sub
        End If
        '
        If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then Exit Sub
        '
        If LoadFlag Then Exit Sub
        LoadFlag = True
        '
        '   Get custom data index and make sure it is valid.
        '
        CustomIndex = DBCustom_Mod.GetCustomCompIndex(CMB_CustomList.Text)
        ' An index of zero or less means the name was not found in the library.
        If CustomIndex <= 0 Then
            CustomMsg = "Could not find specified custom junction type in user library."
            Call ShowMessage(CustomMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            LoadFlag = False
            Exit Sub
        End If
        '
        '   Load custom data.
        '
        LoadDataFromCustomObj(CustomIndex)
        '
    End Sub

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
        '
        '   This subroutine is used to update custom junction choice when the user goes into
        '   edit mode and makes changes there.
        '
        '   Get data from custom junction selection.
        '
        If EXE_Mode Then On Error Resume Next
        '
        LoadDataFromCustomObj(CustomIndex)
        '
    End Sub
    Private Sub CMB_SameAs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Typed keys are discarded so a junction can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        '
        '   Transfer part selected into current part.
        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer
        Dim CopyParentData As Boolean
        If EXE_Mode Then On Error Resume Next

        If LoadFlag Then Exit Sub
        '
        If String.IsNullOrEmpty(CMB_SameAs.Text) Then Exit Sub

        ' The parent entry is recognised only by this exact text at list position 0.
        If CMB_SameAs.Text = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue()
            CopyParentData = True
            CopyOtherJct(OtherJctIndex, 0, CopyParentData)
        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue()
            OtherJctTag = JctObj(OtherJctIndex).Number

            If OtherJctIndex = CurrentJctIndex Then Exit Sub
            CopyParentData = False
            CopyOtherJct(OtherJctIndex, OtherJctTag, CopyParentData)
        End If
        ' Clearing the selection lets the same junction be chosen again later.
        CMB_SameAs.SelectedIndex = -1
        '
        '   Toggle highlighting on/off and then off/on again to be sure new
        '   highlighted field was not missed.
        '
        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If
        '
    End Sub
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        '
        Dim CopyOtherJctForm As CopyDataFromPipeJct_Form
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex = 0 Then Exit Sub
        ' Copying parent data needs a real junction, so an unsaved junction at index 0 is refused.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub

        ' JctObj(0) is used as a scratch junction for the copy dialog. When CurrentJctIndex is 0,
        ' this form is editing slot 0 itself, so an existing object there is kept.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(3)
        End If
        ' Pending form edits are moved into FormJctObj first so the copy starts from what the user
        ' currently sees.
        Transfer_Flow_Data(False)

        JctObj(0).CopyMeFrom(FormJctObj, 5)

        '
        '   Find other junction picked, but give message if it is parent junction.
        CopyOtherJctForm = New CopyDataFromPipeJct_Form
        With CopyOtherJctForm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData = True Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
        End With
        '
        '
        '   Show appropriate data in form.
        '
        If CopyOtherJctForm.Cancelled = True Then
            ' The scratch slot is released only when it is not the junction being edited.
            If CurrentJctIndex > 0 Then
                JctObj(0) = Nothing
            End If

            CopyOtherJctForm = Nothing
            Exit Sub
        End If
        '
        '   Show appropriate data in form.
        '
        CopyOtherJctForm = Nothing
        ' The outcome of the copy dialog is read back from the scratch junction JctObj(0).
        FormJctObj.CopyMeFrom(JctObj(0), 5)

        ' LoadFlag suppresses the change handlers while the controls are refilled.
        LoadFlag = True
        Call Load_FlowData()
        LoadFlag = False

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
        End If
        If HighlightOn = -1 Then
            ToggleHighlightTwice()

        End If
        '
    End Sub
    ''' <summary>
    ''' Returns -1 when every check passes and 0 when any check fails. Each check sets UnloadFlag
    ''' rather than returning, so all fields are checked on one close.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        '
        '   This routine makes sure all data is OK by triggering lostfocus events for active controls.
        '
        If EXE_Mode Then On Error Resume Next
        '
        '   Default return is OK to unload, but set flag to false if error found.
        '
        DataOnCloseOK = -1
        '
        CloseFormFlag = True
        Dim UnloadFlag As Boolean = False
        Dim WarningMsg As String
        '
        '   Check if junction number is meaningful.
        If CurrentJctIndex > 0 Then
            ' An empty number is not rejected; it is restored from the stored junction.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, UnloadFlag)
            End If
        End If
        '
        '   Get last assigned flow data row.
        '
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)


        '
        '   Check if flow rate is meaningful and above zero.
        If Not String.IsNullOrEmpty(TXT_Flow.Text) Then
            If Not IsNumeric(TXT_Flow.Text) Then
                WarningMsg = "Only real numbers are allowed for flow rates. Please enter a new flow rate."
                Call ShowMessage(WarningMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                TAB_Specs.SelectedTab = TAB_FlowModel

                TXT_Flow.Focus()
                TXT_Flow.SelectionStart = 0
                TXT_Flow.SelectionLength = TXT_Flow.Text.Length
                UnloadFlag = True
            Else
                ' The text is rewritten from its parsed value, so the sign test and the saved
                ' value use the same number. Empty flow text skips both checks.
                TXT_Flow.Text = ToSTR(CSingle(TXT_Flow.Text, False, False))

                ' Zero is rejected along with negative values.
                If CSingle(TXT_Flow.Text, False, False) <= 0 Then
                    WarningMsg = "Only positive flow rates can be accepted for this junction type. Please enter a new flow rate."
                    Call ShowMessage(WarningMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    TAB_Specs.SelectedTab = TAB_FlowModel
                    TXT_Flow.Focus()
                    TXT_Flow.SelectionStart = 0
                    TXT_Flow.SelectionLength = TXT_Flow.Text.Length
                    UnloadFlag = True
                End If
            End If
        End If
        '
        '   Verify pressure and enthalpy/temperature values are meaningful.
        '
        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", UnloadFlag, True)
        '
        If OPT_HeatType_Temperature.Checked Then
            CheckSpecWinTemperature(Me.TXT_InitialTemperature, CMB_InitialTemperatureUnits, UnloadFlag, True, "")
            CheckSpecWinTemperature(Me.TXT_Temperature, CMB_TemperatureUnits, UnloadFlag, True, "")
        ElseIf OPT_HeatType_Enthalpy.Checked Then
            CheckSpecWinEnthalpy(Me.TXT_InitialTemperature, CMB_InitialTemperatureUnits, UnloadFlag)
            CheckSpecWinEnthalpy(Me.TXT_Temperature, CMB_TemperatureUnits, UnloadFlag)
        End If
        '
        CheckParameterMagnitude(Me.TXT_Loss, "Loss factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, UnloadFlag, False, True, "")
        CheckParameterMagnitude(Me.TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, UnloadFlag, False, True, "")
        CheckGRDS_Transient(UnloadFlag)
        '
        '

        If Me.CloseFormFlag = False Then UnloadFlag = True ' if the form unload stage was terminated by the user then abort now
        If UnloadFlag Then DataOnCloseOK = 0
        '
    End Function
    ''' <summary>
    ''' A double-click acts like F2 and toggles highlighting.
    ''' </summary>
    Private Sub FlowJctForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.DoubleClick
        '
        FlowJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Windows.Forms.Keys.F2))
        '
    End Sub
    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        '
        Me.LBL_IconSize.Enabled = Not (CBoolean(ToSTR(CHK_DefaultIconSize.CheckState)))
        Me.CMB_IconSize.Enabled = Me.LBL_IconSize.Enabled
        If Me.CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
            Try
                ' On unchecking, the size list starts at the workspace default. A failed lookup
                ' leaves the selection as it was.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception

            End Try
        End If
        '
    End Sub
    Private Sub FlowJctForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000


        '
        If EXE_Mode Then On Error Resume Next
        If KeyCode = Windows.Forms.Keys.F2 Then
            ' Not on an Integer flips between 0 and -1, so HighlightOn only holds those two
            ' values.
            HighlightOn = Not HighlightOn
            ' Keeps the global highlight menu option in step with this window.
            If HighlightOn <> ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight(True)
#Region "Highlight"
            Dim HighlightColor As System.Drawing.Color
            Dim NoHighlightColor As System.Drawing.Color
            If HighlightOn = -1 Then
                HighlightColor = GetHighlightColor()
                NoHighlightColor = HighlightColor
                ' For inflow the downstream pipe label is highlighted; for outflow the upstream
                ' one is.
                If OPT_Location_Inflow.Checked Then
                    LBL_ConnectedPipe_Downstream.BackColor = HighlightColor
                Else
                    LBL_ConnectedPipe_Upstream.BackColor = HighlightColor
                End If
                If OPT_StartTransient_Single.Checked Or OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then TXT_EventValue_FirstEvent.BackColor = HighlightColor ' this should be enabled for HGL, but disabled otherwise. (if that changes modify this)
                If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then TXT_EventValue_SecondEvent.BackColor = HighlightColor ' this should be enabled for HGL, but disabled otherwise. (if that changes modify this)

            Else
                ' When highlighting is off, text boxes return to the window colour and labels to
                ' the control colour.
                HighlightColor = SystemColors.Window
                NoHighlightColor = SystemColors.Control
                LBL_ConnectedPipe_Upstream.BackColor = NoHighlightColor
                LBL_ConnectedPipe_Downstream.BackColor = NoHighlightColor
                TXT_EventValue_FirstEvent.BackColor = HighlightColor
                TXT_EventValue_SecondEvent.BackColor = HighlightColor

            End If


            TXT_Elevation.BackColor = HighlightColor
            TXT_Flow.BackColor = HighlightColor
            CMB_Fluid.BackColor = HighlightColor

            If IsHeatTransferModeled() Then ' does not need to check if it is enabled since that is driven by IsHeatTransferModelled; but it is set the same either way
                If OPT_Location_Inflow.Checked Then
                    TXT_Temperature.BackColor = HighlightColor
                Else ' this field can be inherited upf rom the connecting pipe
                    TXT_Temperature.BackColor = SystemColors.Control
                End If
            Else
                TXT_Temperature.BackColor = SystemColors.Control
            End If

            EventOperatorUndefinedCheck()

            ValidateControlInputs()
#End Region


            '
        Else
            ' Ctrl+K is swallowed here so it has no effect in this window.
            If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then Exit Sub ' disables the connection in the specwin

            ' Jumping with F5 needs more than one junction and a usage that allows jumping.
            If KeyCode = Windows.Forms.Keys.F5 And MaxJctIndex > 1 And (FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump) Then
                '
                '   If the F5 key is pushed, the next Assigned junction needs to be determined.
                Select Case eventArgs.Modifiers
                    Case Windows.Forms.Keys.Control
                        '   Reverse direction.
                        JumpToJctIndex = FindNextJct(0 - CurrentJctIndex, False)
                    Case Windows.Forms.Keys.Shift
                        '   Skip to next junction of the same type
                        JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                    Case Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Control
                        '   Skip to next junction of the same type working backwards
                        JumpToJctIndex = FindNextJct(0 - CurrentJctIndex, True)
                    Case Else
                        JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
                End Select
                '
                Call BTN_Jump_Click(Me.BTN_Jump, New System.EventArgs())
                '
                '   Make sure the key is set to zero so no other action is taken with this
                '   particular key.
                '
                KeyCode = 0
            ElseIf KeyCode = Windows.Forms.Keys.F1 Then
                '
                '   If F1 key is pushed, show help form.
                '
                Call BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
                '
                '   Make sure the key is set to zero so no other action is taken with this
                '   particular key.
                '
                KeyCode = 0
            End If

        End If

    End Sub
    Private Sub SetupFormBeforeLoad()
        '
        SetTabIconImages() ' update the settings
        Me.TAB_Specs.ImageList = TabIcons ' make the tab color changes take effect


        '   Default setting of uncancelled.
        Cancelled = False
        '
        '   zero out jump buttons
        '
        JumpToJctIndex = 0
        JumpToPipeIndex = 0
        '
        '   Restore font color to black.
        '
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        '
        '   initialize junction object and form objects
        '
        SetFormObj()
        '
        '   Initialize dynamic form attributes which depend on the form environment.
        '
        ArrangeForm()
        '
        '   Initialize form controls.
        '   Set combo and list boxes to initial values.
        '
        Call New_JctLoad()
        '
    End Sub

End Class
