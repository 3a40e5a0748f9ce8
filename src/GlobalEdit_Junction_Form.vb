Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Dialog that copies chosen parameters from one data source onto many junctions at once. The
''' source is always the temporary junction in slot 0 of JctObj. It is either a blank object of the
''' chosen type, filled in by the common or type-specific editor, or a copy of an existing junction.
''' jcttypeUsage records which of the three modes is active and is passed to CopyDataFromGrid.
''' Junction data is backed up on the first Apply; Cancel restores that backup and OK releases it.
''' </summary>
Friend Class GlobalEdit_Junction_Form

    ''' <summary>
    ''' Values stored in jcttypeUsage by UpdateAppliedJcts.
    ''' </summary>
    Private Enum jcttypeEnum
        jcttypeCommon = 0
        jcttypeSpecific = 1
        jcttypeExisting = 2
    End Enum

    Private CloseFormFlag As Boolean
    ''' <summary>
    ''' Form-level flag, True once Apply has changed junction data during this showing of the
    ''' dialog. It decides whether a backup is taken and whether Cancel must restore. It is reset in
    ''' the Load handler. BTN_ApplyChanges_Click declares a local of the same name, so the field is
    ''' reached there as Me.ChangesMade.
    ''' </summary>
    Private ChangesMade As Boolean
    Private jcttypeUsage As Integer
    Private ColOnFocusGEJct As Integer
    Private RowOnFocusGEJct As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent because it works on the controls that call creates.
        Call InitListControls(Me)
    End Sub

    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            ' Any exception from DisposeControls is discarded so the form still closes.
            Call DisposeControls(Me)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Index selects the starting source. -1 derives it from the junctions selected on the
    ''' workspace, 0 (jcttypeCommon) starts on the Common template, and any other value is a
    ''' junction type to preselect. The dialog is shown modally at the end, so this returns only
    ''' after it closes.
    ''' </summary>
    Friend Sub ShowForm(ByRef Index As Integer)
        Dim JctIndex, I As Integer
        Dim jctType, LastJctIndex As Integer

        ' In EXE_Mode a runtime error skips to the next statement; otherwise errors are raised
        ' normally.
        If EXE_Mode Then On Error Resume Next

        'The image lists are used to display changing numbers to direct the user through
        'the required steps
        Call MakeNumberImageLists()

        ' Sorting is switched off so the combo keeps insertion order: "Common" first, then the
        ' types in the alphabetical order of the SortedList below.
        CMB_JunctionTypes.Sorted = False

        'add junctions to the combobox, sorted by the text that displays in the combobox
        Dim JctTypeComboSort As New SortedList(Of String, Integer)
        For I = 1 To 29
            ' Only types valid for this application with at least one junction in the model are
            ' offered. SortedList.Add throws on a repeated display text.
            If IsJctTypeValidForApp(I) Then
                If NumberOfComponentTypes(I) > 0 Then
                    JctTypeComboSort.Add(JunctionTypeText(I), I)
                End If
            End If
        Next I

        With CMB_JunctionTypes
            .BindStart()
            ' Value 0 is the Common template. With the Specific option checked, a selected value
            ' of 0 is what every "Common" test in this form looks for.
            .RENVEVIAListAdd("Common", 0)
            For Each jctTypeItem As KeyValuePair(Of String, Integer) In JctTypeComboSort
                .RENVEVIAListAdd(jctTypeItem.Key, jctTypeItem.Value)
            Next
            .BindEnd()
        End With

        'fill in combo box with all existing junctions
        Call LoadExistingJunctions()

        'Fill in list box with junctions in drawing
        Call LoadJctsIntoList(LST_Junctions, 0, True, 0, False, False, True, True, -1)
        ' Setting this raises OPT_DisplayJcts_All_CheckedChanged, which reloads the list for the
        ' current type while keeping checks.
        OPT_DisplayJcts_All.Checked = True

        Select Case Index
            Case Is = -1
                ' No junction selected: start on the Common template at step 2.
                If SelectedObjs.NumSelectedJcts() = 0 Then
                    OPT_JunctionTypes_Specific.Checked = True
                    Call CMB_JunctionTypes.RENVEVIAListSetSelectedItem(0, True)
                    Call Directions_SetupForNextStep(2)
                ElseIf SelectedObjs.NumSelectedJcts() = 1 Then
                    ' Exactly one selected: use it as the existing source and go straight to step
                    ' 3, since the data already exists. The type combo is set to that junction's
                    ' type.
                    JctIndex = SelectedObjs.GetSelectedJct(1)
                    LastJctIndex = JctObj(JctIndex).JctType
                    Call Directions_SetupForNextStep(3)
                    CMB_JunctionTypes.SelectedIndex = CMB_JunctionTypes.RENVEVIAListGetIndex(LastJctIndex)
                    OPT_JunctionTypes_Existing.Checked = True
                    ' While LoadFlag is still True the Existing option handler returns at once.
                    ' LoadFlag starts True and is cleared in the Load handler or at the end of
                    ' CMB_ExistingJunctions_SelectedIndexChanged.
                    CMB_ExistingJunctions.RENVEVIAListSetSelectedItem(JctIndex, True)

                Else
                    ' Several selected: look for a shared type. 0 means no type seen yet, and the
                    ' first mismatch sets -1 and stops. Example: types 4, 4, 9 give -1; types 4, 4
                    ' give 4.
                    LastJctIndex = 0

                    For I = 1 To SelectedObjs.NumSelectedJcts()
                        If LastJctIndex = 0 Then
                            LastJctIndex = JctObj(SelectedObjs.GetSelectedJct(I)).JctType
                        Else
                            If LastJctIndex <> JctObj(SelectedObjs.GetSelectedJct(I)).JctType Then
                                LastJctIndex = -1
                                Exit For
                            End If
                        End If
                    Next I

                    Call Directions_SetupForNextStep(2)
                End If

                ' Covers both zero and several selected junctions. With none selected LastJctIndex
                ' keeps its default 0, so that case and mixed types (-1) both land on the Common
                ' template.
                If SelectedObjs.NumSelectedJcts() <> 1 Then 'selected junctions are not all the same type
                    If LastJctIndex <= 0 Then
                        OPT_JunctionTypes_Specific.Checked = True
                        Call CMB_JunctionTypes.RENVEVIAListSetSelectedItem(0, True)
                    Else 'selected junctions are all the same type
                        OPT_JunctionTypes_Specific.Checked = True
                        CMB_JunctionTypes.SelectedIndex = CMB_JunctionTypes.RENVEVIAListGetIndex(LastJctIndex)
                        ' A shared type missing from the combo (GetIndex below 0) falls back to
                        ' the first entry, Common.
                        If CMB_JunctionTypes.SelectedIndex < 0 Then CMB_JunctionTypes.SelectedIndex = 0
                    End If
                End If

            Case Is = jcttypeEnum.jcttypeCommon
                OPT_JunctionTypes_Specific.Checked = True
                CMB_JunctionTypes.RENVEVIAListSetSelectedItem(0, True)
                Call Directions_SetupForNextStep(2)

            Case Else
                OPT_JunctionTypes_Specific.Checked = True
                ' Index is a junction type value here, looked up by value rather than by position.
                CMB_JunctionTypes.RENVEVIAListSetSelectedItem(Index, True)
                Call Directions_SetupForNextStep(2)

        End Select

        OPT_ShowGEParams_All.Checked = True

        ' Load runs inside ShowDialog, after all the setup above; it resets ChangesMade and clears
        ' LoadFlag.
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Applies the checked grid parameters to the checked junctions. It requires at least one
    ''' checked junction and one checked row in column 1; otherwise a message is shown and nothing
    ''' changes. It can be pressed repeatedly, and each press writes over the junctions again.
    ''' </summary>
    Private Sub BTN_ApplyChanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ApplyChanges.Click

        If EXE_Mode Then On Error Resume Next
        Dim I As Integer
        Dim ErrString As String
        Dim ChangesMade As Boolean

        ErrString = ""
        ChangesMade = False

        'Check for selected junctions
        If LST_Junctions.CheckedItems.Count = 0 Then
            ErrString = "No junctions are selected. First select at least one junction before making changes."

        'Check for selected parameters
        ElseIf ChangesMade = False Then
            With GRD_SpecificJctChanges
                For I = 0 To .Rows - 1
                    ' Column 1 holds each parameter's checkbox. All rows are scanned here, row 0
                    ' included.
                    If .Cell(CellPropertySettings.flexcpChecked, I, 1, I, 1) = CellCheckedSettings.flexChecked Then
                        ChangesMade = True
                        Exit For
                    End If
                Next I

                If ChangesMade = False Then
                    ErrString = "No parameters are selected. First select at least one parameter before making changes."
                End If
            End With
        End If

        'Display error message or make changes in model
        If String.IsNullOrEmpty(ErrString) = False Then
            ErrString = ErrString & " No changes were made."
            Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' The backup is taken only before the first Apply of this showing. Cancel therefore
        ' returns junctions to their state when the dialog opened, not to the state before the
        ' latest Apply.
        If Me.ChangesMade = False Then
            Me.ChangesMade = True
            Call ObjectBackup.SaveObjects(backupEnum.backupJunctions)
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'cycle thru each selected junction making the selected changes
        Call ChangeJctData()
        ' Redraws the workspace so changed junctions show their new data.
        Call FORMWorkspace.DiagramWS.Invalidate()
        Me.ChangesMade = True
        System.Windows.Forms.Cursor.Current = Cursors.Default

        FLY_ChangesApplied.ShowPopup()
        Directions_SetupForNextStep(5)
        ' OK stays disabled, as set in the designer, until an Apply has succeeded.
        BTN_OK.Enabled = True

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        ' Without an Apply there is nothing to restore, so the prompt and the restore are skipped.
        If ChangesMade Then
            Dim answer As System.Windows.Forms.DialogResult = ShowMessage("Are you sure you want to cancel all global changes to junctions?", _
                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            If answer = System.Windows.Forms.DialogResult.No Then
                ' BTN_Cancel has DialogResult Cancel and is the form's CancelButton; resetting
                ' DialogResult to None keeps the dialog open after "No". Escape also reaches this
                ' handler.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            End If

            'restore junctions
            Call ObjectBackup.RestoreObjects(backupEnum.backupJunctions)

        End If

        Dim I As Integer
        ' Removes the temporary source junction in slot 0.
        Call DestroyJctObject(0, False, I, True)

        Me.Close()

        ' Closes the default instance of the common-data form.
        GlobalEdit_JctCommon_Form.Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Global_Junction_Editing).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Confirms the applied changes. If ClearOutputWindows sets CancelFlag, the dialog stays open
    ''' and nothing is committed.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim CancelFlag As Boolean
        Dim JctIndex, I As Integer
        Dim TempJctIndex As Integer

        Call ClearOutputWindows(False, True, True, CancelFlag, False)

        If CancelFlag = True Then
            Exit Sub
        End If

        ' Marks the model unsaved while keeping its existing output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        'have TeeWyeAutoOrientBackgroundWorker run in the background to save time after the form is closed
        If [TeeWyeAutoOrientBackgroundWorker].IsBusy <> True Then
            ' RunWorkerAsync throws InvalidOperationException on a worker that is already running,
            ' hence the IsBusy test; a busy worker is left to finish.
            [TeeWyeAutoOrientBackgroundWorker].RunWorkerAsync()
        End If

        Call SetModelStatus(False, False, True)

        ' From here on the backup is gone and the changes can no longer be reverted.
        Call ObjectBackup.ReleaseObjects(backupEnum.backupJunctions)

        'Update Junction Image Size for all checked junctions in list box
        'This is added to ensure that the junction image outline matches the junction label bounds
        For I = 0 To LST_Junctions.RENVEVIAList.Count - 1
            ' Uses the list's check state at the moment OK is pressed.
            If LST_Junctions.GetItemChecked(I) Then
                JctIndex = LST_Junctions.RENVEVIAList(I).Value
                JctObj(JctIndex).UpdateJctImageSize()
                JctObj(JctIndex).UpdateJctImageSize()
                Call JctObj(JctIndex).UpdateJctLabel(True)
            End If
        Next I

        ' Removes the temporary source junction in slot 0.
        Call DestroyJctObject(0, False, TempJctIndex, True)

        Call FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()

        'Update current existing ID junction displays
        Call ApplyScenarioComparisonLayer()

        'Update current existing ID junction displays to account for unsized/oversized junctions
        Call ApplyDesignAlertLayer()

        ' BTN_OK has no DialogResult, so the form is closed explicitly.
        Me.Close()

    End Sub

    Private Sub LST_Junctions_MouseUp(sender As Object, e As MouseEventArgs) Handles LST_Junctions.MouseUp

        ' With CheckOnClick set, the click's check change has already been applied by MouseUp, so
        ' the step test counts the new state. Checks toggled from the keyboard do not pass through
        ' here.
        Call CheckForStepFour()

    End Sub

    Private Sub LST_Junctions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Junctions.SelectedIndexChanged
        ' The count's total is every junction (MaxJctIndex) in Common mode, and otherwise the
        ' number of junctions of the chosen type. The same test is repeated in each selection
        ' handler below.
        If (OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0) Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If
    End Sub

    ''' <summary>
    ''' Opens the common or type-specific property window over a fresh temporary junction in slot 0.
    ''' Unless the window is cancelled, that junction is then loaded into the grid. The button is
    ''' disabled in Existing mode.
    ''' </summary>
    Private Sub BTN_OpenSpecWindow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OpenSpecWindow.Click

        ' Late-bound read (Option Strict Off) of the selected item's type value; 0 is Common.
        Dim JctType As Integer = CMB_JunctionTypes.SelectedItem.value

        'don't attempt to edit junc data if there are no junctions of that type in drawing
        If LST_Junctions.RENVEVIAList.Count = 0 Then
            ' Restores the normal cursor before the modal message.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ShowMessage("There are no " & JunctionTypeText(JctType) & " junctions in this model. Cannot select data.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim TempJctIndex, I As Integer
        Dim CancelFlag As Boolean

        I = 0

        'Delete temporary junction object if it exists
        Call DestroyJctObject(0, False, TempJctIndex, True)

        'Create temporary junction object
        Call CreateJctObject("", 0, JctType, False, TempJctIndex)

        ' Set to 0, the temporary slot, before either property window opens.
        FORMWorkspace.WorkspaceJctIndex = 0
        CancelFlag = False

        'Show special junction window
        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            'If the selected junction list is a list with all junctions, then show
            'the common junction window.
            Dim FORMGlobalEditJctCommon As New GlobalEdit_JctCommon_Form
            ' A fresh instance is shown here, while BTN_Cancel_Click closes the default instance.
            Dim result As DialogResult = FORMGlobalEditJctCommon.ShowDialog
            If result = System.Windows.Forms.DialogResult.Cancel Then CancelFlag = True
            FORMGlobalEditJctCommon.Dispose()
        ElseIf OPT_JunctionTypes_Specific.Checked Then
            'If the selected junction list is not a list with all junctions, then show
            'the unique junction window.
            Call ShowJctSpecForm(1, CancelFlag, specwinUsageEnum.specwinUsageGlobalEdit, 0)
        End If

        ' On cancel the grid and its controls are hidden again and slot 0 is destroyed, leaving
        ' the dialog at the earlier step. Existing mode never takes this path.
        If CancelFlag = True And OPT_JunctionTypes_Existing.Checked = False Then
            GRD_SpecificJctChanges.Rows = 0
            GRD_SpecificJctChanges.Visible = False

            BTN_SelectData_All.Visible = False
            BTN_SelectData_Invert.Visible = False
            BTN_SelectData_None.Visible = False

            OPT_ShowGEParams_All.Visible = False
            OPT_ShowGEParams_Selected.Visible = False
            OPT_ShowGEParams_CollapseAll.Visible = False

            Call DestroyJctObject(0, False, TempJctIndex, True)
            Exit Sub
        End If

        ' Only reached after the property window was confirmed.
        Call SetupEditGrid()

    End Sub

    ''' <summary>
    ''' Shows the parameter grid and its controls, fills it from the slot-0 junction for the active
    ''' mode, and lays it out. Advances the guide to step 3.
    ''' </summary>
    Private Sub SetupEditGrid()

        Call Directions_SetupForNextStep(3)

        BTN_SelectData_All.Visible = True
        BTN_SelectData_Invert.Visible = True
        BTN_SelectData_None.Visible = True

        LBL_Parameters.Visible = True
        LBL_Parameters.Enabled = True

        BTN_ApplyChanges.Enabled = True

        OPT_ShowGEParams_All.Visible = True
        OPT_ShowGEParams_Selected.Visible = True
        OPT_ShowGEParams_CollapseAll.Visible = True

        GRD_SpecificJctChanges.Visible = True

        GRD_SpecificJctChanges.ColAlignment(3) = AlignmentSettings.flexAlignLeftCenter
        GRD_SpecificJctChanges.ColAlignment(4) = AlignmentSettings.flexAlignLeftCenter

        Dim CancelEdit As Boolean

        'Fill grid with junction data
        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then

            Call JctObj(0).FillEditGridJctCommon(GRD_SpecificJctChanges, JctObj(0), True)

        ElseIf OPT_JunctionTypes_Specific.Checked Then

            CancelEdit = JctObj(0).FillEditGrid(GRD_SpecificJctChanges)

        ElseIf OPT_JunctionTypes_Existing.Checked = True Then

            ' An existing slot 0 is reused as it stands; the copy from the chosen junction happens
            ' only when slot 0 is empty. In Existing mode UpdateAppliedJcts calls DestroyJctObject
            ' on slot 0 before the combo handler reaches this.
            If JctObj(0) Is Nothing Then
                Dim I As Integer
                Call DestroyJctObject(0, False, I, True)

                'Create temporary junction object
                Call CreateJctObject("", 0, CMB_JunctionTypes.RENVEVIAListSelectedValue, False, 0)

                ' Value 0 is the blank first entry of the existing-junction list, so nothing is
                ' copied.
                If CMB_ExistingJunctions.RENVEVIAListSelectedValue > 0 Then
                    JctObj(0).CopyMeFrom(JctObj(CMB_ExistingJunctions.RENVEVIAListSelectedValue), 1)
                End If
            End If

            CancelEdit = JctObj(0).FillEditGrid(GRD_SpecificJctChanges)
        End If

        With GRD_SpecificJctChanges
            .ShowButtons = ShowButtonsEnum.WhenEditing
            .MergeCells = MergeSettings.flexMergeOutline
            .GridLines = GridStyleSettings.flexGridFlatHorz
            ' Column 0 carries the outline tree, so it is kept narrow (20) and the other columns
            ' are auto-sized.
            .OutlineCol = 0
            .OutlineBar = OutlineBarSettings.flexOutlineBarSymbols
            .ColWidth(0) = 20
            .AutoSizeCols(1, 1, 10)
            .AutoSizeCols(2, 2, 20)
            .AutoSizeCols(3, .Cols - 1, 5)
        End With

        ' Resets the current cell to the top-left after filling.
        GRD_SpecificJctChanges.Select(0, 0)

    End Sub

    ''' <summary>
    ''' Reloads the junction list for the current type and re-checks the junctions that were checked
    ''' before. Does nothing when the model has no junctions (MaxJctIndex 0).
    ''' </summary>
    Private Sub LoadJctsIntoListAndSelect()
        If EXE_Mode Then On Error Resume Next

        Dim SaveSelectedJcts(1), JctType, I As Integer
        Dim SaveNumSelectedJcts As Integer

        If MaxJctIndex = 0 Then Exit Sub

        ' This is the number of list items, not of checked ones; it is passed on as the bound for
        ' re-checking.
        SaveNumSelectedJcts = LST_Junctions.RENVEVIAList.Count
        ' Fills SaveSelectedJcts before the reload clears the list.
        SaveItemsInListToArray(LST_Junctions, SaveSelectedJcts, True)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            JctType = 0
        Else
            JctType = CMB_JunctionTypes.RENVEVIAListSelectedValue
        End If

        ' Type 0 lists every junction; the eighth argument is True only in that case.
        If JctType = 0 Then
            Call LoadJctsIntoList(LST_Junctions, JctType, False, 0, False, False, True, True, -1)
        Else
            Call LoadJctsIntoList(LST_Junctions, JctType, False, 0, False, False, True, False, -1)
        End If

        'reselect junctions in list box
        SelectItemsInListFromArray(LST_Junctions, SaveSelectedJcts, SaveNumSelectedJcts, False)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If


    End Sub

    ''' <summary>
    ''' For every checked junction, copies the checked grid rows from the slot-0 junction. In
    ''' Specific and Existing modes the per-junction error messages are gathered into ErrArray and
    ''' listed once at the end with duplicates removed; Common mode gathers none. A junction whose
    ''' CustomName is not "None" loses that name if the copy changed any field.
    ''' </summary>
    Private Sub ChangeJctData()
        'Change junction data according to GRD_SpecificJctChanges

        Dim I, J, K As Integer
        Dim JctJc10 As String = ""
        Dim JctJc10new As String
        Dim FoundMatch As Boolean
        Dim JctDefinedFlag As Integer
        Dim ErrCount As Integer = 0
        Dim ErrArray() As String
        ' ErrArray is used from index 1; index 0 stays empty.
        ReDim ErrArray(1)
        Dim ErrIndexStart As Integer = 1
        Dim ErrIndexEnd As Integer
        Dim JctIndex, PipeIndex As Integer

        If EXE_Mode Then On Error Resume Next

        For I = 0 To LST_Junctions.RENVEVIAList.Count - 1
            If LST_Junctions.GetItemChecked(I) Then

                J = LST_Junctions.RENVEVIAList(I).Value

                ' jcttypeUsage does not change inside the loop, so every junction is handled in
                ' the same mode.
                Select Case jcttypeUsage
                    Case jcttypeEnum.jcttypeCommon
                        FoundMatch = JctObj(J).CopyDataFromGrid(JctObj(0), GRD_SpecificJctChanges, jcttypeUsage)
                    Case jcttypeEnum.jcttypeSpecific

                        'If the jc10 text is not equal to "None",
                        'build the previous jc10 data with all its parameters.
                        'If the jc10 text is equal to "None", this is the first
                        'time a specific window value has been entered for this
                        'junction.  The previous data string should be empty.
                        If JctObj(J).CustomName <> "None" Then
                            ' Snapshot of the junction's data before the copy, compared afterwards
                            ' at the CustomName test.
                            JctJc10 = JctObj(J).BuildData(True, False)
                        Else
                            JctJc10 = ""
                        End If
                        FoundMatch = JctObj(J).CopyDataFromGrid(JctObj(0), GRD_SpecificJctChanges, jcttypeUsage)
                        If FoundMatch Then
                            ' ErrCount is a running total across junctions. Example: if the first
                            ' junction returns 2 messages and the second returns 3, the first
                            ' fills ErrArray(1..2) and ErrIndexStart becomes 3. The second then
                            ' fills ErrArray(3..5) from its own items 1..3 (K - 2).
                            ErrCount = ErrCount + JctObj(J).GetNumErrorArray
                            ReDim Preserve ErrArray(ErrCount)
                            'JctObj(J).GetErrorArray() refers to StrArray of CommonErrString.  The
                            'CommonString array contains all error mesages from each junction.
                            'ErrArray() is used to store all error messages for every junction whose
                            'data is changed.
                            For K = ErrIndexStart To ErrCount
                                ErrArray(K) = JctObj(J).GetErrorArray(K - (ErrIndexStart - 1))
                            Next
                            ' The next junction's messages start after the last one written.
                            ErrIndexStart = ErrCount + 1
                        End If
                    Case jcttypeEnum.jcttypeExisting
                        'If the jc10 text is not equal to "None",
                        'build the previous jc10 data with all its parameters.
                        'If the jc10 text is equal to "None", this is the first
                        'time a specific window value has been entered for this
                        'junction.  The previous data string should be empty.
                        If JctObj(J).CustomName <> "None" Then
                            JctJc10 = JctObj(J).BuildData(True, False)
                        Else
                            JctJc10 = ""
                        End If

                        FoundMatch = JctObj(J).CopyDataFromGrid(JctObj(0), GRD_SpecificJctChanges, jcttypeUsage)

                        'Note:  If jcttypeUsage is jcttypeExisting, CopyDataFromGrid copies
                        ' all parameters for specific combo change selected from the combo box
                        ' on the Common Junction Data Edit form.
                        If FoundMatch Then
                            ErrCount = ErrCount + JctObj(J).GetNumErrorArray
                            ReDim Preserve ErrArray(ErrCount)
                            'JctObj(J).GetErrorArray() refers to StrArray of CommonErrString.  The
                            'CommonString array contains all error mesages from each junction.
                            'ErrArray() is used to store all error messages for every junction whose
                            'data is changed.
                            For K = ErrIndexStart To ErrCount
                                ErrArray(K) = JctObj(J).GetErrorArray(K - (ErrIndexStart - 1))
                            Next
                            ErrIndexStart = ErrCount + 1
                        End If

                End Select

                ' In Common mode JctJc10 stays empty, so custom names are never touched there.
                If JctObj(J).CustomName <> "None" And JctJc10 <> "" Then
                    JctJc10new = JctObj(J).BuildData(True, False)

                    'compare changed jc10 with orig jc10.
                    If Not AreAllFieldsNull(ScenarioMgr.BuildJctScenarioData(3, JctJc10, JctJc10new, ""), 0) Then
                        ' Any field that differs from the snapshot resets the name to "None".
                        JctObj(J).CustomName = "None"
                    End If
                End If

                ' Set for every checked junction, whether or not CopyDataFromGrid reported a
                ' match.
                JctObj(J).ScenarioName = ScenarioMgr.CurrentPathName

                JctDefinedFlag = JctObj(J).IsJctDefined(False, False)

                'Update length and slope on all pipes connected to junction
                If J > 0 Then
                    With JctObj(J)
                        For JctIndex = 1 To .NumberOfPipes()
                            PipeIndex = .PipeIndex(JctIndex)
                            ' A pipe index of 0 is an empty connection.
                            If PipeIndex > 0 Then
                                Call PipeObj(PipeIndex).SetEndElevationsToJcts()
                            End If
                        Next JctIndex
                    End With
                End If

                JctObj(J).GoJunction.InvalidateViews()
            End If
        Next I

        ' Runs once after the loop rather than once per junction.
        Call LayerApplySelectedTextParameters(objtypesEnum.objtypeJct, -1)
        Call SetModelDefinedStatus(0, True)

        If ErrCount > 0 Then
            ' The caller set a wait cursor; it is reset before the modal error list appears.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            'Removes duplicate error messages that occur for each junction edited.
            RemDupsInStrArray(ErrArray, ErrCount, True)
            Dim InfoForm As New General_Info_Form
            With InfoForm
                ' A help topic already set on the form is kept.
                If .HelpTopic = HelpEnum.None Then .HelpTopic = HelpEnum.Global_Junction_Editing
                .Text = "Junction Data Change Errors"
                .LBL_Header.Text = "List of Problem Junctions:"
                .ShowDataWithArray(0, 0, ErrArray, ErrCount, True, True)
            End With
            InfoForm.ShowDialog()
        End If

    End Sub

    Private Sub CMB_JunctionTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_JunctionTypes.SelectedIndexChanged
        ' Every type change hides the grid and reloads the junction list. This also fires while
        ' ShowForm sets up the combo.
        Call UpdateAppliedJcts()
    End Sub

    ''' <summary>
    ''' KeyPreview is set, so keys reach this handler before the focused control.
    ''' </summary>
    Private Sub GlobalJctForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyUnicode As Integer = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves only the modifier bits: Shift gives 1, Control 2, Alt
        ' 4, and Control+Shift 3.
        Dim KeyAsciiShift As Integer = eventArgs.KeyData \ &H10000

        If (eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K) Then 'Menu private item

        ElseIf KeyUnicode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens the same help topic as the Help button.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyUnicode = 0

        End If


    End Sub

    ''' <summary>
    ''' Runs inside ShowDialog, after ShowForm's setup.
    ''' </summary>
    Private Sub GlobalJctForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If GeneralPref.EnterToCloseForm = True Then
            ' With this preference on, Enter presses OK; OK is disabled until an Apply.
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        Call AddOrRemoveControlBox(Me, False)

        Call SetFonts(Me)

        ' Each showing starts with nothing applied.
        ChangesMade = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' From here on, the Existing option and existing-junction combo handlers act on changes.
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Only pump junctions have parameters whose checkboxes depend on one another; for other types
    ''' nothing beyond the focus reset happens.
    ''' </summary>
    Private Sub GRD_SpecificJctChanges_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificJctChanges.AfterEdit
        'This event is triggered every time the Newvalue of a checkbox changes in the grid. In that case,
        'the row number and column number of the checkbox cell is needed. A checkbox cell is set
        'and a row and column needs to be selected at the same time. Therefore, this sub is called within
        'the sub GRD_SpecificJctChanges_ComboCloseUp, which is a sub that is triggered when a row and column is selected.
        'This sub will just call the SetDependentChkBoxes sub to change checkbox grid cells dependent
        'on current checkbox value and then sets the row and col focus to 0 to prevent row and col from misfiring later.

        ColOnFocusGEJct = 0
        RowOnFocusGEJct = 0

        With GRD_SpecificJctChanges
            Dim checkValue As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
            If JctObj(0).JctType = objJctTypesEnum.objJctTypePump Then
                ' Reads the checkbox state of the cell just edited.
                checkValue = CInt(.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
                JctObj(0).JPump.SetGlobalEditGridDependents(GRD_SpecificJctChanges, eventArgs.Row, eventArgs.Col, checkValue)
            End If
        End With

    End Sub

    Private Sub GRD_SpecificJctChanges_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificJctChanges.ComboCloseUp

        'This event is triggered when a closeup occurs on the grid...i.e. when a
        'user selects a new value for a combo list value in the Global Junction
        'specification grid and a new row and/or column is subsequently selected.
        'The Global specification price grid is a combo grid with check boxes.

        Dim JctEditGridComboBoxType As Integer
        ' Commits a changed combo choice to the cell and copies the text into the module-level
        ' variable for that combo kind, chosen by the cell's flexcpData value.
        Dim OldJctGEComboText As String

        ColOnFocusGEJct = 0 'Col number of last col to respond to On_Enter
        RowOnFocusGEJct = 0 'Row number of last row to respond to On_Enter

        With GRD_SpecificJctChanges
            'We want to check two things about the combo box when a closeup occurs:
            '1. Has the combo box text been modified? If it hasn't, then do nothing.
            If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then
                ' Unchanged text: nothing is written and the module-level text keeps its value.
                Exit Sub
            End If
            '2. Determine what kind of junction combo box it is since each type has
            'its own text storage variable (global to this module) that must be updated.
            'This text variable is needed to write out changes to scenario manager.
            OldJctGEComboText = .EditText
            ' The edit text is written to the cell first, so the flexcpText reads below return the
            ' new choice.
            .TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText
            JctEditGridComboBoxType = .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col)
            If JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctShowOnWorkspaceCombo Then
                geJctShowOnWorkspaceComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctInitialPressureCombo Then
                geJctInitialPressureComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctInitialTemperatureCombo Then
                geJctInitialTemperatureComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctConstraintsCombo Then
                geJctConstraintsComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctNotesCombo Then
                geJctNotesComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctCostDBCombo Then
                geJctCostDBComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctEnergyCostDBCombo Then
                geJctEnergyCostDBComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            ElseIf JctEditGridComboBoxType = geEditJctGridComboBoxesEnum.geJctDesignLimitsCombo Then
                geJctDesignLimitsComboText = CStr(.Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col))
            End If


        End With

    End Sub
    ''' <summary>
    ''' Double-click toggles the outline node on the current row.
    ''' </summary>
    Private Sub GRD_SpecificJctChanges_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_SpecificJctChanges.DoubleClick
        With GRD_SpecificJctChanges
            Dim SelRow As Integer = .Row
            If .IsCollapsed(SelRow) Then .IsCollapsed(SelRow) = False Else .IsCollapsed(SelRow) = True
        End With
    End Sub
    ''' <summary>
    ''' Edit rules: column 1 (the checkbox) is always editable. Any column other than 1 or 2 is
    ''' cancelled, as are rows with RowData 0 and cells whose flexcpData is geJctNoCombo. Otherwise
    ''' ComboList is built for that combo kind. Once Cancel is set True, nothing below sets it back.
    ''' </summary>
    Private Sub GRD_SpecificJctChanges_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificJctChanges.BeforeEdit

        'This event is triggered before the edit of the junc grid text box.  It will set
        'the combo list variable (global variable, GRD_SpecificJctChanges.combolist) to the
        'appropriate combo list value for a given cell. The cell values can come from
        'the global variable JUNCTIONCLASS.com files.  If a cell is not a combo type, this
        'event is never triggered. It sets the RENVEVIA column.

        Dim JctCMDataRepopulateFlag As Integer

        eventArgs.Cancel = False

        Try
            With GRD_SpecificJctChanges
                'Note that the combolist is always given elements as described in j10recef
                'in JUNCTIONCLASS.rs file. These elements correspond to columns in the table
                'located in JUNCTIONCLASS.com.
                'Set the default value of the combolist to blank.
                .ComboList = ""

                'Do not allow selection of header text or units.  These cells are areas
                'that can't be selected.  They are simply label boxes.
                If eventArgs.Col = 1 Then
                    'Save col and row position of user selected junction grid cell between events.
                    ColOnFocusGEJct = 0 'Col number of last col to respond to On_Enter
                    RowOnFocusGEJct = 0 'Row number of last row to respond to On_Enter
                    Exit Sub
                ElseIf eventArgs.Col <> 1 And eventArgs.Col <> 2 Then
                    ' Cancel stays True, but the combo list below is still built for this cell.
                    eventArgs.Cancel = True
                End If

                'Cancel edit if no combo box author number is assigned to data value,
                'i.e. floating point, integer, text values (no drop down lists) are not
                'like combo assigned lists.
                If .RowData(eventArgs.Row) = 0 Then eventArgs.Cancel = True

                'Cancel edit if neither a combo box, which have a flexcpData value assigned
                'to them to represent which type they are, nor a combo check box.  If no
                'list is assigned, don't allow new value to be entered to the cell.
                If .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col) <> geEditJctGridComboBoxesEnum.geJctNoCombo Then
                    'We use the Auth No to check which combo list is to be populated.
                    'Elements within a combo box are determined from the database.
                    JctCMDataRepopulateFlag = 0
                    ' The flag is set to 1 when the source junction has no current value for that
                    ' item (zero, empty, or nothing selected), and it is then passed to
                    ' FillGEJctGridComboLists.
                    Select Case .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctShowOnWorkspaceCombo
                            'Shows junctions IDs on workspace.
                            If JctObj(0).ShowNameNum = 0 Then
                                JctCMDataRepopulateFlag = 1
                            End If
                        Case geEditJctGridComboBoxesEnum.geJctInitialPressureCombo
                            'Use common junction property text box if common junction
                            'property window is chosen, else use grid.
                            If IsFormLoaded("Common Junction Data Edit") <> 0 Then
                                ' While the common-data form is open, found by its caption, its
                                ' text box is read instead of slot 0. The text box read is the
                                ' default instance's.
                                If String.IsNullOrEmpty(GlobalEdit_JctCommon_Form.TXT_InitialPressure.Text) = True Then
                                    JctCMDataRepopulateFlag = 1
                                End If
                            ElseIf JctObj(0).InitialPressure <= 0 Then
                                JctCMDataRepopulateFlag = 1
                            End If
                        Case geEditJctGridComboBoxesEnum.geJctInitialTemperatureCombo
                            If IsFormLoaded("Common Junction Data Edit") <> 0 Then
                                If String.IsNullOrEmpty(GlobalEdit_JctCommon_Form.TXT_InitialTemperature.Text) = True Then
                                    JctCMDataRepopulateFlag = 1
                                End If
                            ElseIf JctObj(0).InitialTemperature <= 0 Then
                                JctCMDataRepopulateFlag = 1
                            End If
                        Case geEditJctGridComboBoxesEnum.geJctNotesCombo
                            If EmptyString(JctObj(0).Notes) Then
                                JctCMDataRepopulateFlag = 1
                            End If
                        Case geEditJctGridComboBoxesEnum.geJctConstraintsCombo
                            ' Constraints use the value in column 4 of this row.
                            If .Cell(CellPropertySettings.flexcpValue, eventArgs.Row, 4, eventArgs.Row, 4) = 0 Then JctCMDataRepopulateFlag = 1
                        Case geEditJctGridComboBoxesEnum.geJctCostDBCombo
                            If JctObj(0).IsAllCostDBsSelected(False) Or JctObj(0).NumCostDBsUsed = 0 Then JctCMDataRepopulateFlag = 1
                        Case geEditJctGridComboBoxesEnum.geJctEnergyCostDBCombo
                            If JctObj(0).IsAllCostDBsSelected(True) Or JctObj(0).NumEnergyCostDBsUsed = 0 Then JctCMDataRepopulateFlag = 1
                        Case geEditJctGridComboBoxesEnum.geJctDesignLimitsCombo
                            If JctObj(0).NumDesignAlerts = 0 Then
                                JctCMDataRepopulateFlag = 1
                            End If
                    End Select

                    'Fill the global edit junction grid combo lists with appropriate values.
                    .ComboList = FillGEJctGridComboLists(CInt(.Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col, eventArgs.Row, eventArgs.Col)), JctCMDataRepopulateFlag)
                Else
                    eventArgs.Cancel = True
                End If
            End With

        Catch ex As Exception
            ' Exceptions are logged, not raised; Cancel keeps whatever value it had when the
            ' exception occurred.
            Call WriteDebugLineToFile(ex.ToString, 0, "", 8, 0, False)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the grid and its controls, reloads the junction list for the active mode, and sets
    ''' jcttypeUsage. In Specific and Existing modes slot 0 is destroyed, so a new source must be
    ''' built before the next Apply.
    ''' </summary>
    Private Sub UpdateAppliedJcts()
        'This is called after a change to the junction combo
        'selection or a radio button on the menu selecting which
        'type of junctions to display in the checked list box.

        'Clear out grid contents
        GRD_SpecificJctChanges.Rows = 0

        GRD_SpecificJctChanges.Visible = False
        BTN_SelectData_All.Visible = False
        BTN_SelectData_Invert.Visible = False
        BTN_SelectData_None.Visible = False

        OPT_ShowGEParams_All.Visible = False
        OPT_ShowGEParams_Selected.Visible = False
        OPT_ShowGEParams_CollapseAll.Visible = False

        LBL_Parameters.Visible = False
        LBL_GridHidden.Visible = True

        BTN_ApplyChanges.Enabled = False

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            'If the selected junction is a common junction, display common junction data.
            LBL_ExistingInfo.Visible = False
            LBL_GridHidden.Visible = True
            LBL_GridHidden_Existing.Visible = False

            ' In Common mode the list holds every junction in the model.
            BTN_OpenSpecWindow.Enabled = True
            Call LoadJctsIntoList(LST_Junctions, 0, True, 0, False, False, True, True, -1)

            jcttypeUsage = jcttypeEnum.jcttypeCommon
            BTN_OpenSpecWindow.Text = "&Select Common Junction Data..."
            LBL_GridHidden.Text = "Click 'Select Common Junction Data...' to Specify Parameters"

            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        ElseIf OPT_JunctionTypes_Specific.Checked Then
            LBL_ExistingInfo.Visible = False
            LBL_GridHidden.Visible = True
            LBL_GridHidden_Existing.Visible = False

            BTN_OpenSpecWindow.Enabled = True
            Dim JctType As Integer
            JctType = CMB_JunctionTypes.SelectedItem.value

            Call LoadJctsIntoList(LST_Junctions, JctType, True, 0, False, False, True, False, -1)

            'Delete temporary junction object if it exists
            Dim JctIndex As Integer
            Call DestroyJctObject(0, False, JctIndex, True)

            jcttypeUsage = jcttypeEnum.jcttypeSpecific
            BTN_OpenSpecWindow.Text = "Select " & JunctionTypeText(JctType) & " Data..."
            LBL_GridHidden.Text = "Click 'Select " & JunctionTypeText(JctType) & " Data...' to Specify Parameters"

            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        ElseIf OPT_JunctionTypes_Existing.Checked Then
            LBL_GridHidden.Visible = False
            BTN_OpenSpecWindow.Enabled = False
            Dim I, TypeIndex As Integer

            If CMB_ExistingJunctions.RENVEVIAListSelectedValue > 0 Then
                ' Late-bound read; the type of the chosen junction overrides the type combo.
                TypeIndex = JctObj(CMB_ExistingJunctions.SelectedItem.value).JctType
                LBL_ExistingInfo.Visible = True
                ' Existing-junction names are shown here with a "J" prefix.
                LBL_ExistingInfo.Text = "Data Copied From J" & CMB_ExistingJunctions.RENVEVIAListSelectedNameText
            Else
                ' No source chosen yet: keep the type currently in the type combo.
                TypeIndex = CMB_JunctionTypes.RENVEVIAListSelectedValue
            End If

            Call LoadJctsIntoList(LST_Junctions, TypeIndex, True, 0, False, False, True, False, -1)

            'Delete temporary junction object if it exists
            Call DestroyJctObject(0, False, I, True)
            jcttypeUsage = jcttypeEnum.jcttypeExisting
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(TypeIndex), "Selected:")
            ' If this changes the combo's index, its handler re-enters this method. The nested
            ' call computes the same TypeIndex, so it selects the same item again.
            CMB_JunctionTypes.RENVEVIAListSetSelectedItem(TypeIndex, True)
        End If

    End Sub

    Private Sub OPT_DisplayJcts_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_All.CheckedChanged

        If EXE_Mode Then On Error Resume Next

        ' Radio buttons raise CheckedChanged on uncheck too; only the check is acted on.
        If OPT_DisplayJcts_All.Checked = False Then Exit Sub

        Call LoadJctsIntoListAndSelect()

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

    End Sub

    ''' <summary>
    ''' Shows only the junctions currently checked. The unchecked ones stay out of the list until
    ''' "All" reloads it.
    ''' </summary>
    Private Sub OPT_DisplayJcts_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_Selected.CheckedChanged

        If EXE_Mode Then On Error Resume Next

        'Do nothing if this corresponds to an uncheck event.
        If OPT_DisplayJcts_Selected.Checked = False Then Exit Sub

        Call RemoveListBoxUnselectedItems(LST_Junctions)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

    End Sub

    ''' <summary>
    ''' Row 0 is left as it is.
    ''' </summary>
    Private Sub OPT_ShowGEParams_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowGEParams_All.CheckedChanged
        If OPT_ShowGEParams_All.Checked = False Then Exit Sub
        Dim i As Integer

        With GRD_SpecificJctChanges
            For i = 1 To GRD_SpecificJctChanges.Rows - 1
                .RowHidden(i) = False
                .IsCollapsed(i) = False
            Next i
        End With

    End Sub
    Private Sub OPT_ShowGEParams_CollapseAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowGEParams_CollapseAll.CheckedChanged
        If OPT_ShowGEParams_CollapseAll.Checked = False Then Exit Sub
        Dim i As Integer

        With GRD_SpecificJctChanges
            For i = 1 To GRD_SpecificJctChanges.Rows - 1
                .IsCollapsed(i) = True
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Rows with RowData 0 split the grid into runs. A run that contains a checked row has its
    ''' unchecked rows hidden and its checked rows shown. A run with none is collapsed at its first
    ''' row. A checked row ends a run only when it is the last row.
    ''' </summary>
    Private Sub OPT_ShowGEParams_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowGEParams_Selected.CheckedChanged
        If OPT_ShowGEParams_Selected.Checked = False Then Exit Sub
        Dim i As Integer
        Dim k As Integer
        Dim l As Integer
        Dim HasRd0 As Boolean = False
        Dim AreSelected As Boolean
        Dim FirstRd0 As Integer = 1

        With GRD_SpecificJctChanges
            ' Hidden while rows change so the grid is not redrawn after each one.
            .Visible = False
            ' Every row is expanded and shown first, so an earlier filter does not carry over.
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
                .RowHidden(i) = False
            Next i
            For i = 1 To .Rows - 1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 1, i, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    AreSelected = True
                    If i = .Rows - 1 Then
                        k = i
                        HasRd0 = True
                    End If
                ElseIf .RowData(i) = 0 Or i = .Rows - 1 Then
                    If i = .Rows - 1 Then
                        k = i
                    Else
                        k = i - 1
                    End If
                    HasRd0 = True
                End If
                If HasRd0 = True Then
                    If AreSelected = True Then
                        For l = FirstRd0 To k
                            If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, l, 1, l, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked Then
                                .RowHidden(l) = True
                            Else
                                .RowHidden(l) = False
                            End If
                        Next l
                    Else
                        .IsCollapsed(FirstRd0) = True
                    End If
                    FirstRd0 = i + 1
                    HasRd0 = False
                    AreSelected = False
                End If
            Next i
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' This option is hidden in the designer. Unlike the other option handlers it does not test
    ''' Checked, so it also runs on uncheck.
    ''' </summary>
    Private Sub OPT_JunctionTypes_Common_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_JunctionTypes_Common.CheckedChanged

        CMB_JunctionTypes.Enabled = False
        CMB_ExistingJunctions.Enabled = False

        Call UpdateAppliedJcts()
        Call Directions_SetupForNextStep(2)

    End Sub

    Private Sub OPT_JunctionTypes_Specific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_JunctionTypes_Specific.CheckedChanged

        ' Radio pair: the uncheck event is ignored.
        If OPT_JunctionTypes_Specific.Checked = False Then Exit Sub

        CMB_JunctionTypes.Enabled = True
        CMB_ExistingJunctions.Enabled = False

        Call UpdateAppliedJcts()
        Call Directions_SetupForNextStep(2)

    End Sub

    Private Sub BTN_Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_All.Click


        ' Each selection button updates the count label and re-evaluates the guide step.
        ListSelect(ListSelectEnum.ListSelectAll, LST_Junctions, True)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

        Call CheckForStepFour()

    End Sub

    Private Sub BTN_Select_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_Invert.Click

        ListSelect(ListSelectEnum.ListSelectInvert, LST_Junctions, True)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

        Call CheckForStepFour()

    End Sub

    Private Sub BTN_Select_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_None.Click

        ListSelect(ListSelectEnum.ListSelectNone, LST_Junctions, True)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

        Call CheckForStepFour()

    End Sub

    ''' <summary>
    ''' Opens the selection dialog restricted to junctions, preset with this list's checks, and
    ''' copies its result back. Junctions missing from either list are left alone, and a cancelled
    ''' dialog changes nothing.
    ''' </summary>
    Private Sub BTN_Select_Special_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_Special.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim ItemIndex, ArrayIndex, I As Integer
        Dim SelectSpecialForm As New SelectSpecial_Form(False)

        With SelectSpecialForm
            .AllowOnlyObjType = 1
            'Select items in SELECT_SPECIAL.LST_ShowJcts using selections from LST_JUNCTIONS
            For ItemIndex = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                ArrayIndex = .LST_ShowJcts.RENVEVIAList(ItemIndex).Value
                I = LST_Junctions.RENVEVIAListGetIndex(ArrayIndex)
                ' -1 means the junction is not in this list.
                If I >= 0 Then
                    If LST_Junctions.GetItemChecked(I) Then
                        .LST_ShowJcts.SetItemChecked(ItemIndex, True)
                    Else
                        .LST_ShowJcts.SetItemChecked(ItemIndex, False)
                    End If
                End If
            Next ItemIndex
        End With

        System.Windows.Forms.Cursor.Current = Cursors.Default

        'Show the special window
        SelectSpecialForm.ShowDialog()

        If FormWasCancelled(SelectSpecialForm) Then
            SelectSpecialForm.Dispose()
            Exit Sub
        End If

        ' The list is hidden while checks are set so it is not redrawn item by item.
        Me.LST_Junctions.Visible = False
        'Using GUI window, select items in the LST_JUNCTIONS using selections from SELECT_SPECIAL.LST_ShowJcts
        For ItemIndex = 0 To SelectSpecialForm.LST_ShowJcts.RENVEVIAList.Count - 1
            ArrayIndex = SelectSpecialForm.LST_ShowJcts.RENVEVIAList(ItemIndex).Value
            I = LST_Junctions.RENVEVIAListGetIndex(ArrayIndex)
            If I >= 0 Then
                If SelectSpecialForm.LST_ShowJcts.GetItemChecked(ItemIndex) Then
                    LST_Junctions.SetItemChecked(I, True)
                Else
                    LST_Junctions.SetItemChecked(I, False)
                End If
            End If
        Next ItemIndex
        LST_Junctions.Visible = True
        SelectSpecialForm.Dispose()

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If

        Call CheckForStepFour()

    End Sub

    Private Sub BTN_Select_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Select_Workspace.Click

        ListSelect(ListSelectEnum.ListSelectWorkspace, LST_Junctions, True)

        If OPT_JunctionTypes_Specific.Checked And CMB_JunctionTypes.RENVEVIAListSelectedValue = 0 Then
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, MaxJctIndex, "Selected:")
        Else
            Me.LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(Me.LST_Junctions, NumberOfComponentTypes(Me.CMB_JunctionTypes.RENVEVIAListSelectedValue), "Selected:")
        End If
        Call CheckForStepFour()

    End Sub


    Private Sub BTN_SelectData_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectData_All.Click

        GridSelect(ListSelectEnum.ListSelectAll, GRD_SpecificJctChanges, True)

        GRD_SpecificJctChanges.Visible = True
        Call CheckForStepFour()

    End Sub

    Private Sub BTN_SelectData_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectData_Invert.Click

        GridSelect(ListSelectEnum.ListSelectInvert, GRD_SpecificJctChanges, True)

        GRD_SpecificJctChanges.Visible = True
        Call CheckForStepFour()

    End Sub

    Private Sub BTN_SelectData_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectData_None.Click

        GridSelect(ListSelectEnum.ListSelectNone, GRD_SpecificJctChanges, True)

        GRD_SpecificJctChanges.Visible = True
        Call CheckForStepFour()

    End Sub


    Private Sub GRD_SpecificJctChanges_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_SpecificJctChanges.MouseClick

        ' Runs before CheckForStepFour so the step test sees the state GridClickCheck leaves.
        Call GridClickCheck(GRD_SpecificJctChanges)
        Call CheckForStepFour()

    End Sub

#Region "Directions Windows Routines"

    ''' <summary>
    ''' Toggles the guide popup. The step is re-applied so that the number pictures' visibility
    ''' follows the popup and the flash restarts.
    ''' </summary>
    Private Sub BTN_Directions_Click(sender As Object, e As EventArgs) Handles BTN_Directions.Click
        If FLY_Directions.IsPopupOpen Then
            Call FLY_Directions.HidePopup(True)

        Else
            Call FLY_Directions.ShowPopup()
        End If

        Call Directions_SetupForNextStep(StepNumber)

    End Sub

    ''' <summary>
    ''' Current guide step, 1 to 5; step 3 covers both 3a and 3b. It is declared As Object, so
    ''' comparisons with it are late-bound (Option Strict Off).
    ''' </summary>
    Private StepNumber As Object = 1
    Private EnabledNumberImages As New List(Of System.Drawing.Bitmap)
    Private DisabledNumberImages As New List(Of System.Drawing.Bitmap)
    Private FlashOn As Boolean = False
    Private NumFlashes As Integer = 0
    Private CurrentStepColorLabel As System.Drawing.Color = Color.DarkTurquoise
    ''' <summary>
    ''' Light tint used behind the current step's number picture.
    ''' </summary>
    Private CurrentStepColorImage As System.Drawing.Color = ControlPaint.Light(Color.Turquoise)

    ''' <summary>
    ''' Marks StepNumberIn as the current step in the guide labels and number pictures, then
    ''' restarts the flash. MakeNumberImageLists must have run first; ShowForm calls it before any
    ''' call here. Example: step 3 enables images 2 and 3 (3a and 3b), and step 4 enables image 4.
    ''' </summary>
    Private Sub Directions_SetupForNextStep(ByVal StepNumberIn As Integer)

        StepNumber = StepNumberIn
        'Step and direction label bolding and font colors are set here.
        SetHeadingFont(LBL_Directions1, LBL_Directions1_Body, If(StepNumberIn = 1, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions1.ForeColor = If(StepNumberIn = 1, CurrentStepColorLabel, System.Drawing.Color.Blue)
        SetHeadingFont(LBL_Directions2, LBL_Directions2_Body, If(StepNumberIn = 2, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions2.ForeColor = If(StepNumberIn = 2, CurrentStepColorLabel, System.Drawing.Color.Blue)
        SetHeadingFont(LBL_Directions3a, LBL_Directions3_Body, If(StepNumberIn = 3, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions3a.ForeColor = If(StepNumberIn = 3, CurrentStepColorLabel, System.Drawing.Color.Blue)
        SetHeadingFont(LBL_Directions3b, LBL_Directions3_Body, If(StepNumberIn = 3, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions3b.ForeColor = If(StepNumberIn = 3, CurrentStepColorLabel, System.Drawing.Color.Blue)
        SetHeadingFont(LBL_Directions4, LBL_Directions4_Body, If(StepNumberIn = 4, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions4.ForeColor = If(StepNumberIn = 4, CurrentStepColorLabel, System.Drawing.Color.Blue)
        SetHeadingFont(LBL_Directions5, LBL_Directions5_Body, If(StepNumberIn = 5, FontStyle.Bold Or FontStyle.Underline, FontStyle.Regular))
        LBL_Directions5.ForeColor = If(StepNumberIn = 5, CurrentStepColorLabel, System.Drawing.Color.Blue)

        'Numbers beside the directions images and icon tray switch from enabled to disabled here.
        PIC_1.Image = If(StepNumberIn = 1, EnabledNumberImages(0), DisabledNumberImages(0))
        PIC_2.Image = If(StepNumberIn = 2, EnabledNumberImages(1), DisabledNumberImages(1))
        PIC_3a.Image = If(StepNumberIn = 3, EnabledNumberImages(2), DisabledNumberImages(2))
        PIC_3b.Image = If(StepNumberIn = 3, EnabledNumberImages(3), DisabledNumberImages(3))
        PIC_4.Image = If(StepNumberIn = 4, EnabledNumberImages(4), DisabledNumberImages(4))
        PIC_5.Image = If(StepNumberIn = 5, EnabledNumberImages(5), DisabledNumberImages(5))

        ' The number pictures on the form are shown only while the guide popup is open.
        If FLY_Directions.IsPopupOpen Then
            PIC_1.Visible = True
            PIC_2.Visible = True
            PIC_3a.Visible = True
            PIC_3b.Visible = True
            PIC_4.Visible = True
            PIC_5.Visible = True
        Else
            PIC_1.Visible = False
            PIC_2.Visible = False
            PIC_3a.Visible = False
            PIC_3b.Visible = False
            PIC_4.Visible = False
            PIC_5.Visible = False
        End If
        ' The step 2 wording depends on whether the source is an existing junction.
        If StepNumberIn = 2 Then
            If OPT_JunctionTypes_Existing.Checked Then
                LBL_Directions2_Body.Text = "Choose the desired junction" & vbCrLf & "to copy data from" & vbCrLf & "in the junction drop down " & vbCrLf & "list"
            Else
                LBL_Directions2_Body.Text = "Fill out the desired inputs" & vbCrLf & "in the junction property " & vbCrLf & "window" & vbCrLf & "('Select Junction Data')"
            End If
        End If

        Call FlashCurrentStep()
    End Sub

    ''' <summary>
    ''' Image index order is 0 = 1, 1 = 2, 2 = 3a, 3 = 3b, 4 = 4, 5 = 5, matching the lookups in
    ''' Directions_SetupForNextStep. Each call appends, so the first six entries are the ones used.
    ''' </summary>
    Private Sub MakeNumberImageLists()
        EnabledNumberImages.Add(My.Resources.aft16_Number_1)
        EnabledNumberImages.Add(My.Resources.aft16_Number_2)
        EnabledNumberImages.Add(My.Resources.aft16_Number_3a)
        EnabledNumberImages.Add(My.Resources.aft16_Number_3b)
        EnabledNumberImages.Add(My.Resources.aft16_Number_4)
        EnabledNumberImages.Add(My.Resources.aft16_Number_5)

        DisabledNumberImages.Add(My.Resources.aft16_Number_1_Disabled)
        DisabledNumberImages.Add(My.Resources.aft16_Number_2_Disabled)
        DisabledNumberImages.Add(My.Resources.aft16_Number_3a_Disabled)
        DisabledNumberImages.Add(My.Resources.aft16_Number_3b_Disabled)
        DisabledNumberImages.Add(My.Resources.aft16_Number_4_Disabled)
        DisabledNumberImages.Add(My.Resources.aft16_Number_5_Disabled)
    End Sub
    ''' <summary>
    ''' Restarts the flash from the off state; the timer interval is 500 ms.
    ''' </summary>
    Private Sub FlashCurrentStep()
        NumFlashes = 0
        FlashOn = False
        TIM_DirectionsFlash.Start()
    End Sub

    ''' <summary>
    ''' Each tick toggles the highlight, and every return to off counts as one flash. The timer
    ''' stops once NumFlashes passes 3. The fourth off phase arrives on the eighth tick, about 4
    ''' seconds in. After that the current step's picture keeps its highlight steadily.
    ''' </summary>
    Private Sub TIM_DirectionsFlash_Tick(sender As Object, e As EventArgs) Handles TIM_DirectionsFlash.Tick
        FlashOn = Not FlashOn
        If FlashOn = False Then
            NumFlashes += 1
        End If
        PIC_1.BackColor = If(StepNumber = 1, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_2.BackColor = If(StepNumber = 2, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_3a.BackColor = If(StepNumber = 3, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_3b.BackColor = If(StepNumber = 3, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_4.BackColor = If(StepNumber = 4, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)
        PIC_5.BackColor = If(StepNumber = 5, If(FlashOn = True, CurrentStepColorImage, SystemColors.Control), SystemColors.Control)

        If NumFlashes > 3 Then
            FlashOn = False
            NumFlashes = 0
            TIM_DirectionsFlash.Stop()

            PIC_1.BackColor = If(StepNumber = 1, CurrentStepColorImage, SystemColors.Control)
            PIC_2.BackColor = If(StepNumber = 2, CurrentStepColorImage, SystemColors.Control)
            PIC_3a.BackColor = If(StepNumber = 3, CurrentStepColorImage, SystemColors.Control)
            PIC_3b.BackColor = If(StepNumber = 3, CurrentStepColorImage, SystemColors.Control)
            PIC_4.BackColor = If(StepNumber = 4, CurrentStepColorImage, SystemColors.Control)
            PIC_5.BackColor = If(StepNumber = 5, CurrentStepColorImage, SystemColors.Control)
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Fills the existing-junction combo with a blank entry (value 0) followed by every junction.
    ''' Entries are ordered by junction Number ascending, which is the SortedList key, and each
    ''' item's value is the index into JctObj. The blank entry uses key 0, and SortedList.Add throws
    ''' on a repeated key.
    ''' </summary>
    Private Sub LoadExistingJunctions()

        Dim ExistingJctsSortedList As New SortedList(Of Integer, Tuple(Of Integer, String))
        'ExistingJctsSortList below used instead of .Number.  .Number will
        ' error out if a junction is not defined.  RENVEVIAListAdd requires an
        'interger but in this case the interger value represents the junction
        ' index in the JctObj() array.  This allows the sorted list to behave
        ' as if it be binded to the array. Combobox will show sorted by name in ascending order

        ExistingJctsSortedList.Add(0, Tuple.Create(0, ""))

        For JctIndex = 1 To MaxJctIndex
            ExistingJctsSortedList.Add(JctObj(JctIndex).Number, Tuple.Create(JctIndex, JctObj(JctIndex).NumberAndName(False, 1, False)))
        Next

        ' Sorting is off so the combo keeps the SortedList order.
        CMB_ExistingJunctions.Sorted = False
        With CMB_ExistingJunctions
            .BindStart()
            For Each ExistingJctItem As KeyValuePair(Of Integer, Tuple(Of Integer, String)) In ExistingJctsSortedList
                .RENVEVIAListAdd(ExistingJctItem.Value.Item2, ExistingJctItem.Value.Item1)
            Next
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' Switches to Existing mode. If a source is already chosen, the grid is filled at once and the
    ''' guide goes to step 3; otherwise a hint is shown and the guide stays at step 2.
    ''' </summary>
    Private Sub OPT_JunctionTypes_Existing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_JunctionTypes_Existing.CheckedChanged
        If LoadFlag Then Exit Sub 'do nothing if form is being loaded

        If OPT_JunctionTypes_Existing.Checked = False Then Exit Sub

        CMB_JunctionTypes.Enabled = False
        CMB_ExistingJunctions.Enabled = True

        Call UpdateAppliedJcts()

        If CMB_ExistingJunctions.RENVEVIAListSelectedValue > 0 Then
            Dim JctCopyFrom As JunctionCommon
            JctCopyFrom = JctObj(CMB_ExistingJunctions.RENVEVIAListSelectedValue)
            Dim CancelEdit As Boolean
            ' The grid is filled from the chosen junction here and again from slot 0 inside
            ' SetupEditGrid.
            CancelEdit = JctCopyFrom.FillEditGrid(GRD_SpecificJctChanges)

            SetupEditGrid()
            Directions_SetupForNextStep(3)
        Else
            LBL_GridHidden_Existing.Visible = True
            Directions_SetupForNextStep(2)
        End If

    End Sub
    ''' <summary>
    ''' True from construction until the Load handler. It is also set True around the Text reset
    ''' below so that the event the reset raises is ignored.
    ''' </summary>
    Private LoadFlag As Boolean = True
    Private Sub CMB_ExistingJunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_ExistingJunctions.SelectedIndexChanged

        If LoadFlag = False Then 'do nothing if form is being loaded

            If CMB_ExistingJunctions.RENVEVIAListSelectedValue > 0 Then
                ' UpdateAppliedJcts must run first because it clears and hides the grid; the grid
                ' is filled and shown after it.
                Call UpdateAppliedJcts()
                Dim JctCopyFrom As JunctionCommon
                JctCopyFrom = JctObj(CMB_ExistingJunctions.RENVEVIAListSelectedValue)
                Dim CancelEdit As Boolean
                CancelEdit = JctCopyFrom.FillEditGrid(GRD_SpecificJctChanges)

                SetupEditGrid()
                Directions_SetupForNextStep(3)
                LBL_GridHidden_Existing.Visible = False
            Else
                LBL_ExistingInfo.Visible = False
                LBL_GridHidden_Existing.Visible = True
                Directions_SetupForNextStep(2)
            End If

        End If

        ' Runs on every call, even during loading, so this tail also leaves LoadFlag False. The
        ' nested event raised by the Text reset skips the body because LoadFlag is True.
        LoadFlag = True
        CMB_ExistingJunctions.Text = ""
        LoadFlag = False

    End Sub

    ''' <summary>
    ''' Mouse wheel messages go to the focused control, so focusing on hover lets the wheel handler
    ''' below scroll the grid without a click first.
    ''' </summary>
    Private Sub GRD_SpecificJctChanges_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SpecificJctChanges.MouseEnter
        GRD_SpecificJctChanges.Focus()
    End Sub

    Private Function NumJctsAppliedSelected() As Integer
        Dim NumJctsSelected As Integer = LST_Junctions.CheckedItems.Count
        Return NumJctsSelected
    End Function

    ''' <summary>
    ''' Counts checked rows in column 1, skipping rows with RowData 0.
    ''' </summary>
    Private Function NumPropertiesSetToApply() As Integer
        Dim i As Integer
        Dim NumChecked As Integer = 0
        With GRD_SpecificJctChanges
            For i = 0 To .Rows - 1
                If Not .RowData(i) = 0 Then
                    If .GetCellCheck(i, 1) = CheckEnum.Checked Then
                        NumChecked = NumChecked + 1
                    End If
                End If
            Next
        End With
        Return NumChecked
    End Function

    ''' <summary>
    ''' Step 4 needs at least one checked parameter and one checked junction; otherwise the guide
    ''' shows step 3. This also moves the guide back from step 5 after an Apply.
    ''' </summary>
    Private Sub CheckForStepFour()
        If NumPropertiesSetToApply() > 0 And NumJctsAppliedSelected() > 0 Then
            Call Directions_SetupForNextStep(4)
        Else
            Call Directions_SetupForNextStep(3)
        End If
    End Sub

    ''' <summary>
    ''' Scrolls five rows per wheel event whatever the size of Delta; a positive Delta scrolls up.
    ''' </summary>
    Private Sub GRD_SpecificJctChanges_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_SpecificJctChanges.MouseWheel
        With GRD_SpecificJctChanges
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5

            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

End Class
