' Dialog for building and editing named groups of pipes, junctions and subgroups kept in the
' shared WkspGroups manager, with GroupMasterRegistry updated alongside it. SetUpGroupManagerForm
' is the entry point: it fills the lists, snapshots both managers into private copies, optionally
' runs CreateGroup before anything is shown, and then shows the form modally. Picking a group in
' LST_DefinedGroups sets mvarCurrentGroup and reloads the three checked lists from that group's
' members. From then on the ItemCheck handlers write each check or uncheck straight into the
' group, so the bulk-select buttons edit membership too, while LoadFlag is raised around list
' refills made by code to keep those handlers quiet. OK keeps the edited managers, and Cancel
' copies the snapshots back over them.
Option Strict Off
Option Explicit On

Imports MatLib
Imports CodeBase.Group_Cls
Friend Class GroupMgr_Form
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to True by DoCreateFromMenu when the name prompt is not accepted. SetUpGroupManagerForm
	''' reads it to skip showing the form, and callers outside the form can read it too since it is
	''' Friend.
	''' </summary>
	Friend CancelledFlag As Boolean
	
	''' <summary>
	''' True while code is refilling or re-checking lists. The ItemCheck handlers, the group
	''' selection handler and the loader methods exit early when it is set, so programmatic checks
	''' are not written into the current group and loaders do not re-enter one another.
	''' </summary>
	Private LoadFlag As Boolean
	''' <summary>
	''' Modes of the form: manage existing groups, or create one group straight away when the form
	''' is set up.
	''' </summary>
	Private Enum formusageEnum
		formusageManager
		formusageCreate
	End Enum
	
	''' <summary>
	''' Holds a formusageEnum value; set by SetUpGroupManagerForm and DoCreateFromMenu.
	''' </summary>
	Private FormUsage As Integer
	
	''' <summary>
	''' Index into WkspGroups of the group being edited, taken from the Value of the selected
	''' LST_DefinedGroups item. Zero means no group, and the membership, delete and rename handlers
	''' return early on zero. It is reset to 0 after each refill of the group list, so no group is
	''' edited until a row is selected again.
	''' </summary>
	Private mvarCurrentGroup As Integer
	
	''' <summary>
	''' Copy of WkspGroups taken in SetUpGroupManagerForm before any edit; BTN_Cancel_Click copies
	''' it back to undo everything done while the form was open.
	''' </summary>
	Private TempGroupMgr As GroupManager
	''' <summary>
	''' Same kind of snapshot for GroupMasterRegistry, restored the same way on Cancel.
	''' </summary>
	Private TempGroupMasterReg As GroupManager
	''' <summary>
	''' Group type the form lists and creates; SetUpGroupManagerForm replaces this general default
	''' when a type is passed in.
	''' </summary>
	Private CurrentGroupType As Group_Cls.grouptypeEnum = grouptypeEnum.grouptypeGeneral
	
	''' <summary>
	''' Form-level key handler: F1 runs the Help button's click handler directly.
	''' </summary>
	Private Sub GroupManagerForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' Keys modifier bits start at &H10000, so integer division leaves 1 for Shift, 2 for
		' Control and 4 for Alt, added together when several are held.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000

		If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

		ElseIf KeyCode = Keys.F1 Then 
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub
	
	''' <summary>
	''' Prompts for a name, adds a group of CurrentGroupType to WkspGroups, selects it in the list
	''' and fills it with the pipes and junctions currently selected in the workspace, checking
	''' their rows. It then records the group in GroupMasterRegistry or in the active scenario.
	''' Returns False when the prompt is cancelled and True once the group exists; when an error is
	''' trapped the message is shown and the default False is returned.
	''' </summary>
	Private Function CreateGroup() As Boolean
		' The handler is installed only in EXE mode; otherwise runtime errors propagate to the
		' caller.
		If EXE_Mode Then On Error GoTo PROC_ERR
		
		Dim NewName As String
		
		Dim Ndx As Integer
		
		Dim PipeNum, JctNum As Integer
		Dim StartGroupName As String
		Dim GrpSuccess As Boolean
		
		Dim PipeNdx As Integer
		Dim ReturnValue As System.Windows.Forms.DialogResult
		
