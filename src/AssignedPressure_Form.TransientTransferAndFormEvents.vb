' Gathers and checks the input of an assigned-pressure junction dialog, and handles its button,
' grid, combo and keyboard events. TransferTransientData copies the two transient grids and the
' two event definitions into FormJctObj.JPresKnown. DataOnCloseOK runs the field checks, and
' UnloadJctData must succeed before OK or Jump may close or reload the form. LoadFlag is shared
' state: while it is True, the combo handlers ignore the change events that their own reloads
' raise. JctObj(0) serves as a scratch junction when copying data from another junction. Option
' Compare Text makes every string comparison here case-insensitive, including the "Undefined",
' "(None)" and "What is this?" checks.
Option Compare Text

Imports DevExpress.Utils.Menu
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports C1.C1Report
Imports DevExpress.XtraEditors
Imports Go
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports System.Web.UI

Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies both transient grids, both repeat check boxes, the transient type options and up to
    ''' two event definitions into FormJctObj.JPresKnown. It returns at once when XTSEnabled is
    ''' False. Each section uses a counter that stops once it passes 1, so index 0 is the first
    ''' transient or event and 1 is the second.
    ''' </summary>
    Private Sub TransferTransientData()

        If XTSEnabled = False Then Exit Sub

        Dim TransientCount As Integer
        With FormJctObj.JPresKnown

            TransientCount = 0
            ' Both Y data sets of a transient are cleared before the grid is read, so points from
            ' an earlier, longer grid do not remain after a shorter one is transferred.
            Do
                'Make sure grid data is cleared
                .ClearAllTransientData(TransientCount, False, RawDataSet_Enum.RawDataYValue1)
                .ClearAllTransientData(TransientCount, False, RawDataSet_Enum.RawDataYValue2)

                Select Case TransientCount
                    Case 0
                        ' The "Undefined" placeholder text in row 1, columns 2 and 3, is blanked
                        ' so that it is not read as data by TransferDataFromGrid.
                        If GRD_TransientData_FirstTransient.TextMatrix(1, 2) = "Undefined" Then GRD_TransientData_FirstTransient.TextMatrix(1, 2) = ""
                        If GRD_TransientData_FirstTransient.TextMatrix(1, 3) = "Undefined" Then GRD_TransientData_FirstTransient.TextMatrix(1, 3) = ""
                        .TransientData(TransientCount).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                        ' CBool of a CheckState is False only for Unchecked (0); Checked and
                        ' Indeterminate both give True.
                        .RepeatTransient(TransientCount) = CBool(CHK_RepeatTransient_FirstTransient.CheckState)

                    Case 1
                        If GRD_TransientData_SecondTransient.TextMatrix(1, 2) = "Undefined" Then GRD_TransientData_SecondTransient.TextMatrix(1, 2) = ""
                        If GRD_TransientData_SecondTransient.TextMatrix(1, 3) = "Undefined" Then GRD_TransientData_SecondTransient.TextMatrix(1, 3) = ""
                        .TransientData(TransientCount).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                        .RepeatTransient(TransientCount) = CBool(CHK_RepeatTransient_SecondTransient.CheckState)

                End Select
                TransientCount = TransientCount + 1
            Loop Until TransientCount > 1


            'transient type controls
            If OPT_AbsoluteTransient_Absolute.Checked = True Then
                .PctDependentValues = PressJctDepValuesEnum.PressJctAbsoluteValues
            ElseIf OPT_AbsoluteTransient_Relative.Checked = True Then
                .PctDependentValues = PressJctDepValuesEnum.PressJctCustomIntervalValues
            End If

            ' As above, when no start option is checked, AbsoluteTime is left unchanged.
            If OPT_StartTransient_Time.Checked = True Then
                .AbsoluteTime = PressJctEventTypeEnum.PressJctTimeEvent
            ElseIf OPT_StartTransient_Single.Checked = True Then
                .AbsoluteTime = PressJctEventTypeEnum.PressJctSingleEvent
            ElseIf OPT_StartTransient_DualCyclic.Checked = True Then
                .AbsoluteTime = PressJctEventTypeEnum.PressJctDualCyclicEvent
            ElseIf OPT_StartTransient_DualSequential.Checked = True Then
                .AbsoluteTime = PressJctEventTypeEnum.PressJctDualSequentialEvent
            End If

            'transient value grid units handled here
            If .PctDependentValues = PressJctDepValuesEnum.PressJctAbsoluteValues Then
                .TransientData(0).YUnits(XY_ValueEnum.XY_YValue1) = CMB_PressureUnits.Text
                .TransientData(1).YUnits(XY_ValueEnum.XY_YValue1) = CMB_PressureUnits.Text
                .TransientData(0).YUnits(XY_ValueEnum.XY_YValue2) = CMB_TemperatureUnits.Text
                .TransientData(1).YUnits(XY_ValueEnum.XY_YValue2) = CMB_TemperatureUnits.Text
            Else
                .TransientData(0).YUnits(XY_ValueEnum.XY_YValue1) = "Percent"
                .TransientData(1).YUnits(XY_ValueEnum.XY_YValue1) = "Percent"
                .TransientData(0).YUnits(XY_ValueEnum.XY_YValue2) = "Percent"
                .TransientData(1).YUnits(XY_ValueEnum.XY_YValue2) = "Percent"
            End If

            'parameter grid
            TransientCount = PressureJctEvents.JctFirstEvent

            ' The loop stops once the counter exceeds 1, so the Case branches are reached only if
            ' the event enum values fall in 0 to 1.
            Do

                Select Case TransientCount
                    Case PressureJctEvents.JctFirstEvent

                        ' This relies on the numeric order of PressJctEventTypeEnum. Modes ordered
                        ' below PressJctSingleEvent leave every stored field of the first event
                        ' untouched.
                        If .AbsoluteTime >= PressJctEventTypeEnum.PressJctSingleEvent Then

                            .EventParameter(TransientCount) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue

                            ' Parameter value 31 takes a separate path. The operator comes from
                            ' the multi-condition control kept in the tab's Tag: its current ID
                            ' with the first character dropped, so an ID of "C4" gives 4. Units
                            ' are forced to "sec", the first location and object to 0, and the
                            ' second ones to -1. EventValue is not written on this path, so it
                            ' keeps its previous value.
                            If .EventParameter(TransientCount) = 31 Then
                                .EventOperator(TransientCount) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(TransientCount) = "sec"
                                .EventFirstLocation(TransientCount) = 0
                                .EventFirstObject(TransientCount) = 0
                                .EventSecondLocation(TransientCount) = -1
                                .EventSecondObject(TransientCount) = -1
                            Else
                                .EventOperator(TransientCount) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
                                ' Empty value text stores 0 with units "None". Otherwise the text
                                ' is converted with CSingle, and the trimmed units text is stored
                                ' with it.
                                If Not String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) Then
                                    .EventValue(TransientCount) = CSingle(TXT_EventValue_FirstEvent.Text, False, False)
                                    .EventValueUnits(TransientCount) = CMB_EventValueUnits_FirstEvent.Text.Trim()
                                Else
                                    .EventValue(TransientCount) = 0
                                    .EventValueUnits(TransientCount) = "None"
                                End If

                                ' Each location or object combo is copied only when it has a
                                ' selection. A SelectedIndex of -1 keeps the value already stored.
                                If CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then .EventFirstLocation(TransientCount) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then .EventFirstObject(TransientCount) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then .EventSecondLocation(TransientCount) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then .EventSecondObject(TransientCount) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                            End If

                        End If

                    Case PressureJctEvents.JctSecondEvent

                        ' The second event is read only for modes at or after
                        ' PressJctDualCyclicEvent in enum order. Otherwise it mirrors the first
                        ' event, using the SecondEvent controls.
                        If .AbsoluteTime >= PressJctEventTypeEnum.PressJctDualCyclicEvent Then

                            .EventParameter(TransientCount) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue

                            If .EventParameter(TransientCount) = 31 Then
                                .EventOperator(TransientCount) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                .EventValueUnits(TransientCount) = "sec"
                                .EventFirstLocation(TransientCount) = 0
                                .EventFirstObject(TransientCount) = 0
                                .EventSecondLocation(TransientCount) = -1
                                .EventSecondObject(TransientCount) = -1
                            Else
                                .EventOperator(TransientCount) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
                                If Not String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) Then
                                    .EventValue(TransientCount) = CSingle(TXT_EventValue_SecondEvent.Text, False, False)
                                    .EventValueUnits(TransientCount) = CMB_EventValueUnits_SecondEvent.Text.Trim()
                                Else
                                    .EventValue(TransientCount) = 0
                                    .EventValueUnits(TransientCount) = "None"
                                End If

                                If CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then .EventFirstLocation(TransientCount) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then .EventFirstObject(TransientCount) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then .EventSecondLocation(TransientCount) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                                If CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then .EventSecondObject(TransientCount) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                            End If

                        End If

                End Select

                TransientCount = TransientCount + 1
            Loop Until TransientCount > 1

            ' Outside global edit usage, a special condition is cleared (set to 0) when neither
            ' transient has any data points after the transfer.
            If mvarFormUsage <> specwinUsageEnum.specwinUsageGlobalEdit Then

                'check for special conditions after transfering data
                If .TransientSpecialCondition > 0 Then
                    If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then
                        'clear transient data if one does not occur under special conditions
                        .TransientSpecialCondition = 0
                    End If
                End If

            End If

        End With
    End Sub


    ''' <summary>
    ''' Sets the pipe-count warning label. With zero pipes it shows the "at least one" message,
    ''' visible only while highlighting is on (CBool of -1 is True, of 0 is False). A static
    ''' pressure with more than one pipe always shows its message at height 34. Any other case hides
    ''' the label. In EXE_Mode, errors are skipped.
    ''' </summary>
    Private Sub SetStaticPropMessage()
        If EXE_Mode Then On Error Resume Next

        LBL_NeededPipes.TextAlign = System.Drawing.ContentAlignment.TopRight
        If FormJctObj.NumberOfPipes = 0 Then
            LBL_NeededPipes.Text = "At least one connecting pipe is needed."
            LBL_NeededPipes.Visible = CBool(HighlightOn)
            ShowControlUndefinedIcon(LBL_NeededPipes, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            If OPT_Stagnation_Static.Checked And FormJctObj.NumberOfPipes > 1 Then
                LBL_NeededPipes.Text = "Only one connecting pipe is allowed when the assigned pressure is static."
                LBL_NeededPipes.Visible = True
                LBL_NeededPipes.Height = 34
                ShowControlUndefinedIcon(LBL_NeededPipes, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
            Else
                LBL_NeededPipes.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the row and column focus trackers once a pipe grid edit is finished.
    ''' </summary>
    Private Sub GRD_PipeData_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.AfterEdit
        RowOnFocus = Nothing
        ColOnFocus = Nothing
    End Sub


    Private Sub GRD_PipeData_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.BeforeEdit

        ' Columns 0 and 1 of the pipe grid are read-only. Editing them is cancelled and the focus
        ' trackers are cleared, so only columns 2 and beyond accept input.
        If eventArgs.Col < 2 Then
            ColOnFocus = Nothing
            RowOnFocus = Nothing
            eventArgs.Cancel = True
            Exit Sub
        End If

    End Sub


    '**************************************************************
    '*********************Button Event Procedures******************
    '**************************************************************

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        ' Cancel does not call UnloadJctData, so nothing from the controls is transferred to the
        ' junction. It sets the Cancelled flag and the Cancel result, and resets
        ' SuppressClearOutput before closing.
        Cancelled = True

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        'reset suppress check
        SuppressClearOutput = False


        Me.Close()
    End Sub


    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        Call ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub


    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        ' Clearing the notes also refreshes the notes tab state through CheckNotesOnTab, the same
        ' call made when the notes box loses focus.
        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub


    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Assigned_Pressure_Specifications_Window).OpenHelpFile()
    End Sub


    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click

        ' Jumps to another junction or pipe. When no jump index is preset (F5 and grid
        ' double-click preset one), the find dialog is shown modally; otherwise the preset is
        ' handed to the dialog object without showing it. The current junction's data is unloaded
        ' first. A jump to a junction of the same type reloads this form in place, while a
        ' different type or a pipe closes it with OK.
        Dim AllObjectsFORM As FindWkspcObjects_Form
        Dim HoldJctIndex As Integer

        AllObjectsFORM = New FindWkspcObjects_Form
        If EXE_Mode Then On Error Resume Next

        'unload junction data before unloading junction
        If UnloadJctData() = False Then
            ' If unloading fails, both jump indices are cleared and the form stays on the current
            ' junction.
            JumpToJctIndex = Nothing
            JumpToPipeIndex = Nothing
            Exit Sub
        End If
        HoldJctIndex = CurrentJctIndex


        ' "= Nothing" on an Integer compares with 0, so this branch runs only when neither index
        ' is preset.
        If JumpToPipeIndex = Nothing And JumpToJctIndex = Nothing Then
            'show form
            AllObjectsFORM.ShowJump(Me)
            AllObjectsFORM.ShowDialog(Me)

        Else
            'check to see if a pipe or junction is selected
            If JumpToPipeIndex > 0 Then
                AllObjectsFORM.JumpToPipeIndex = JumpToPipeIndex
                AllObjectsFORM.JumpToJctIndex = Nothing

            ElseIf JumpToJctIndex > 0 Then 'a junction is selected
                AllObjectsFORM.JumpToPipeIndex = Nothing
                AllObjectsFORM.JumpToJctIndex = JumpToJctIndex

            End If

        End If

        ' A cancelled dialog, or a target equal to the junction held before the jump, ends the
        ' jump. UnloadJctData has already run at this point; the Cancel button is then disabled
        ' and the jump indices are cleared.
        If AllObjectsFORM.DialogResult = Windows.Forms.DialogResult.Cancel Or AllObjectsFORM.JumpToJctIndex = HoldJctIndex Then

            BTN_Cancel.Enabled = False
            JumpToPipeIndex = Nothing
            JumpToJctIndex = Nothing
            AllObjectsFORM.Dispose()
            Exit Sub
        End If


        'if new jct index is same jct type as current jct type then don't exit form
        If AllObjectsFORM.JumpToJctIndex > 0 Then
            ' Same junction type: the form stays open. CurrentJctIndex and FORMInput are switched
            ' to the target, it is selected in the graphics, and New_JctLoad repopulates the
            ' controls for it.
            If JctObj(AllObjectsFORM.JumpToJctIndex).JctType = JctObj(HoldJctIndex).JctType Then
                SetFormObj()
                CurrentJctIndex = AllObjectsFORM.JumpToJctIndex
                FORMInput.JumpToJctIndex = CurrentJctIndex
                SelectObjectGraphics(CurrentJctIndex, False)
                New_JctLoad()
                JumpToPipeIndex = Nothing
                JumpToJctIndex = Nothing

            Else
                ' Different junction type: the target is kept in this form's jump fields and in
                ' FORMInput, so that after the close the workspace selects that junction rather
                ' than a pipe.
                JumpToJctIndex = AllObjectsFORM.JumpToJctIndex
                JumpToPipeIndex = AllObjectsFORM.JumpToPipeIndex

                'used to tell workspace which junction to select after form is closed (so a pipe will not be selected after the form closes
                FORMInput.JumpToJctIndex = JumpToJctIndex

                'select junction
                SelectObjectGraphics(JumpToJctIndex, False)
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            'pipe index is selected
            JumpToJctIndex = AllObjectsFORM.JumpToJctIndex
            JumpToPipeIndex = AllObjectsFORM.JumpToPipeIndex

            'used to tell workspace which pipe to select after form is closed 
            FORMInput.JumpToPipeIndex = JumpToPipeIndex

            'select pipe
            SelectObjectGraphics(-JumpToPipeIndex, False)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

        AllObjectsFORM.Dispose()
    End Sub


    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If EXE_Mode Then On Error Resume Next

        ' OK closes only when UnloadJctData returns True. Otherwise the form stays open with its
        ' current input.
        If UnloadJctData() = False Then Exit Sub

        DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' Interface entry that fills the form from the custom junction at CustomIndex. In EXE_Mode,
    ''' errors are skipped.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit

        If EXE_Mode Then On Error Resume Next

        'load data from custom object
        LoadDataFromCustomObj(CustomIndex)

    End Sub


    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next

        Dim CustomNum As Integer
        Dim ErrMsg As String

        'if help is selected show help file and reload prior data
        If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            LoadCustomData(CMB_CustomList, FieldRefEnum.JctRef)
            LoadFlag = False
            Exit Sub
        End If

        'going to just exit sub if none is selected previous custom data will show

        If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then

            Exit Sub

        Else
            If LoadFlag = False Then
                LoadFlag = True

                CustomNum = GetCustomCompIndex(CMB_CustomList.Text)

                ' A lookup result of 0 or less means the name was not found in the library. The
                ' message is shown and LoadFlag is reset.
                If CustomNum <= 0 Then

                    ErrMsg = "Could not find specified custom junction type in user library."

                    Call ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    LoadFlag = False
                    Exit Sub
                End If

                'load data from custom object
                LoadDataFromCustomObj(CustomNum)
            End If
        End If
    End Sub

    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Marking every key press as handled blocks typing, so the combo changes only through a
        ' list selection.
        e.Handled = True

    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        ' Events raised while the form is loading, or when the text is empty, are ignored.
        If LoadFlag Then Exit Sub

        Dim PipeNumber, JctIndex As Integer
        Dim CopyParentData As Boolean

        If CMB_SameAs.Text = "" Then Exit Sub

        ' Only the "Parent Junction Data" entry at index 0 copies from the parent, with a tag of
        ' 0. Any other entry passes that junction's Number as the tag, and choosing the current
        ' junction does nothing.
        If CMB_SameAs.Text = "Parent Junction Data" And (CMB_SameAs.SelectedIndex = 0) Then
            JctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            PipeNumber = 0
            CopyParentData = True
            CopyOtherJct(JctIndex, PipeNumber, CopyParentData)
        Else
            JctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            PipeNumber = JctObj(JctIndex).Number
            'make sure other junction doesn't equal same junction
            If JctIndex = CurrentJctIndex Then Exit Sub
            CopyParentData = False
            CopyOtherJct(JctIndex, PipeNumber, CopyParentData)
        End If

        ' Resetting the selection to -1 lets the same entry be picked again and raise the event
        ' later.
        CMB_SameAs.SelectedIndex = -1

        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub


    ''' <summary>
    ''' Copies data from another junction through the scratch object JctObj(0). The form's controls
    ''' are transferred into FormJctObj, which is copied to the scratch object. The copy dialog then
    ''' works on the scratch object, and on acceptance it is copied back to FormJctObj and the
    ''' controls are reloaded under LoadFlag. An index of 0, or a parent copy with no current
    ''' junction, returns at once.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        If EXE_Mode Then On Error Resume Next

        If OtherJctIndex = 0 Then Exit Sub

        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub

        Dim Form_GetOtherPipe As CopyDataFromPipeJct_Form

        'if jct object does not exist then initialize
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing = True Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon()
            JctObj(0).InitializeJctType(JunctionType.PressureJct)
        End If

        Call Transfer_PressureJct_Data(False)

        'leaves everything except for identifier from formobj in other pipe and vice versa
        Call JctObj(0).CopyMeFrom(FormJctObj, copyjctotherdata)

        Form_GetOtherPipe = New CopyDataFromPipeJct_Form
        With Form_GetOtherPipe

            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If

        End With
        If Form_GetOtherPipe.Cancelled Then
            ' The scratch object is released only when CurrentJctIndex is positive. With index 0
            ' it stays in the slot after both cancel and success.
            If CurrentJctIndex > 0 Then JctObj(0) = Nothing
            Form_GetOtherPipe = Nothing
            Exit Sub
        End If

        Form_GetOtherPipe = Nothing

        'if no cancel then copy data from the copy object back to the form object
        FormJctObj.CopyMeFrom(JctObj(0), copyjcttoformdata)

        ' LoadFlag keeps the combo handlers from reacting while Load_PressureJctData rewrites the
        ' controls.
        LoadFlag = True
        Call Load_PressureJctData()
        LoadFlag = False

        If CurrentJctIndex > 0 Then JctObj(0) = Nothing

        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    Private Function DataOnCloseOK() As Integer
        '**********************************************************
        'PURPOSE: Performs input checks and generates error message
        '         if needed

        'INPUTS: None

        'RETURNS: -1 if the data checks passed, 0 otherwise

        '*************************************************************

        If EXE_Mode Then On Error Resume Next

        ' Starts at -1 (success) and becomes 0 only if CheckDataCancelled ends up True. Every
        ' check below is passed CheckDataCancelled, and all of them run in sequence; the result is
        ' decided only after the last one.
        DataOnCloseOK = -1
        'setting this flag mostly so the document can be modified. when a form closes normally or is closed from workspace code: workspace object will get all undef data and document will be modified

        CloseFormFlag = True

        Dim CheckDataCancelled As Boolean
        CheckDataCancelled = False


        'check junction number
        If CurrentJctIndex > 0 Then
            ' An empty number box is filled back from the stored junction number rather than being
            ' validated.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, CheckDataCancelled)

            End If
        End If


        LoadTransientFirstRow(GRD_TransientData_FirstTransient)


        CheckSpecWinPressure(TXT_Pressure, CMB_PressureUnits, "junction pressure", CheckDataCancelled, True)
        ' If neither heat option is checked, the temperature box is not checked at all.
        If OPT_HeatType_Temperature.Checked Then
            CheckSpecWinTemperature(TXT_Temperature, CMB_TemperatureUnits, CheckDataCancelled, True, "")
        ElseIf OPT_HeatType_Enthalpy.Checked Then
            CheckSpecWinEnthalpy(TXT_Temperature, CMB_TemperatureUnits, CheckDataCancelled)
        End If


        'check design factor
        CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor",
                                0.0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                                0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckDataCancelled, False, True, "")

        'check CdA
        CheckParameterMagnitude(TXT_CdA, "CdA",
                        0.0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                        0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckDataCancelled, False, True, "")

        CheckGRD_PipeData(CheckDataCancelled)
        CheckGRDS_Transient(CheckDataCancelled)


        'if closeformflag is set to false exit with false. user is exiting from easy form code and should see
        'this error. all other flow of functions should pass checknobjs or checkdatacancelled flag
        If CloseFormFlag = False Then CheckDataCancelled = True

        If CheckDataCancelled = True Then
            DataOnCloseOK = 0 'False
            Exit Function
        End If


    End Function

    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next

        'call routine to transfer data
        Call Transfer_PressureJct_Data(False)

        'call junction function to show which data is undefined
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    Private Sub DimGrid()

        If EXE_Mode Then On Error Resume Next

        ' Fixed column widths. Each left edge is the previous left plus its width plus 15, so the
        ' offsets from GridLeft(0) are 615, 1130, 2045 and 3060.
        GridWidth(0) = 600
        GridWidth(1) = 500
        GridWidth(2) = 900
        GridWidth(3) = 1000
        GridWidth(4) = 1300

        GridLeft(0) = (GRD_PipeData.Left) * 15
        GridLeft(1) = GridLeft(0) + GridWidth(0) + 15
        GridLeft(2) = GridLeft(1) + GridWidth(1) + 15
        GridLeft(3) = GridLeft(2) + GridWidth(2) + 15
        GridLeft(4) = GridLeft(3) + GridWidth(3) + 15

    End Sub

    Private Sub PressureJctForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.DoubleClick
        ' Double-clicking the form acts like pressing F2, which toggles highlighting.
        PressureJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Windows.Forms.Keys.F2))
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The size label and combo are enabled only when default icon size is not checked. When
        ' the box is unchecked, the combo is set to the workspace preference index, and any
        ' exception from that lookup leaves the selection unchanged.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        'this code sets the iconsize to the workspace pref if default icon size is checked
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                CMB_IconSize.SelectedIndex = Junction_Mod.GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
                Exit Sub
            End Try
        End If


    End Sub


    Private Sub PressureJctForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'set up local variables
        Dim KeyAscii As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.F2
                'toggle highlight
                HighlightOn = Not HighlightOn
                If HighlightOn <> ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight(True)

                'setup procedure of moving highlighted fields
                Dim HighlightColor, NormalColor As Color
                ' When highlighting is on, both colours are the highlight colour. Each event value
                ' box is coloured only when the start mode uses that event. When highlighting is
                ' off, input boxes get the Window colour and the label gets the Control colour.
                If HighlightOn = -1 Then
                    HighlightColor = GetHighlightColor()
                    NormalColor = HighlightColor

                    LBL_NeededPipes.BackColor = NormalColor
                    If OPT_StartTransient_Single.Checked Or OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then TXT_EventValue_FirstEvent.BackColor = HighlightColor
                    If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then TXT_EventValue_SecondEvent.BackColor = HighlightColor

                Else
                    HighlightColor = System.Drawing.SystemColors.Window
                    NormalColor = System.Drawing.SystemColors.Control

                    TXT_EventValue_FirstEvent.BackColor = HighlightColor
                    TXT_EventValue_SecondEvent.BackColor = HighlightColor

                End If

                'background msg
                SetStaticPropMessage()

                TXT_Elevation.BackColor = HighlightColor
                TXT_Pressure.BackColor = HighlightColor
                If Output_Mod.IsHeatTransferModeled() = True Then
                    TXT_Temperature.BackColor = HighlightColor
                End If

                LBL_NeededPipes.BackColor = NormalColor
                CMB_Fluid.BackColor = HighlightColor

                'determine if operator box is colored
                EventOperatorUndefinedCheck()

                'highlight inputs
                ValidateControlInputs()

            ' Ctrl+K returns without further handling. Other K presses fall through to no action.
            Case Keys.K
                If eventArgs.Modifiers = Keys.Control Then Exit Sub
            Case Windows.Forms.Keys.F5
                If KeyAscii = System.Windows.Forms.Keys.F5 Then
                    ' F5 cycles through junctions only when more than one exists and the usage
                    ' allows jumps. Control passes a negated index, and Shift passes True to
                    ' FindNextJct. The preset JumpToJctIndex makes BTN_Jump_Click skip the find
                    ' dialog.
                    If MaxJctIndex > 1 Then 'causes loop to went ahead and look for next jct
                        If FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
                            Select Case eventArgs.Modifiers

                                Case Keys.Control
                                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)

                                Case Keys.Shift
                                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)

                                Case Keys.Shift + Keys.Control
                                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)

                                Case Else
                                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)


                            End Select

                            BTN_Jump_Click(BTN_Jump, New System.EventArgs())
                        End If

                        ' KeyAscii is a local copy of the key code, so zeroing it has no effect
                        ' outside this handler.
                        KeyAscii = 0
                    End If
                End If
            Case System.Windows.Forms.Keys.F1
                'show help file
                BTN_Help_Click(BTN_Help, New System.EventArgs())
                KeyAscii = 0
        End Select
    End Sub


    Private Sub SetupFormBeforeLoad()

        ' Prepares the form in a fixed order: the cancel flag and jump indices are reset, then the
        ' form object is set before tab images, layout, junction load and grid sizing. New_JctLoad
        ' fills the controls, and the pipe grid is sized only after that.
        Cancelled = False


        'regular jump index is used to tell the junction dialog which junction was selected when form was activated
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        ForeColor = System.Drawing.SystemColors.WindowText

        SetFormObj()

        SetTabIconImages()
        'Set the tabicon images for the tab control on thes form
        TAB_Specs.ImageList = TabIcons

        ArrangeForm()

        'show properties of junction
        New_JctLoad()

        SizeGridGeneric(GRD_PipeData, 10, 0, False, False)
    End Sub


    Private Sub GRD_PipeData_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeData.DoubleClick
        'check if a junction is loaded
        If CurrentJctIndex = Nothing Then Exit Sub

        'exit sub If in resize layout
        If GridLeftShow > GRD_PipeData.ColWidth(0) Then Exit Sub

        Dim PipeTag As Integer

        'get tag of double clicked row
        With GRD_PipeData
            PipeTag = CInt(.RowData(.Row))

        End With

        'exit sub if the tag is zero
        If PipeTag = Nothing Then Exit Sub

        'jump to the pipe of the double clicked row
        JumpToPipeIndex = PipeIndexFromTag(PipeTag)
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())

    End Sub

End Class