' Re-entered after a rejected name; each pass opens a fresh, empty name prompt.
TryAgain: 
        Dim frmNewName As General_Textbox_Form = New General_Textbox_Form
        With frmNewName
            .Text = "New Group"
            .LBL_Header.Text = "New Group Name"
            ReturnValue = frmNewName.ShowDialog
            ' Anything but OK, including closing the prompt, abandons creation with nothing added.
            If ReturnValue <> Windows.Forms.DialogResult.OK Then
                CreateGroup = False
                Exit Function
            End If
            NewName = .TXT_Name.Text.Trim
        End With
        frmNewName = Nothing

        'Try to add the group
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Any False result is treated as a duplicate name: the message is shown and the prompt
        ' reopens, so the loop ends only with an accepted name or a cancel.
        GrpSuccess = WkspGroups.AddGroup(NewName, CurrentGroupType, True)
        If Not GrpSuccess Then 'Add failed: Already exists?
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage("That group name already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            GoTo TryAgain
        End If
		
		' LoadFlag keeps LST_DefinedGroups_SelectedIndexChanged from reacting while the rows are
		' rebuilt. Both branches request the current type.
		LoadFlag = True
        If CurrentGroupType = grouptypeEnum.grouptypeGeneral Then
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, grouptypeEnum.grouptypeGeneral)
        Else
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, CurrentGroupType)
        End If

        ' Cleared along with the refill; the new group's index is read back from the list item
        ' below instead.
        mvarCurrentGroup = 0
		LoadFlag = False
		
		Dim GrpToSelect As AFTListItem
		
		' The row is found by the trimmed name the user typed, which AddGroup just accepted.
		LST_DefinedGroups.RENVEVIAListSetSelectedItem(NewName, True)
        
		GrpToSelect = LST_DefinedGroups.SelectedItem
		' Ndx is the new group's WkspGroups index, stored as the item's Value. With no selected
		' row this raises an error, which reaches PROC_ERR only in EXE mode.
		Ndx = GrpToSelect.Value
		
		' Copies the workspace selection into the new group: each row whose pipe object is
		' selected is checked and its pipe Number added. Rows with a Value of 0 or less are
		' skipped, so they never index PipeObj.
		For PipeNdx = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
			PipeNum = LST_ShowPipes.RENVEVIAList.Item(PipeNdx).Value
			If PipeNum > 0 Then
				If PipeObj(PipeNum).Selected Then
                    LST_ShowPipes.SetItemChecked(PipeNdx, True)
                    WkspGroups(Ndx).AddPipe(PipeObj(PipeNum).Number)
                End If
			End If
		Next PipeNdx
        ' Removes the row highlight only; the checks set above remain.
        LST_ShowPipes.ClearSelected()

		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
		
		' Same pass for junctions; PipeNdx is reused as the row counter.
		For PipeNdx = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
			JctNum = LST_ShowJcts.RENVEVIAList.Item(PipeNdx).Value
			If JctNum > 0 Then
				If JctObj(JctNum).Selected Then
                    LST_ShowJcts.SetItemChecked(PipeNdx, True)
                    WkspGroups(Ndx).AddJct(JctObj(JctNum).Number)
                End If
			End If
		Next PipeNdx
		LST_ShowJcts.ClearSelected()

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

        ' A general group, when general scenario groups are not allowed, is entered only in
        ' GroupMasterRegistry. Every other case hands the group's BuildData string to the active
        ' scenario, which creates the group starting at that scenario.
        If CurrentGroupType = grouptypeEnum.grouptypeGeneral And Not AllowGeneralScenarioGroups Then
            GrpSuccess = GroupMasterRegistry.AddGroup(NewName, CurrentGroupType, True)
        Else 'Add for group up to this scenario
            StartGroupName = WkspGroups(Ndx).BuildData
            ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio(StartGroupName, NewName, CurrentGroupType, True)
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Reached only after the group has been added and registered.
        CreateGroup = True
		
		Exit Function
		
PROC_ERR: 
        ShowErrorMessage()
	End Function
	
	''' <summary>
	''' Used when the form is meant only to create a group: switches FormUsage to create mode and
	''' runs CreateGroup. A cancelled prompt sets CancelledFlag to True, which SetUpGroupManagerForm
	''' checks before showing the form; success leaves the flag as it was.
	''' </summary>
	Friend Sub DoCreateFromMenu()
		If EXE_Mode Then On Error GoTo PROC_ERR
		
		'Create a new group
		
		Dim CreateResult As Boolean
		
		Me.FormUsage = GroupMgr_Form.formusageEnum.formusageCreate
		
        CreateResult = CreateGroup() 'Create group if this form is just supposed to create the group

        'Return to calling routine if cancelled
        If CreateResult = False Then
			Me.CancelledFlag = True
			
			Exit Sub
		End If
		
		Exit Sub
		
PROC_ERR: 
        ShowErrorMessage()
	End Sub
	
	''' <summary>
	''' Undo for the whole session: both shared managers take back the contents copied in
	''' SetUpGroupManagerForm, so groups created, deleted or renamed and all membership changes
	''' since then are dropped before the form closes with Cancel.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		WkspGroups.CopyMeFrom(TempGroupMgr)
        GroupMasterRegistry.CopyMeFrom(TempGroupMasterReg)
        TempGroupMgr = Nothing
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	''' <summary>
	''' Button path into CreateGroup; its result is not needed because a cancelled prompt has
	''' changed nothing.
	''' </summary>
	Private Sub BTN_CreateGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CreateGroup.Click
		Dim CreateVal As Boolean
		
		CreateVal = CreateGroup()
	End Sub
	
    ''' <summary>
    ''' Deletes the current group after a Yes/No confirmation whose default is No, removing it by
    ''' name from both WkspGroups and GroupMasterRegistry. The group list is then refilled, no group
    ''' is current, and the pipe and junction lists are unchecked while LoadFlag is raised, so the
    ''' unchecking is not written into any group.
    ''' </summary>
    Private Sub BTN_DeleteGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteGroup.Click
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim DeleteName As String
        Dim result As System.Windows.Forms.DialogResult

        'Delete the selected group
        If mvarCurrentGroup = 0 Then Exit Sub

        result = ShowMessage("Are you sure you want to delete the group '" & WkspGroups.Group(mvarCurrentGroup).GroupName & "'?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, 0)

        If result = Windows.Forms.DialogResult.No Then Exit Sub

        ' The name is read before the group is removed; both deletions go by name.
        DeleteName = WkspGroups.Group(mvarCurrentGroup).GroupName
        WkspGroups.DeleteGroup(DeleteName, CurrentGroupType)
        GroupMasterRegistry.DeleteGroup(DeleteName, CurrentGroupType)

        LoadFlag = True
        If CurrentGroupType = grouptypeEnum.grouptypeGeneral Then
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, grouptypeEnum.grouptypeGeneral)
        Else
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, CurrentGroupType)
        End If

        mvarCurrentGroup = 0

        'For no selected group
        BTN_SelectPipes_None_Click(BTN_SelectPipes_None, New System.EventArgs())
        BTN_SelectJcts_None_Click(BTN_SelectJcts_None, New System.EventArgs())
        LST_ShowGroups.BindStart()
        LST_ShowGroups.BindEnd()
        LoadFlag = False

        Exit Sub

PROC_ERR:
        ShowErrorMessage()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpSource.HelpEnum.Creating_and_Managing_Saved_Groups).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Keeps all changes made in the dialog: SetObjectIndices is run on the workspace groups, the
    ''' model is marked not saved with the output-preserving value, and the snapshot is dropped
    ''' before closing with OK.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        WkspGroups.SetObjectIndices()
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        TempGroupMgr = Nothing
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Renames the current group in WkspGroups. RenameGroup's result picks the path: 1 is reported
    ''' as a duplicate and the prompt reopens, anything above 1 ends with a general failure message,
    ''' and any value below 1 is taken as success. On success the list is refilled and the renamed
    ''' row is selected again by name.
    ''' </summary>
    Private Sub BTN_RenameGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RenameGroup.Click
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim NewName, PreviousName As String
        Dim Ndx As Integer
        Dim NdxToSelect As Integer
        Dim RenameResult As Integer
        ' One prompt instance serves every retry; each pass resets its text to the old name and
        ' highlights all of it.
        Dim frmNewName As New General_Textbox_Form
        Dim ListIter As Integer

        If mvarCurrentGroup = 0 Then Exit Sub
        PreviousName = WkspGroups(mvarCurrentGroup).GroupName

TryAgain: 
        With frmNewName
            .Text = "Rename Group"
            .LBL_Header.Text = "New Group Name"
            With .TXT_Name
                .Text = PreviousName
                .SelectionStart = 0
                .SelectionLength = Len(PreviousName)
            End With
            frmNewName.ShowDialog(Me)
            ' A cancelled prompt leaves the group unchanged.
            If .DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
            NewName = .TXT_Name.Text.Trim
        End With

        'Try to rename the group
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        RenameResult = WkspGroups.RenameGroup(PreviousName, NewName, CurrentGroupType)
        If RenameResult = 1 Then 'Rename failed: Already exists?
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage("That group name already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            GoTo TryAgain
        ElseIf RenameResult > 1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage("Could not rename group.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' Same guarded refill as after creating a group.
        LoadFlag = True
        If CurrentGroupType = grouptypeEnum.grouptypeGeneral Then
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, grouptypeEnum.grouptypeGeneral)
        Else
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, CurrentGroupType)
        End If
        mvarCurrentGroup = 0
        LoadFlag = False

        ' Selecting the renamed row with LoadFlag already False lets the selection handler make it
        ' current again and reload its members.
        For ListIter = 0 To LST_DefinedGroups.RENVEVIAList.Count - 1
            If LST_DefinedGroups.RENVEVIAList.Item(ListIter).Name = NewName Then
                LST_DefinedGroups.SetSelected(ListIter, True)
                Exit For
            End If
        Next ListIter
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Opens SelectSpecial_Form for junctions (AllowOnlyObjType 1), pre-checked to match this list,
    ''' with rows matched across the two lists by their Value rather than by position. After OK the
    ''' dialog's checks are copied back and, when a group is current, each junction is added to or
    ''' removed from it. CancelledFlag here is a local variable, separate from the form's field.
    ''' </summary>
    Private Sub BTN_SelectSpecialJcts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialJcts.Click
        Dim IdentNum, Ndx, JctNdx As Integer
        Dim CancelledFlag As Boolean
        Dim TempJctList As RENVEVIACheckedListBox
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ssJcts As New SelectSpecial_Form(False)
        With ssJcts
            .AllowOnlyObjType = 1
            'Fill the temporary array
            For JctNdx = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                IdentNum = .LST_ShowJcts.RENVEVIAList.Item(JctNdx).Value
                Ndx = LST_ShowJcts.RENVEVIAListGetIndex(IdentNum)
                ' As for pipes, the lists are matched by Value; a junction missing from this
                ' form's list (Ndx below 0) starts unchecked.
                If Ndx >= 0 AndAlso LST_ShowJcts.GetItemChecked(Ndx) Then
                    .LST_ShowJcts.SetItemChecked(JctNdx, True)
                Else
                    .LST_ShowJcts.SetItemChecked(JctNdx, False)
                End If
            Next JctNdx
        End With

        ' The wait cursor covers only the dialog's preparation and is reset before the modal
        ' dialog opens.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ssJcts.ShowDialog()

        CancelledFlag = FormWasCancelled(ssJcts)
        If CancelledFlag Then Exit Sub
        ' The list is hidden while its rows are rewritten and shown again afterwards.
        LST_ShowJcts.Visible = False

        With ssJcts
            For JctNdx = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                IdentNum = .LST_ShowJcts.RENVEVIAList.Item(JctNdx).Value
                Ndx = LST_ShowJcts.RENVEVIAListGetIndex(IdentNum)
                If .LST_ShowJcts.GetItemChecked(JctNdx) Then
                    ' A junction this list does not show (Ndx below 0) has no row to check, but
                    ' the group still follows the dialog.
                    If Ndx >= 0 Then LST_ShowJcts.SetItemChecked(Ndx, True)
                    If mvarCurrentGroup > 0 And IdentNum > 0 Then WkspGroups(mvarCurrentGroup).AddJct(JctObj(IdentNum).Number)
                Else
                    If Ndx >= 0 Then LST_ShowJcts.SetItemChecked(Ndx, False)
                    If mvarCurrentGroup > 0 And IdentNum > 0 Then WkspGroups(mvarCurrentGroup).RemoveJct(JctObj(IdentNum).Number, False)
                End If
            Next JctNdx
        End With

        LST_ShowJcts.ClearSelected()
        LST_ShowJcts.Visible = True

        ssJcts = Nothing
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Pipe version of the special selection, using AllowOnlyObjType 2. The copy-back walks this
    ''' form's rows and looks each one up in the dialog: a row the dialog does not list is unchecked
    ''' here, and the group is changed only for rows the dialog lists.
    ''' </summary>
    Private Sub BTN_SelectSpecialPipes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialPipes.Click

        Dim IdentNum, Ndx, PipeNdx As Integer
        Dim CancelledFlag As Boolean
        Dim TempPipeList As RENVEVIACheckedListBox
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ssPipes As New SelectSpecial_Form(False)
        With ssPipes
            .AllowOnlyObjType = 2
            'Fill the temporary array
            For PipeNdx = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                IdentNum = .LST_ShowPipes.RENVEVIAList.Item(PipeNdx).Value
                Ndx = LST_ShowPipes.RENVEVIAListGetIndex(IdentNum)
                ' A pipe missing from this form's list (Ndx below 0) starts unchecked in the
                ' dialog.
                If Ndx >= 0 Then
                    If LST_ShowPipes.GetItemChecked(Ndx) Then
                        .LST_ShowPipes.SetItemChecked(PipeNdx, True)
                    Else
                        .LST_ShowPipes.SetItemChecked(PipeNdx, False)
                    End If
                Else
                    .LST_ShowPipes.SetItemChecked(PipeNdx, False)
                End If
            Next PipeNdx
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ssPipes.ShowDialog()

        CancelledFlag = FormWasCancelled(ssPipes)
        If CancelledFlag Then Exit Sub
        LST_ShowPipes.Visible = False

        With ssPipes
            For PipeNdx = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
                IdentNum = LST_ShowPipes.RENVEVIAList.Item(PipeNdx).Value
                Ndx = .LST_ShowPipes.RENVEVIAListGetIndex(IdentNum)
                If Ndx >= 0 Then
                    If .LST_ShowPipes.GetItemChecked(Ndx) Then
                        LST_ShowPipes.SetItemChecked(PipeNdx, True)
                        ' Pipes with an ident of 0 are not passed to PipeObj.
                        If mvarCurrentGroup > 0 And IdentNum > 0 Then WkspGroups(mvarCurrentGroup).AddPipe(PipeObj(IdentNum).Number)
                    Else
                        LST_ShowPipes.SetItemChecked(PipeNdx, False)
                        If mvarCurrentGroup > 0 And IdentNum > 0 Then WkspGroups(mvarCurrentGroup).RemovePipe(PipeObj(IdentNum).Number, False)
                    End If
                Else
                    LST_ShowPipes.SetItemChecked(PipeNdx, False)
                End If
            Next PipeNdx
        End With

        LST_ShowPipes.ClearSelected()
        LST_ShowPipes.Visible = True

        ssPipes = Nothing
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Applies the shared font setup and control box handling; list content is loaded by
    ''' SetUpGroupManagerForm, not here.
    ''' </summary>
    Private Sub GroupManagerForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetFonts(Me)
        AddOrRemoveControlBox(Me, True)
        Me.ForeColor = System.Drawing.SystemColors.WindowText

    End Sub

    ''' <summary>
    ''' Entry point for showing the form. AskForNewName picks create mode, in which a group is
    ''' created before the form appears and nothing is shown if that is cancelled. ShowOnlyGroupType
    ''' limits the form to one group type. Lists are loaded and both managers snapshotted before any
    ''' group can be edited, and the call blocks in ShowDialog until the form closes.
    ''' </summary>
    Friend Sub SetUpGroupManagerForm(Optional ByVal AskForNewName As Boolean = False, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        Dim ActualLoadFlag As Boolean

        'The purpose of this STATIC variable is to let subroutines know if
        'there are events generated by the load process. If the next line is not
        'here, then when the form is loading, unwanted events can fire because
        'of the changes in list boxes.
        If AskForNewName Then
            FormUsage = formusageEnum.formusageCreate
        Else
            FormUsage = formusageEnum.formusageManager
        End If
        ' Raised for the whole setup so that list and option changes made here do not run the
        ' editing handlers.
        LoadFlag = True

        ' Any negative type, such as the -1 default, falls back to general groups.
        If ShowOnlyGroupType < 0 Then
            CurrentGroupType = grouptypeEnum.grouptypeGeneral
        Else
            CurrentGroupType = ShowOnlyGroupType
        End If

        'Set options for special case of displaying common size pipe groups only
        If ShowOnlyGroupType = grouptypeEnum.grouptypeCommonSize Then
            Pipe_Mod.LoadPipesIntoList(LST_ShowPipes, False, False, False, Pipe_Mod.pipeListLoadType.All, -1)
            FRM_ShowJcts.Visible = False
            FRM_ShowGroups.Visible = False
            FRM_Filters.Visible = False
            Me.Width = 505
        Else
            Pipe_Mod.LoadPipesIntoList(LST_ShowPipes, False, False, False, Pipe_Mod.pipeListLoadType.All, -1)
            Junction_Mod.LoadJctsIntoList(LST_ShowJcts, 0, False, 0, False, False, True, True, -1)
            ' Every filter starts at All. On a fresh form mvarCurrentGroup is still 0, so the
            ' option handlers these changes raise return early.
            OPT_DisplayPipes_All.Checked = True
            OPT_DisplayJcts_All.Checked = True
            OPT_DisplaySubgroups_All.Checked = True
        End If

        ' Snapshots are taken after the lists load and before any group change, so Cancel restores
        ' the state the form opened with, undoing even a group made by the create step below.
        TempGroupMgr = New GroupManager
        TempGroupMgr.CopyMeFrom(WkspGroups)

        TempGroupMasterReg = New GroupManager
        TempGroupMasterReg.CopyMeFrom(GroupMasterRegistry)

        'This lines loads up the list box with group names
        If CurrentGroupType = grouptypeEnum.grouptypeGeneral Then
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, grouptypeEnum.grouptypeGeneral)
        Else
            WkspGroups.FillGroupNameList(LST_DefinedGroups, 0, CurrentGroupType)
        End If

        'Always start off with no current group. This is important in case the user is asked
        '' to type in a new group name at the start since the list of object tag numbers
        '' gets set when a new group is selected.
        mvarCurrentGroup = 0
        ' Cleared before the create step or the first selection so the selection handler can load
        ' a group's members.
        LoadFlag = False


        If FormUsage = formusageEnum.formusageCreate Then
            Call DoCreateFromMenu()
            ' In create mode a cancelled name prompt ends setup without showing the form.
            If CancelledFlag Then Exit Sub
        Else
            ' Count is used as a Boolean: any nonzero row count selects the first group, which
            ' raises the selection handler and loads that group's members; an empty list leaves no
            ' group current.
            If LST_DefinedGroups.RENVEVIAList.Count Then LST_DefinedGroups.SelectedIndex = 0
        End If

        'Show the form
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Makes the selected group current and shows its members; the LoadFlag guard keeps it from
    ''' running during refills. The pipe and junction lists are unchecked with LoadFlag raised, so
    ''' the group being left is not emptied. The loaders then re-check the new group's members, the
    ''' Selected filters prune unchecked rows, and the counts are refreshed.
    ''' </summary>
    Private Sub LST_DefinedGroups_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_DefinedGroups.SelectedIndexChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim ActualLoadFlag As Boolean

        Dim GrpObj As AFTListItem

        ActualLoadFlag = LoadFlag
        If LoadFlag Then Exit Sub
        LoadFlag = True

        'Always display no selected pipes or junctions to start off. (Must do here after
        'setting LoadFlag True or infinite loop will result.)
        BTN_SelectPipes_None_Click(BTN_SelectPipes_None, New System.EventArgs())
        BTN_SelectJcts_None_Click(BTN_SelectJcts_None, New System.EventArgs())

        ' Must be False here: the three loaders below return immediately while LoadFlag is True.
        LoadFlag = False

        GrpObj = LST_DefinedGroups.SelectedItem
        ' With no selected item the method stops before changing mvarCurrentGroup; a Value of 0
        ' makes no group current and leaves the lists cleared.
        If GrpObj Is Nothing Then Exit Sub
        mvarCurrentGroup = GrpObj.Value
        If mvarCurrentGroup = 0 Then Exit Sub

        GrpObj = Nothing

        LoadPipesIntoListAndSelect()
        If OPT_DisplayPipes_Selected.Checked = True Then RemoveListBoxUnselectedItems(LST_ShowPipes)

        LoadJctsIntoListAndSelect()
        If OPT_DisplayJcts_Selected.Checked = True Then RemoveListBoxUnselectedItems(LST_ShowJcts)

        LoadGroupsIntoListAndSelect()
        If OPT_DisplaySubgroups_Selected.Checked = True Then RemoveListBoxUnselectedItems(LST_ShowGroups)

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")

        ' Restores the value saved on entry, which is False since the method returns early when
        ' LoadFlag is set.
        LoadFlag = ActualLoadFlag
        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Keeps the current group's subgroups in step with the checks in LST_ShowGroups. Changes made
    ''' with LoadFlag raised, events with no current group, negative indices and rows with a Value
    ''' of 0 are ignored. The checked row's Value indexes WkspGroups, and that group is added or
    ''' removed by name.
    ''' </summary>
    Private Sub LST_ShowGroups_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_ShowGroups.ItemCheck
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Selected As Boolean
        Dim IdentNum As Integer

        If LoadFlag Then Exit Sub
        If mvarCurrentGroup = 0 Then Exit Sub

        With LST_ShowGroups
            If e.Index < 0 Then Exit Sub
            ' ItemCheck fires before the check state changes, so the new state comes from NewValue
            ' rather than from the list.
            Selected = (e.NewValue = System.Windows.Forms.CheckState.Checked)
            IdentNum = .RENVEVIAList.Item(e.Index).Value
        End With
        If IdentNum = 0 Then Exit Sub

        With WkspGroups(mvarCurrentGroup)
            If Selected Then
                .AddSubGroup(WkspGroups(IdentNum).GroupName)
            Else
                .RemoveSubGroup(WkspGroups(IdentNum).GroupName)
            End If
        End With

        Exit Sub

PROC_ERR:
        ShowErrorMessage()

    End Sub

    Private Sub LST_ShowGroups_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LST_ShowGroups.MouseClick

    End Sub

    ''' <summary>
    ''' Junction version of the same handler: the row's Value indexes JctObj and the junction's
    ''' Number is added to or removed from the current group.
    ''' </summary>
    Private Sub LST_ShowJcts_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_ShowJcts.ItemCheck
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Selected As Boolean
        Dim IdentNum As Integer

        If LoadFlag Then Exit Sub
        If mvarCurrentGroup = 0 Then Exit Sub

        With LST_ShowJcts
            If e.Index < 0 Then Exit Sub
            Selected = (e.NewValue = System.Windows.Forms.CheckState.Checked)
            IdentNum = .RENVEVIAList.Item(e.Index).Value
        End With
        If IdentNum = 0 Then Exit Sub

        With WkspGroups(mvarCurrentGroup)
            If Selected Then
                .AddJct(JctObj(IdentNum).Number)
            Else
                .RemoveJct(JctObj(IdentNum).Number, False)
            End If
        End With

        Exit Sub

PROC_ERR:
        ShowErrorMessage()

    End Sub

    ''' <summary>
    ''' Pipe version of the same handler, using PipeObj and the pipe's Number.
    ''' </summary>
    Private Sub LST_ShowPipes_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_ShowPipes.ItemCheck
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Selected As Boolean
        Dim IdentNum As Integer

        If LoadFlag Then Exit Sub
        If mvarCurrentGroup = 0 Then Exit Sub

        With LST_ShowPipes
            If e.Index < 0 Then Exit Sub
            Selected = (e.NewValue = System.Windows.Forms.CheckState.Checked)
            IdentNum = .RENVEVIAList.Item(e.Index).Value
        End With
        If IdentNum = 0 Then Exit Sub

        With WkspGroups(mvarCurrentGroup)
            If Selected Then
                .AddPipe(PipeObj(IdentNum).Number)
            Else
                .RemovePipe(PipeObj(IdentNum).Number, False)
            End If
        End With

        Exit Sub

PROC_ERR:
        ShowErrorMessage()

    End Sub

    ''' <summary>
    ''' Reloads the full pipe list, which also brings back rows hidden by the Selected filter, and
    ''' checks the rows whose pipe Number appears in the current group. Exits without change while
    ''' LoadFlag is set, when MaxPipeIndex is 0 or when no group is current.
    ''' </summary>
    Private Sub LoadPipesIntoListAndSelect()
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim ActualLoadFlag As Boolean
        Dim PipeTag, GroupPipeNdx, PipeNdx, GroupNumPipes, TempNdx As Integer
        Dim PipeDisplayNum() As Integer

        ActualLoadFlag = LoadFlag
        If (LoadFlag Or MaxPipeIndex = 0 Or mvarCurrentGroup = 0) Then Exit Sub

        Pipe_Mod.LoadPipesIntoList(LST_ShowPipes, False, False, False, Pipe_Mod.pipeListLoadType.All, -1)
        ' PipeDisplayNum is 1-based: slot k holds the Number of the pipe on row k-1 and slot 0 is
        ' not used, so the list may hold at most MaxPipeIndex rows. For example, rows with Values
        ' 4 and 7 whose pipes have Numbers 10 and 12 give slot 1 = 10 and slot 2 = 12.
        ReDim PipeDisplayNum(MaxPipeIndex)
        For TempNdx = 0 To LST_ShowPipes.RENVEVIAList.Count - 1
            PipeDisplayNum(TempNdx + 1) = PipeObj(LST_ShowPipes.RENVEVIAList.Item(TempNdx).Value).Number
        Next

        ' Raised only for the checking pass, so the ItemCheck handler does not add members the
        ' group already has.
        LoadFlag = True

        With WkspGroups(mvarCurrentGroup)
            GroupNumPipes = .NumPipes
            ' For each member tag a linear search finds its slot; continuing the example, tag 12
            ' is found in slot 2 and row 1 is checked. A tag not shown in the list leaves PipeNdx
            ' at 0 and is skipped.
            For GroupPipeNdx = 1 To GroupNumPipes

                PipeTag = .PipeTag(GroupPipeNdx)

                PipeNdx = 0
                For TempNdx = 1 To MaxPipeIndex
                    If PipeDisplayNum(TempNdx) = PipeTag Then
                        PipeNdx = TempNdx
                        Exit For
                    End If
                Next

                If PipeNdx > 0 Then
                    LST_ShowPipes.SetItemChecked(PipeNdx - 1, True)
                End If
            Next GroupPipeNdx
        End With

        ' Clears the highlight; the count label is then rebuilt from the new checks.
        LST_ShowPipes.SelectedIndex = -1 'Clear the selected item in the list
        LoadFlag = ActualLoadFlag
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Junction counterpart of LoadPipesIntoListAndSelect, with the same 1-based slot table, member
    ''' search and guards.
    ''' </summary>
    Private Sub LoadJctsIntoListAndSelect()
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim ActualLoadFlag As Boolean
        Dim JctTag, GroupJctNdx, JctNdx, GroupNumJcts, TempNdx As Integer
        Dim JctDisplayNum() As Integer

        ActualLoadFlag = LoadFlag
        If LoadFlag Or MaxJctIndex = 0 Or mvarCurrentGroup = 0 Then Exit Sub

        Junction_Mod.LoadJctsIntoList(LST_ShowJcts, 0, False, 0, False, False, True, True, -1)
        ReDim JctDisplayNum(MaxJctIndex)
        For TempNdx = 0 To LST_ShowJcts.RENVEVIAList.Count - 1
            JctDisplayNum(TempNdx + 1) = JctObj(LST_ShowJcts.RENVEVIAList.Item(TempNdx).Value).Number
        Next

        LoadFlag = True

        With WkspGroups(mvarCurrentGroup)
            GroupNumJcts = .NumJcts
            For GroupJctNdx = 1 To GroupNumJcts
                JctTag = .JctTag(GroupJctNdx)

                JctNdx = 0
                For TempNdx = 1 To MaxJctIndex
                    If JctDisplayNum(TempNdx) = JctTag Then
                        JctNdx = TempNdx
                        Exit For
                    End If
                Next

                If JctNdx > 0 Then
                    LST_ShowJcts.SetItemChecked(JctNdx - 1, True)
                End If
            Next GroupJctNdx
        End With

        LST_ShowJcts.SelectedIndex = -1 'Clear the selected item in the list
        LoadFlag = ActualLoadFlag
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Refills the subgroup list for the current group, passing mvarCurrentGroup to
    ''' FillGroupNameList where the other fills pass 0. LoadFlag stays raised during the fill so its
    ''' checks are not written back through the ItemCheck handler.
    ''' </summary>
    Private Sub LoadGroupsIntoListAndSelect()
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim ActualLoadFlag As Boolean


        ActualLoadFlag = LoadFlag
        If LoadFlag Or mvarCurrentGroup = 0 Then Exit Sub
        LoadFlag = True

        With WkspGroups
            .FillGroupNameList(LST_ShowGroups, mvarCurrentGroup, CurrentGroupType)
        End With

        LoadFlag = ActualLoadFlag
        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Checks every subgroup row. Only rows whose state differs are set, and each such change
    ''' reaches LST_ShowGroups_ItemCheck, which adds that subgroup to the current group. Each row is
    ''' also selected as it is visited, and the selection is cleared at the end.
    ''' </summary>
    Private Sub BTN_SelectGroups_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGroups_All.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowGroups
            .Visible = False
            NewStatus = True
            For i = 0 To .RENVEVIAList.Count - 1
                .SelectedIndex = i
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .SelectedIndex = -1
            .Visible = True
        End With

        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")
    End Sub

    ''' <summary>
    ''' Every row flips, so every row raises ItemCheck and the current group's subgroup membership
    ''' is inverted with it.
    ''' </summary>
    Private Sub BTN_SelectGroups_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGroups_Invert.Click
        Dim i As Integer

        With LST_ShowGroups
            .Visible = False
            For i = 0 To .RENVEVIAList.Count - 1
                .SelectedIndex = i
                .SetItemChecked(i, Not .GetItemChecked(i))
            Next
            .ClearSelected()
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")
    End Sub

    ''' <summary>
    ''' Unchecks every checked subgroup row; each change goes through the ItemCheck handler and
    ''' removes that subgroup from the current group.
    ''' </summary>
    Private Sub BTN_SelectGroups_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGroups_None.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowGroups
            .Visible = False
            NewStatus = False
            For i = 0 To .RENVEVIAList.Count - 1
                .SelectedIndex = i
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            .ClearSelected()
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")
    End Sub

    ''' <summary>
    ''' Checks all junction rows. Unless LoadFlag is raised, each changed row reaches
    ''' LST_ShowJcts_ItemCheck and the junction joins the current group; the list is hidden during
    ''' the pass and scrolled to the top afterwards when it has rows.
    ''' </summary>
    Private Sub BTN_SelectJcts_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_All.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowJcts
            .Visible = False
            NewStatus = True
            For i = 0 To .RENVEVIAList.Count - 1
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Flips every junction row; with a current group and LoadFlag clear, membership flips with it.
    ''' </summary>
    Private Sub BTN_SelectJcts_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Invert.Click
        Dim i As Integer

        With LST_ShowJcts
            .Visible = False
            For i = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, Not .GetItemChecked(i))
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Unchecks all junction rows. The group selection handler and the delete handler call this
    ''' with LoadFlag raised, so there it only clears the display.
    ''' </summary>
    Private Sub BTN_SelectJcts_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_None.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowJcts
            .Visible = False
            NewStatus = False
            For i = 0 To .RENVEVIAList.Count - 1
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Makes the checks match the workspace selection: a row is checked when its junction object is
    ''' selected, otherwise unchecked, and rows already in the right state are left alone so they
    ''' raise no ItemCheck.
    ''' </summary>
    Private Sub BTN_SelectJcts_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Workspace.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowJcts
            .Visible = False
            For i = 0 To .RENVEVIAList.Count - 1
                If JctObj(LST_ShowJcts.RENVEVIAList.Item(i).Value).Selected Then
                    NewStatus = True
                Else
                    NewStatus = False
                End If
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Pipe counterpart of the junction All button, adding each newly checked pipe to the current
    ''' group through the ItemCheck handler.
    ''' </summary>
    Private Sub BTN_SelectPipes_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_All.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowPipes
            .Visible = False
            NewStatus = True
            For i = 0 To .RENVEVIAList.Count - 1
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Flips every pipe row, and with it the pipes' membership in the current group.
    ''' </summary>
    Private Sub BTN_SelectPipes_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Invert.Click
        Dim i As Integer

        With LST_ShowPipes
            .Visible = False
            For i = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, Not .GetItemChecked(i))
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Unchecks all pipe rows; also called with LoadFlag raised when the list only needs clearing.
    ''' </summary>
    Private Sub BTN_SelectPipes_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_None.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowPipes
            .Visible = False
            NewStatus = False
            For i = 0 To .RENVEVIAList.Count - 1
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Checks exactly the pipes selected in the workspace and unchecks the rest, touching only rows
    ''' whose state changes.
    ''' </summary>
    Private Sub BTN_SelectPipes_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Workspace.Click
        Dim i As Integer
        Dim NewStatus As Boolean

        With LST_ShowPipes
            .Visible = False
            For i = 0 To .RENVEVIAList.Count - 1
                If PipeObj(LST_ShowPipes.RENVEVIAList.Item(i).Value).Selected Then
                    NewStatus = True
                Else
                    NewStatus = False
                End If
                If NewStatus <> .GetItemChecked(i) Then .SetItemChecked(i, NewStatus)
            Next
            If .RENVEVIAList.Count > 0 Then .TopIndex = 0
            .Visible = True
        End With

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Shows every junction again with the group's members checked and enables the bulk-selection
    ''' buttons. With change-together on, the subgroup and pipe All options are set too; their
    ''' handlers set this option again, but an option already checked raises no CheckedChanged, so
    ''' the cascade stops after one round.
    ''' </summary>
    Private Sub OPT_DisplayJcts_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_All.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        ' Runs only for the option being turned on, and only with a group current.
        If Not OPT_DisplayJcts_All.Checked Then Exit Sub
        If mvarCurrentGroup = 0 Then Exit Sub

        LoadJctsIntoListAndSelect()
        Dim EnableButtons As Boolean = True
        LST_ShowJcts.ClearSelected()
        BTN_SelectJcts_All.Enabled = EnableButtons
        BTN_SelectJcts_None.Enabled = EnableButtons
        BTN_SelectJcts_Invert.Enabled = EnableButtons
        BTN_SelectJcts_Workspace.Enabled = EnableButtons
        BTN_SelectSpecialJcts.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplaySubgroups_All.Checked = True
            OPT_DisplayPipes_All.Checked = True
        End If

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Drops unchecked rows so only members are listed, and disables the bulk-selection buttons
    ''' while that filter is on; the All option re-enables them. Change-together moves the other two
    ''' filters to Selected as well.
    ''' </summary>
    Private Sub OPT_DisplayJcts_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_Selected.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Index As Integer
        Dim Ndx As Integer

        If Not OPT_DisplayJcts_Selected.Checked Then Exit Sub
        If mvarCurrentGroup = 0 Then Exit Sub

        RemoveListBoxUnselectedItems(LST_ShowJcts)
        Dim EnableButtons As Boolean = False
        LST_ShowJcts.ClearSelected()
        BTN_SelectJcts_All.Enabled = EnableButtons
        BTN_SelectJcts_None.Enabled = EnableButtons
        BTN_SelectJcts_Invert.Enabled = EnableButtons
        BTN_SelectJcts_Workspace.Enabled = EnableButtons
        BTN_SelectSpecialJcts.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplaySubgroups_Selected.Checked = True
            OPT_DisplayPipes_Selected.Checked = True
        End If

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Pipe All filter: reloads the full pipe list with members checked, enables the pipe buttons
    ''' and, with change-together on, moves the other filters to All.
    ''' </summary>
    Private Sub OPT_DisplayPipes_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayPipes_All.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Index As Integer
        Dim Ndx As Integer

        If mvarCurrentGroup = 0 Then Exit Sub
        If Not OPT_DisplayPipes_All.Checked Then Exit Sub

        LoadPipesIntoListAndSelect()
        Dim EnableButtons As Boolean = True
        BTN_SelectPipes_All.Enabled = EnableButtons
        BTN_SelectPipes_None.Enabled = EnableButtons
        BTN_SelectPipes_Invert.Enabled = EnableButtons
        BTN_SelectPipes_Workspace.Enabled = EnableButtons
        BTN_SelectSpecialPipes.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplaySubgroups_All.Checked = True
            OPT_DisplayJcts_All.Checked = True
        End If

        LST_ShowPipes.ClearSelected()
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Pipe Selected filter: prunes the pipe list to checked rows and disables the pipe buttons,
    ''' with the same change-together cascade.
    ''' </summary>
    Private Sub OPT_DisplayPipes_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayPipes_Selected.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Index As Integer
        Dim Ndx As Integer

        If mvarCurrentGroup = 0 Then Exit Sub
        If Not OPT_DisplayPipes_Selected.Checked Then Exit Sub

        RemoveListBoxUnselectedItems(LST_ShowPipes)
        Dim EnableButtons As Boolean = False
        BTN_SelectPipes_All.Enabled = EnableButtons
        BTN_SelectPipes_None.Enabled = EnableButtons
        BTN_SelectPipes_Invert.Enabled = EnableButtons
        BTN_SelectPipes_Workspace.Enabled = EnableButtons
        BTN_SelectSpecialPipes.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplaySubgroups_Selected.Checked = True
            OPT_DisplayJcts_Selected.Checked = True
        End If

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Subgroup All filter: refills the subgroup list with its checks and enables its buttons.
    ''' </summary>
    Private Sub OPT_DisplaySubgroups_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplaySubgroups_All.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Index As Integer
        Dim Ndx As Integer

        If mvarCurrentGroup = 0 Then Exit Sub
        If Not OPT_DisplaySubgroups_All.Checked Then Exit Sub

        LoadGroupsIntoListAndSelect()
        Dim EnableButtons As Boolean = True
        LST_ShowGroups.ClearSelected()
        BTN_SelectGroups_All.Enabled = EnableButtons
        BTN_SelectGroups_None.Enabled = EnableButtons
        BTN_SelectGroups_Invert.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplayPipes_All.Checked = True
            OPT_DisplayJcts_All.Checked = True
        End If

        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Subgroup Selected filter: prunes the subgroup list to checked rows and disables its buttons.
    ''' </summary>
    Private Sub OPT_DisplaySubgroups_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplaySubgroups_Selected.CheckedChanged
        If EXE_Mode Then On Error GoTo PROC_ERR

        Dim Index As Integer
        Dim Ndx As Integer

        If mvarCurrentGroup = 0 Then Exit Sub
        If Not OPT_DisplaySubgroups_Selected.Checked Then Exit Sub

        RemoveListBoxUnselectedItems(LST_ShowGroups)
        Dim EnableButtons As Boolean = False
        LST_ShowGroups.ClearSelected()
        BTN_SelectGroups_All.Enabled = EnableButtons
        BTN_SelectGroups_None.Enabled = EnableButtons
        BTN_SelectGroups_Invert.Enabled = EnableButtons
        If OPT_Filters_ChangeTogether.Checked = True Then
            OPT_DisplayPipes_Selected.Checked = True
            OPT_DisplayJcts_Selected.Checked = True
        End If

        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")

        Exit Sub

PROC_ERR:
        ShowErrorMessage()
    End Sub

    ''' <summary>
    ''' Count labels are also refreshed whenever the highlighted row changes.
    ''' </summary>
    Private Sub LST_ShowJcts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_ShowJcts.SelectedIndexChanged
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    Private Sub LST_ShowPipes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_ShowPipes.SelectedIndexChanged
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' The subgroup label passes 0 where the pipe and junction labels pass their max index.
    ''' </summary>
    Private Sub LST_ShowGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_ShowGroups.SelectedIndexChanged
        LBL_SubgroupCount.Text = BuildSelectedItemCountDescription(LST_ShowGroups, 0, "Selected:")
    End Sub

End Class
