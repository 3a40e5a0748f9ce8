''' <summary>
''' Provides a dialog for managing the scenario tree held by ScenarioMgr. It shows the scenarios in
''' TVW_Scenarios, edits their notes, and creates, clones, inserts, renames, promotes, reorders,
''' deletes and saves scenarios. Edits that change the tree go through ScenarioMgr and then call
''' LoadScenarioTreeView, which rebuilds the tree from the manager and reselects
''' mvarCurrentScenarioPath; TreeNode_Clicked then records the selection and sets which buttons and
''' menu items are enabled. Three fields carry state between handlers: the selected path, the
''' workspace path, and a flag that tells BTN_Close to load a scenario before refreshing
''' FORMMDI.ScenarioMgrControl1. Most edits also mark the model unsaved through ModelSavedFlag, and
''' changes to the tree's structure require output to be erased.
''' </summary>
Friend Class ScenarioMgr_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Path of the scenario selected in the tree. TreeNode_Clicked overwrites it on every
    ''' selection, and LoadScenarioTreeView falls back to the base scenario's path when no scenario
    ''' matches it.
    ''' </summary>
    Dim mvarCurrentScenarioPath As String
    ''' <summary>
    ''' Path of the scenario loaded in the workspace when the form opened. Delete, promote, insert
    ''' and rename keep it pointing at a scenario that still exists, and switch it to scenario 1 if
    ''' that scenario is deleted.
    ''' </summary>
    Dim mvarWorkspaceScenarioPath As String
    ''' <summary>
    ''' Set after edits that may leave another scenario loaded in memory. When it is True, BTN_Close
    ''' loads mvarCurrentScenarioPath before closing.
    ''' </summary>
    Dim mvarNeedToReloadScenario As Boolean
    Friend FormUsage As Integer 'Integer indicating if form is launched from Workspace (0) or SetInitialModel (1)

#Region "Form Disp Code"
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Exceptions from disposing the controls are swallowed, so they do not stop the form
            ' from closing.
            Call DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Code for Position and Data Command Buttons"


#Region "Annotation and shape Notes setting"
    ''' <summary>
    ''' Notes are written back when the text box loses focus, so typing alone does not change the
    ''' scenario until focus leaves the box.
    ''' </summary>
    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        ApplyNotes()
    End Sub
    Private Sub BTN_ClearNotes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearNotes.Click
        ' Clearing calls ApplyNotes directly, because setting Text does not move focus out of the
        ' box.
        TXT_Notes.Text = vbNullString
        Call ApplyNotes()
    End Sub
    Private Sub ApplyNotes()
        ' When EXE_Mode is set, a failing step is skipped and execution resumes at the next line.
        ' Otherwise the error is raised to the caller.
        If EXE_Mode Then On Error Resume Next

        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        If ScenarioIndex = 0 Then Exit Sub

        With ScenarioMgr.Scenario(ScenarioIndex)
            ' Notes are stored without CR/LF. TreeNode_Clicked restores the line breaks with
            ' AddNotesCRLF when the scenario is shown again.
            .Notes = RemoveNotesCRLF(TXT_Notes.Text)
        End With

        ' Only moves the unsaved state to DoNotEraseOutput. If erasing output is already required,
        ' that stronger state is kept.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
    End Sub
#End Region

#Region "Button click handlers that aren't defined elsewhere in this file"
    Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click
        If EXE_Mode Then On Error Resume Next
        Call ExpandEntireTree(False, TVW_Scenarios)
    End Sub
    Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click
        If EXE_Mode Then On Error Resume Next
        Call ExpandEntireTree(True, TVW_Scenarios)
        ' After expanding, the current node is highlighted again and TreeNode_Clicked refreshes
        ' the enabled state of the buttons and menu items for it.
        Call HighlightCurrentNode(TVW_Scenarios, mvarCurrentScenarioPath)
        If Not (EmptyString(mvarCurrentScenarioPath)) Then
            TreeNode_Clicked(TVW_Scenarios)
        End If
    End Sub
    Private Sub ScenarioMgrForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 reuses the Help button's handler.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub
#End Region

#End Region

#Region "Code for Buttons in Current Scenario Box"

    ''' <summary>
    ''' Clones the selected scenario as a sibling under the same parent, with or without its
    ''' descendants. The name comes from a dialog prefilled with a name that GetNonDupName makes
    ''' unique under that parent. The clone becomes the selection, and the reload flag is set.
    ''' </summary>
    Private Sub CloneScenario(ByRef IncludeChildren As Boolean)
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = Cursors.WaitCursor
        Dim ScenarioIndex As Integer
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        ScenarioIndex = ScenarioMgr.GetScenarioIndex(ScenPath)
        Dim NewParent As String = ScenarioMgr.Scenario(ScenarioIndex).Parent
        Dim NewName As String = ScenarioMgr.Scenario(ScenarioIndex).Name
        NewName = ScenarioMgr.GetNonDupName(NewName, NewParent)

        Dim Form_GeneralText As New General_Textbox_Form
        Dim Result As DialogResult
        With Form_GeneralText
            .Text = "Clone Scenario"
            .LBL_Header.Text = "New Cloned Scenario Name"
            ' The path separator is refused in names, because full paths are built by joining
            ' names with it.
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            With .TXT_Name
                .Text = NewName
                .SelectionStart = 0
                .SelectionLength = NewName.Length
            End With
            Result = .ShowDialog()
            ' Cancelling the dialog leaves the scenarios unchanged.
            If Result <> Windows.Forms.DialogResult.OK Then Exit Sub
            NewName = .TXT_Name.Text.Trim
        End With
        Form_GeneralText.Close()
        Dim i As Integer = ScenarioMgr.CloneScenario(ScenarioIndex, NewParent, IncludeChildren, NewName)

        ' The index returned by CloneScenario is used so that the clone is selected once the tree
        ' is rebuilt.
        mvarCurrentScenarioPath = ScenarioMgr.Scenario(i).FullPath

        LoadScenarioTreeView()
        Cursor.Current = Cursors.Default
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        mvarNeedToReloadScenario = True 'Declare that a new scenario is currently loaded in memory so need to reload the original when the scenario form is closed.
    End Sub

    ''' <summary>
    ''' Loads a scenario only if the reload flag is set. The scenario loaded is the one last
    ''' selected in the tree, held in mvarCurrentScenarioPath.
    ''' </summary>
    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        Cursor.Current = Cursors.WaitCursor
        If mvarNeedToReloadScenario Then
            ScenarioMgr.CurrentPathName = mvarCurrentScenarioPath
            ScenarioMgr.LoadNewScenario(mvarCurrentScenarioPath, False)
        End If
        ' The main window's scenario control is refreshed in both cases, so it shows the edits
        ' made here.
        FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(True)
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the selected scenario and its whole subtree after confirmation, with No as the
    ''' default button. Scenario 1, the base, is refused with a message.
    ''' </summary>
    Private Sub DeleteScenario()
        If EXE_Mode Then On Error Resume Next
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        If ScenarioIndex = 0 Then Exit Sub
        If ScenarioIndex = 1 Then
            Call ShowMessage("Can't delete the Base Scenario.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Dim Message As String = "This will delete the selected scenario and all its children. Do you want to delete " & TVW_Scenarios.SelectedNode.Text & "?"
        Dim Result As DialogResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
        If Result = Windows.Forms.DialogResult.Yes Then

            Call DeleteScenarioRecursive(ScenarioIndex, False)
            ' If the deleted scenario was the selection, the selection falls back to the workspace
            ' scenario.
            If mvarCurrentScenarioPath = ScenPath Then
                mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
            End If
            ' Covers a workspace scenario that was deleted directly or as a descendant, whose path
            ' therefore no longer resolves. In that case scenario 1 is loaded and becomes both the
            ' workspace scenario and the current scenario.
            If mvarWorkspaceScenarioPath = ScenPath Or ScenarioMgr.GetScenarioIndex(mvarWorkspaceScenarioPath) = 0 Then
                ScenarioMgr.LoadNewScenario(ScenarioMgr.Scenario(1).FullPath, False)
                mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(1).FullPath
                mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
                LBL_CurrentScenario.Text = mvarWorkspaceScenarioPath
            End If

            mvarNeedToReloadScenario = True 'Declare that a new scenario is currently loaded in memory so need to reload the original when the scenario form is closed.
            LoadScenarioTreeView()
            ' Deleting a scenario always requires output erasure, whereas deleting only the
            ' children lowers the flag conditionally.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        End If
    End Sub
    ''' <summary>
    ''' Removes every descendant of the selected scenario but keeps the scenario itself. The tree
    ''' node's child count is checked first, so a request with nothing to delete is refused with a
    ''' message.
    ''' </summary>
    Private Sub DeleteAllChildren()
        If EXE_Mode Then On Error Resume Next
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        If ScenarioIndex = 0 Then Exit Sub

        If TVW_Scenarios.SelectedNode.Nodes.Count = 0 Then
            Call ShowMessage("There are no scenarios below the one selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Dim Message As String = "This will delete ALL the CHILDREN of the selected scenario. Do you want to delete all the scenarios below " & TVW_Scenarios.SelectedNode.Text & "?"
        Dim Result As DialogResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
        If Result = Windows.Forms.DialogResult.Yes Then

            Call DeleteScenarioRecursive(ScenarioIndex, True)
            If mvarCurrentScenarioPath = ScenPath Then
                mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
            End If
            ' A lookup is enough here: the selected scenario survives, so the workspace scenario
            ' is lost only if it was one of the descendants.
            If ScenarioMgr.GetScenarioIndex(mvarWorkspaceScenarioPath) = 0 Then
                ScenarioMgr.LoadNewScenario(ScenarioMgr.Scenario(1).FullPath, False)
                mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(1).FullPath
                mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
                LBL_CurrentScenario.Text = mvarWorkspaceScenarioPath
            End If

            mvarNeedToReloadScenario = True 'Declare that a new scenario is currently loaded in memory so need to reload the original when the scenario form is closed.
            LoadScenarioTreeView()
            If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
    End Sub
    Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click
        If EXE_Mode Then On Error Resume Next
        ' Expands only the selected branch, then restores the highlight and button state in the
        ' same way as BTN_ExpandTree_Click.
        Call ExpandTreeView(True, TVW_Scenarios)
        Call HighlightCurrentNode(TVW_Scenarios, mvarCurrentScenarioPath)
        If Not (EmptyString(mvarCurrentScenarioPath)) Then
            TreeNode_Clicked(TVW_Scenarios)
        End If
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call HelpLinks(HelpEnum.Scenario_Manager).OpenHelpFile()
    End Sub

    Private Sub BTN_NewScenario_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewScenario.Click
        ' The toolbar button keeps output, like the create-child item that keeps output in the
        ' action menu.
        Call CreateChild(True)
    End Sub
    ''' <summary>
    ''' Adds a child under the selected scenario and copies the parent's data into it. Archived
    ''' output is copied or cleared according to KeepOutput. A name that is blank after trimming is
    ''' refused before anything is created.
    ''' </summary>
    Private Sub CreateChild(ByRef KeepOutput As Boolean)
        Dim Form_GeneralText As New General_Textbox_Form
        If EXE_Mode Then On Error Resume Next
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)

        Dim ChildName As String, NewPath As String
        Dim Result As DialogResult
        With Form_GeneralText
            .Text = "Create Child Scenario"
            .LBL_Header.Text = "New Child Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            Result = .ShowDialog()
            If Result <> Windows.Forms.DialogResult.OK Then Exit Sub
            ChildName = .TXT_Name.Text.Trim
            If String.IsNullOrEmpty(ChildName) Then
                Call ShowMessage("You must specify a name for the scenario.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        End With
        Form_GeneralText.Close()

        Cursor.Current = Cursors.WaitCursor

        'just go ahead and set it and process any errors as they come up
        If Not (String.IsNullOrEmpty(ScenPath)) Then
            ' A child path is the parent path, then the separator, then the name; for example,
            ' parent path Base and name Run2 give Base, the separator, Run2. With no parent path,
            ' the name alone is the path.
            NewPath = ScenPath & ScenarioMgr.ScenarioPathSeparator & ChildName
        Else
            NewPath = ChildName
        End If
        Dim ErrNum As Integer = ScenarioMgr.AddScenario(ChildName, NewPath, ScenPath)

        'copy displayeddata data from the parent to the new child scenario not just saving time but making sure that we have the same units and same variables as the parent
        Dim NewScenNum As Integer = ScenarioMgr.GetScenarioIndex(NewPath)
        ' Creation counts as failed if AddScenario returns a nonzero error or the new path cannot
        ' be found by GetScenarioIndex.
        If ErrNum <> 0 Or NewScenNum = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        'clear the rawdata that may be the last extracted data stored in the scenarios
        Call ClearVR()
        With ScenarioMgr.Scenario(NewScenNum)
            .CopyMeFrom(ScenarioMgr.Scenario(ScenarioIndex))
        End With
        Call ScenarioMgr.SetRawDataRefForScenarios(NewScenNum)
        'Keep output if requested on dialog
        If KeepOutput Then
            ScenarioMgr.Scenario(NewScenNum).CopyArchiveDataFrom(ScenarioIndex)
        Else
            ScenarioMgr.Scenario(NewScenNum).ClearAllArchives()
        End If
        ' The new child shows the same annotations as its parent.
        AnnotationMgr.SetShownAnnotSameAsScenario(ScenPath, NewPath)

        ' If the parent has a KBase output file on disk, it is copied to the new file name set by
        ' GetNextKBaseFileName for the child. If the file named by the parent is missing, the
        ' child's name is set to None instead.
        If Not (EmptyString(ScenarioMgr.Scenario(ScenarioIndex).KBaseOutputFileName)) Then
            If FileExists(ScenarioMgr.Scenario(ScenarioIndex).KBaseOutputFileNameFullPath) Then
                Call ScenarioMgr.GetNextKBaseFileName(NewScenNum)
                FileCopy(ScenarioMgr.Scenario(ScenarioIndex).KBaseOutputFileNameFullPath, ScenarioMgr.Scenario(NewScenNum).KBaseOutputFileNameFullPath)
            Else
                ScenarioMgr.Scenario(NewScenNum).KBaseOutputFileName = "None"
            End If
        End If

        mvarCurrentScenarioPath = NewPath
        Call LoadScenarioTreeView()
        ' Adding a scenario always requires output erasure.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BTN_Other_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Other.Click
        ' The toolbar menu hides the create-child item. The right-click menu in
        ' TVW_Scenarios_MouseClick shows it.
        mCreateChild.Visible = False
        cmOtherActions.Visible = True
        cmOtherActions.BringToFront()
        cmOtherActions.Show(BTN_Other, 0, BTN_Other.Height)
    End Sub

    ''' <summary>
    ''' Moves the selected scenario up one level after confirmation. Errors are shown in a message
    ''' box through the Try block rather than skipped.
    ''' </summary>
    Private Sub PromoteScenario()
        Try
            Dim ScenPath As String
            ScenPath = TVW_Scenarios.SelectedNode.FullPath
            Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
            Dim Message As String = "This will move the selected child scenario up one level (i.e. to be a sibling of its current parent scenario). Do you want to move the child up?"
            Dim Result As DialogResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
            If Result = Windows.Forms.DialogResult.Yes Then
                ScenarioMgr.PromoteChild(ScenarioIndex)
                ' Parent data is rebuilt for the scenario the manager has as current, which can
                ' differ from the promoted one.
                Dim NewScenIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
                If NewScenIndex > 0 Then ScenarioMgr.BuildParentData(NewScenIndex)
                ' The scenario is read again by the same index to get the path it has after
                ' promotion.
                mvarCurrentScenarioPath = ScenarioMgr.Scenario(ScenarioIndex).FullPath
                If mvarWorkspaceScenarioPath = ScenPath Then mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
                LoadScenarioTreeView()
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                mvarNeedToReloadScenario = True
            End If
        Catch ex As Exception
            Call ShowMessage(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the selected scenario, and optionally its descendants, to a chosen .aro file through
    ''' SaveBuildFile. Before writing, the Update calls push the current settings into the scenario
    ''' and its group data lines are cleared. Afterwards, parent data and the group manager state
    ''' are rebuilt for the manager's current scenario.
    ''' </summary>
    Private Sub SaveScenarioToFile(ByRef IncludeChildren As Boolean)
        If EXE_Mode Then On Error Resume Next
        Dim ErrNum As Integer
        Dim Extension As String = ".aro"

        Dim WinTitle As String = "Save Scenarios As"
        Dim WinFilter As String = "Arrow (*.aro)|*.aro"
        'Newly added code for getting the saved file name
        Dim Result As DialogResult = DisplaySaveFileDialog(WinTitle, WinFilter, Extension, "*" & Extension, Me)
        If Result = DialogResult.Cancel Then
            Exit Sub
        ElseIf Err().Number <> 0 Then
            Dim Msg As New System.Text.StringBuilder
            Msg.AppendLine("The following error occurred while saving to file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If
        Dim Filename As String
        ' The chosen name is read from the save dialog on the main window, not from a return
        ' value.
        Filename = FORMMDI.CMDialogSave.FileName
        'Newly added code for getting the file name
        If EXE_Mode Then On Error Resume Next

        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)

        Dim NumValue As Double
        ' A name that parses as a Double, such as 2 or 3.5, is refused. The saved scenario becomes
        ' the base scenario in the other file, and the message states that such a name may not be
        ' only numeric.
        If Double.TryParse(ScenarioMgr.Scenario(ScenarioIndex).Name.Trim, NumValue) Then
            ShowMessage("The name of the new base scenario cannot be only numeric. Please rename the scenario first and then save it to a file. You can change its name back in THIS model once the scneario has been saved to the other file.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        Else
            With ScenarioMgr.Scenario(ScenarioIndex)
                .UpdateCurrentScenarioSysProps()
                .UpdateCurrentScenarioSettings()
                .UpdateCurrentScenarioOutputData()
                .UpdateCurrentScenarioTransientControl()
                .UpdateCurrentScenarioVRControl()
                .UpdateCurrentScenarioOptCtrl()
                .UpdateCurrentScenarioCostSettings()
                .UpdateCurrentScenarioDBConnections()
                .UpdateCurrentScenarioGSCCtrl()
                .UpdateCurrentScenarioExcelExportApplyInfo()
                .ClearScenarioGroupDataLines() 'clearing incrases the likelyhood that they are properly filled in during Validate_GroupMgr_Data procedure. False may still occur because not all scenarios have groups constraints and/or line, but cleared respectively are filled with default values
            End With

            Cursor.Current = Cursors.WaitCursor
            Call SaveBuildFile(ErrNum, ScenarioIndex, IncludeChildren, True, True, Filename)
            Dim NewScenIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
            If NewScenIndex > 0 Then
                Call ScenarioMgr.BuildParentData(NewScenIndex)
                ScenarioMgr.Scenario(NewScenIndex).ResetGroupManagerToScenario(WkspGroups, True)
            End If
            mvarNeedToReloadScenario = True 'Declare that a new scenario is currently loaded in memory so need to reload the original when the scenario form is closed.
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Inserts a new scenario above the selected one through InsertScenaroAbove. When that call
    ''' returns a positive index, the new scenario becomes the selection. The workspace path follows
    ''' the selection if the selected scenario was the workspace scenario.
    ''' </summary>
    Private Sub InsertScenario()
        If EXE_Mode Then On Error Resume Next
        Dim oldtext As String = TVW_Scenarios.SelectedNode.Text
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        Dim NewName As String, NewIndex As Integer

        Dim Form_GeneralText As New General_Textbox_Form
        Dim Result As DialogResult
        With Form_GeneralText
            .Text = "New Inserted Scenario"
            .LBL_Header.Text = "New Inserted Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            ' Numeric-only names are refused only when the selected scenario is scenario 1, which
            ' matches the rule for base scenario names checked in SaveScenarioToFile.
            If ScenarioIndex = 1 Then .DontAllowOnlyNumericNames = True
            Result = .ShowDialog()
            If Result <> Windows.Forms.DialogResult.OK Then Exit Sub
            NewName = .TXT_Name.Text.Trim
        End With

        'just go ahead and set it and process any errors as they come up
        NewIndex = ScenarioMgr.InsertScenaroAbove(ScenarioIndex, NewName)
        If NewIndex > 0 Then mvarCurrentScenarioPath = ScenarioMgr.Scenario(NewIndex).FullPath
        If mvarWorkspaceScenarioPath = ScenPath Then mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
        LoadScenarioTreeView()
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        mvarNeedToReloadScenario = True 'Declare that a new scenario is currently loaded in memory so need to reload the original when the scenario form is closed.
    End Sub

    ''' <summary>
    ''' Renames through ScenarioMgr.RenameScenario, which returns 0 on success. After a successful
    ''' rename the scenario keeps its index, so its new FullPath is read back, and the workspace
    ''' path follows if the workspace scenario was renamed.
    ''' </summary>
    Private Sub RenameScenario()
        If EXE_Mode Then On Error Resume Next
        Dim oldtext As String = TVW_Scenarios.SelectedNode.Text
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        Dim NewName As String, NewIndex As Integer

        Dim Form_GeneralText As New General_Textbox_Form
        Dim Result As DialogResult
        With Form_GeneralText
            .Text = "Rename Scenario"
            .LBL_Header.Text = "New Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            If ScenarioIndex = 1 Then .DontAllowOnlyNumericNames = True
            With .TXT_Name
                .Text = oldtext
                .SelectionStart = 0
                .SelectionLength = oldtext.Length
            End With
            Result = .ShowDialog()
            If Result <> Windows.Forms.DialogResult.OK Then Exit Sub

            NewName = .TXT_Name.Text.Trim
        End With
        Form_GeneralText.Close()

        'just go ahead and set it and process any errors as they come up
        NewIndex = ScenarioMgr.RenameScenario(ScenarioIndex, NewName, True)
        ' A refused rename (nonzero result) changes nothing.
        If NewIndex <> 0 Then Exit Sub
        mvarCurrentScenarioPath = ScenarioMgr.Scenario(ScenarioIndex).FullPath
        If mvarWorkspaceScenarioPath = ScenPath Then mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
        LoadScenarioTreeView()
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
    End Sub

    ''' <summary>
    ''' Makes the selected scenario the workspace scenario. The last view is cleared, the manager's
    ''' current path is set and the scenario is loaded, then the main window's tree is refreshed.
    ''' Unlike BTN_Close, this handler loads the scenario whether or not the reload flag is set.
    ''' </summary>
    Private Sub BTN_SwitchToScenario_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SwitchToScenario.Click
        If EXE_Mode Then On Error Resume Next

        Me.Close()

        mvarCurrentScenarioPath = TVW_Scenarios.SelectedNode.FullPath

        FORMWorkspace.ClearLastView()

        ScenarioMgr.CurrentPathName = mvarCurrentScenarioPath

        ScenarioMgr.LoadNewScenario(mvarCurrentScenarioPath, False)

        FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(True)

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Code for Scenario Treeview functions"

    ''' <summary>
    ''' Seeds the workspace and current paths according to FormUsage. With 0,
    ''' ScenarioMgr.UpdateCurrentScenario(True) runs first and the manager's current path is used.
    ''' Otherwise the path of scenario InitialScenarioNum is used and Close is disabled.
    ''' </summary>
    Private Sub ScenarioMgrForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If GeneralPref.EnterToCloseForm Then Me.AcceptButton = BTN_Close Else Me.AcceptButton = Nothing
        Call SetFonts(Me)
        ' Owner drawing is turned on so that TVW_Scenarios_DrawNode runs and can set each node's
        ' colour before it is painted.
        TVW_Scenarios.DrawMode = Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        TVW_Scenarios.ShowNodeToolTips = True
        Cursor.Current = Cursors.WaitCursor

        If ViewerVersion Then
            ' The viewer version disables the buttons that edit scenarios. The right-click menu is
            ' blocked separately in TVW_Scenarios_MouseClick.
            BTN_NewScenario.Enabled = False
            BTN_Other.Enabled = False
            BTN_MoveScenario_Up.Enabled = False
            BTN_MoveScenario_Down.Enabled = False
        End If

        If FormUsage = 0 Then Call ScenarioMgr.UpdateCurrentScenario(True)
        If FormUsage = 0 Then
            mvarWorkspaceScenarioPath = ScenarioMgr.CurrentPathName

            LBL_CurrentScenario.Text = mvarWorkspaceScenarioPath
            mvarCurrentScenarioPath = mvarWorkspaceScenarioPath

        Else
            With ScenarioMgr
                mvarWorkspaceScenarioPath = .Scenario(.InitialScenarioNum).FullPath
                LBL_CurrentScenario.Text = mvarWorkspaceScenarioPath
                mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
            End With
            BTN_Close.Enabled = False
        End If

        LoadScenarioTreeView()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds TVW_Scenarios from ScenarioMgr, using each scenario's full path as its node key so
    ''' that Nodes.Find can locate a parent. Scenario 1 is the root. Repeated passes then add every
    ''' scenario whose parent is already placed, and TreeNodeIndex records the order of placement
    ''' (-1 if a scenario is never placed). For example, if 2 is a child of 3 and 3 is a child of 1,
    ''' the first pass skips 2 and adds 3, and the second pass adds 2. Passes stop when all
    ''' scenarios are placed or a pass adds nothing, so a scenario whose parent never resolves is
    ''' left out.
    ''' </summary>
    Private Sub LoadScenarioTreeView()
        If EXE_Mode Then On Error Resume Next
        Dim ScenarioCount As Integer = 0
        Dim ScenarioIndex As Integer
        Dim AddedOne As Boolean

        TVW_Scenarios.Nodes.Clear()
        ' Set the dones marker on all (so Child/Parent pass works)
        With ScenarioMgr
            For ScenarioIndex = 1 To .NumScenarios
                .Scenario(ScenarioIndex).DoneFlag = False
                .Scenario(ScenarioIndex).TreeNodeIndex = -1
            Next
            ' Add the first item (should be the base scenario)
            TVW_Scenarios.Nodes.Add(ScenarioMgr.Scenario(1).FullPath, ScenarioMgr.Scenario(1).Name)
            ScenarioCount = ScenarioCount + 1
            .Scenario(1).TreeNodeIndex = ScenarioCount
            .Scenario(1).DoneFlag = True
            Do
                AddedOne = False
                For ScenarioIndex = 2 To .NumScenarios
                    If Not .Scenario(ScenarioIndex).DoneFlag Then
                        Dim RetVal As Integer = .GetScenarioIndex(ScenarioMgr.Scenario(ScenarioIndex).Parent)
                        If RetVal > 0 Then
                            If .Scenario(RetVal).DoneFlag Then
                                With .Scenario(ScenarioIndex)
                                    Dim treeNodes As TreeNode() = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(RetVal).FullPath, True)
                                    treeNodes(0).Nodes.Add(ScenarioMgr.Scenario(ScenarioIndex).FullPath, ScenarioMgr.Scenario(ScenarioIndex).Name)
                                    ScenarioCount = ScenarioCount + 1
                                    .TreeNodeIndex = ScenarioCount
                                    .DoneFlag = True
                                End With
                                AddedOne = True
                            End If
                        End If
                    End If
                Next
            Loop Until ScenarioCount = .NumScenarios Or AddedOne = False
        End With

        TVW_Scenarios.Nodes.Item(0).Expand()

        ' If the selected path no longer exists, for example after a delete, the selection falls
        ' back to the base scenario. Reselecting also refreshes the button state.
        If ScenarioMgr.GetScenarioIndex(mvarCurrentScenarioPath) = 0 Then mvarCurrentScenarioPath = ScenarioMgr.Scenario(1).FullPath
        If Not EmptyString(mvarCurrentScenarioPath) Then
            Call HighlightCurrentNode(TVW_Scenarios, mvarCurrentScenarioPath)
            TreeNode_Clicked(TVW_Scenarios)
        End If
    End Sub

    ''' <summary>
    ''' Walks the TreeView, not the manager. Each child of the scenario's node has its transient
    ''' output file deleted and is recursed into; the node itself is then removed from ScenarioMgr
    ''' by path unless DeleteChildrenOnly is set. The TreeView is only read, so its nodes stay in
    ''' place during the walk, and callers rebuild it afterwards. Example: with children at indexes
    ''' 0, 1 and 2, child 0 is handled before the loop, NextNode then steps to 1 and 2, and the loop
    ''' ends when NewIndex reaches LastNode.Index.
    ''' </summary>
    Private Sub DeleteScenarioRecursive(ByRef ScenarioIndex As Integer, ByRef DeleteChildrenOnly As Boolean)
        If EXE_Mode Then On Error Resume Next
        Dim DelScenIndex As Integer, NewIndex As Integer
        Dim DelScenNode As TreeNode = New TreeNode
        Dim ChildrenNode As TreeNode = New TreeNode
        'This deletes children in a depth-first manner, deleting all the scenarios below a parent by first getting all the children, then the children of the children, etc. 
        '  eventually reaching the bottom branches
        With TVW_Scenarios
            Dim NodePath As TreeNode() = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(ScenarioIndex).FullPath, True)
            DelScenNode = NodePath(0)
            If DelScenNode.Nodes.Count > 0 Then
                ' Delete those nodes
                DelScenIndex = ScenarioMgr.GetScenarioIndex(DelScenNode.FirstNode.FullPath)
                ChildrenNode = DelScenNode.FirstNode
                CommonFiles.DeleteFile(ScenarioMgr.Scenario(DelScenIndex).TransientOutputFileNameFullPath)
                DeleteScenarioRecursive(DelScenIndex, False)
                While Not NewIndex = DelScenNode.LastNode.Index
                    ChildrenNode = ChildrenNode.NextNode
                    NewIndex = ChildrenNode.Index
                    DelScenIndex = ScenarioMgr.GetScenarioIndex(ChildrenNode.FullPath)
                    CommonFiles.DeleteFile(ScenarioMgr.Scenario(DelScenIndex).TransientOutputFileNameFullPath)
                    DeleteScenarioRecursive(DelScenIndex, False)
                End While
            End If
        End With
        ' Finally delete THIS node unless only the children are to be deleted
        If Not DeleteChildrenOnly Then
            CommonFiles.DeleteFile(ScenarioMgr.Scenario(ScenarioMgr.GetScenarioIndex(DelScenNode.FullPath)).TransientOutputFileNameFullPath)
            ScenarioMgr.DeleteScenario(DelScenNode.FullPath)
        End If
    End Sub

    Private Sub ScenarioMgrForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    ''' <summary>
    ''' Swaps the selected scenario with its next sibling in ScenarioMgr, then rebuilds the tree
    ''' with the path now stored at NextScenIndex selected. The last child has no next sibling, so
    ''' NextScenIndex stays 0 and no swap happens.
    ''' </summary>
    Private Sub BTN_MoveScenario_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveScenario_Down.Click
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        If ScenarioIndex <= 1 Then Exit Sub 'Exit if no scenario selected, or if the base scenario was selected
        Dim ScenNum As Integer = ScenarioMgr.Scenario(ScenarioIndex).TreeNodeIndex
        Dim ScenName As String = ScenarioMgr.Scenario(ScenarioIndex).FullPath
        Dim NextScenIndex As Integer
        If ScenNum <= 0 Then Exit Sub 'Exit if no selected node

        Dim SelNode As TreeNode = New TreeNode
        NextScenIndex = 0
        Dim SelectedNode As TreeNode() = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(ScenarioIndex).FullPath, True)
        SelNode = SelectedNode(0)

        If SelNode.Index = SelNode.Parent.LastNode.Index Then
            'No next node, so don't do anything
        Else
            NextScenIndex = ScenarioMgr.GetScenarioIndex(SelNode.NextNode.FullPath)
        End If

        If NextScenIndex > 0 Then 'if is more than 0, move the scenarios
            Call ScenarioMgr.SwitchScenarioOrder(ScenarioIndex, NextScenIndex)
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(NextScenIndex).FullPath
            Call Me.LoadScenarioTreeView()
        End If
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
    End Sub

    ''' <summary>
    ''' Mirrors the move-down handler using the previous sibling. The first child has no previous
    ''' sibling, so PrevScenIndex stays 0 and no swap happens.
    ''' </summary>
    Private Sub BTN_MoveScenario_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveScenario_Up.Click
        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim ScenarioIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)
        If ScenarioIndex <= 1 Then Exit Sub 'Exit if no scenario selected, or if the base scenario was selected
        Dim ScenNum As Integer = ScenarioMgr.Scenario(ScenarioIndex).TreeNodeIndex
        Dim ScenName As String = ScenarioMgr.Scenario(ScenarioIndex).FullPath
        Dim PrevScenIndex As Integer
        If ScenNum <= 0 Then Exit Sub 'Exit if no selected node

        Dim SelNode As TreeNode = New TreeNode
        PrevScenIndex = 0
        Dim SelectedNode As TreeNode() = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(ScenarioIndex).FullPath, True)
        SelNode = SelectedNode(0)

        If SelNode.Index = SelNode.Parent.FirstNode.Index Then
            'No previous node, so don't do anything
        Else
            PrevScenIndex = ScenarioMgr.GetScenarioIndex(SelNode.PrevNode.FullPath)
        End If

        If PrevScenIndex > 0 Then 'if is more than 0, move the scenarios
            Call ScenarioMgr.SwitchScenarioOrder(ScenarioIndex, PrevScenIndex)
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(PrevScenIndex).FullPath
            Call Me.LoadScenarioTreeView()
        End If
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
    End Sub

    ''' <summary>
    ''' Closes the menu and dispatches on the clicked item's Name. Items not listed here, such as
    ''' the copy-path and save-tree items, are handled by their own Click handlers.
    ''' </summary>
    Private Sub cmOtherActions_ItemClicked(sender As Object, e As Windows.Forms.ToolStripItemClickedEventArgs) Handles cmOtherActions.ItemClicked
        cmOtherActions.Close()
        Select Case e.ClickedItem.Name
            Case mCreateChild.Name
                Call CreateChild(True)
            Case mCreateChildNoOutput.Name
                Call CreateChild(False)
            Case mRename.Name
                Call RenameScenario()
            Case mDelete.Name
                Call DeleteScenario()
            Case mDeleteAllChildren.Name
                Call DeleteAllChildren()
            Case mCloneWithoutChildren.Name
                Call CloneScenario(False)
            Case mCloneWithChildren.Name
                Call CloneScenario(True)
            Case mPromote.Name
                Call PromoteScenario()
            Case mSaveScenarioToFileWithoutChildren.Name
                Call SaveScenarioToFile(False)
            Case mSaveScenarioToFileWithChildren.Name
                Call SaveScenarioToFile(True)
            Case mInsertScenarioAboveSelected.Name
                Call InsertScenario()
        End Select

    End Sub

    ''' <summary>
    ''' Applies an in-place label edit through the same RenameScenario call that the dialog uses. On
    ''' success, the tree is rebuilt with the manager's current path selected. Otherwise CancelEdit
    ''' puts the old label back.
    ''' </summary>
    Private Sub TVW_Scenarios_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles TVW_Scenarios.AfterLabelEdit
        If EXE_Mode Then On Error Resume Next

        Dim ScenPath As String
        ScenPath = TVW_Scenarios.SelectedNode.FullPath
        Dim scenarioindex As Integer = ScenarioMgr.GetScenarioIndex(ScenPath)

        'just go ahead and set it and process any errors as they come up
        Dim Result As Integer = ScenarioMgr.RenameScenario(scenarioindex, e.Label, True)

        If Result = 0 Then
            mvarCurrentScenarioPath = ScenarioMgr.CurrentPathName
            Call LoadScenarioTreeView()
        Else
            e.CancelEdit = True
        End If
    End Sub

    Private Sub TVW_Scenarios_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TVW_Scenarios.AfterSelect
        TreeNode_Clicked(sender)
    End Sub

    Private Sub TVW_Scenarios_DrawNode(sender As Object, e As Windows.Forms.DrawTreeNodeEventArgs) Handles TVW_Scenarios.DrawNode
        Try
            Dim ScenPath As String
            ScenPath = e.Node.FullPath
            Dim ScenarioIndex = ScenarioMgr.GetScenarioIndex(ScenPath)

            Dim nodeColor As Color = Color.Blue
            If (e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected Then nodeColor = SystemColors.ControlText

            ' Nodes whose scenario has an output file are drawn blue, or in ControlText when
            ' selected. Nodes without an output file are always drawn in ControlText. A colour is
            ' set only when it changes: setting it draws the tree again.
            If ScenarioIndex > 0 Then
                If ScenarioMgr.Scenario(ScenarioIndex).DoesOutFileExist() Then
                    If e.Node.ForeColor <> nodeColor Then e.Node.ForeColor = nodeColor
                Else
                    If e.Node.ForeColor <> SystemColors.ControlText Then e.Node.ForeColor = SystemColors.ControlText
                End If
            End If
        Catch ex As Exception
        End Try
        ' DrawDefault hands painting back to the control, so the owner-draw event here only
        ' adjusts ForeColor. Exceptions are swallowed, so a failed lookup still lets the node be
        ' drawn.
        e.DrawDefault = True
    End Sub

    Private Sub TVW_Scenarios_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles TVW_Scenarios.KeyDown
        ' Ctrl+Shift+C is tested first because the Ctrl+C test would also match it. It copies the
        ' project name, " :: " and the node path, while plain Ctrl+C copies only the path.
        If e.Control And e.Shift And (e.KeyCode = AFTtoAsc("C") Or e.KeyCode = AFTtoAsc("c")) Then
            With My.Computer.Clipboard
                .Clear()
                .SetText(ProjectName & " :: " & TVW_Scenarios.SelectedNode.FullPath)
            End With
        ElseIf e.Control And (e.KeyCode = AFTtoAsc("C") Or e.KeyCode = AFTtoAsc("c")) Then
            With My.Computer.Clipboard
                .Clear()
                .SetText(TVW_Scenarios.SelectedNode.FullPath)
            End With
        End If
    End Sub

    Private Sub TVW_Scenarios_MouseClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles TVW_Scenarios.MouseClick
        ' A click with any mouse button first selects the node under the pointer, so menu actions
        ' act on that node. A click on empty space does nothing.
        Dim nodeAtLocation As TreeNode = TVW_Scenarios.GetNodeAt(e.Location)
        If nodeAtLocation Is Nothing Then Exit Sub
        TVW_Scenarios.SelectedNode = nodeAtLocation

        ' A right-click opens the action menu with create-child shown, except in the viewer
        ' version.
        If e.Button = MouseButtons.Right And Not ViewerVersion Then
            mCreateChild.Visible = True
            cmOtherActions.Visible = True
            cmOtherActions.BringToFront()
            cmOtherActions.Show(TVW_Scenarios, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Records the selection as mvarCurrentScenarioPath, shows the scenario's notes, and sets which
    ''' actions are enabled for it. A path that matches no scenario leaves the notes and the enabled
    ''' states unchanged.
    ''' </summary>
    Private Sub TreeNode_Clicked(LocalTree As Windows.Forms.TreeView)
        If EXE_Mode Then On Error Resume Next
        Dim ParentInfoStr As String, NumOutputs As Integer
        Dim ScenIndex As Integer
        mvarCurrentScenarioPath = LocalTree.SelectedNode.FullPath
        ScenIndex = ScenarioMgr.GetScenarioIndex(mvarCurrentScenarioPath)
        If ScenIndex = 0 Then Exit Sub

        With ScenarioMgr.Scenario(ScenIndex)
            'Display notes (and handles CR/LF)
            Me.TXT_Notes.Text = AddNotesCRLF(.Notes)
        End With

        With LocalTree.SelectedNode
            If Not .Parent Is Nothing Then
                ' Move Up is disabled for a first child and Move Down for a last child. The root
                ' has no parent and can move in neither direction, and the viewer version keeps
                ' both disabled.
                If .FullPath = .Parent.FirstNode.FullPath Then
                    BTN_MoveScenario_Up.Enabled = False
                Else
                    BTN_MoveScenario_Up.Enabled = Not ViewerVersion
                End If
                If .FullPath = .Parent.LastNode.FullPath Then
                    BTN_MoveScenario_Down.Enabled = False
                Else
                    BTN_MoveScenario_Down.Enabled = Not ViewerVersion
                End If
            Else
                BTN_MoveScenario_Up.Enabled = False
                BTN_MoveScenario_Down.Enabled = False
            End If

            ' Set Enables for buttons
            If TVW_Scenarios.Nodes(0).Nodes.Count = 0 Then
                ' If there are no children nobody gets expanded
                BTN_ExpandTree.Enabled = False
                BTN_ExpandNode.Enabled = False
                'If there are no children then all scenarios have been expanded
                BTN_CollapseTree.Enabled = False
                mDeleteAllChildren.Enabled = False
            Else
                ' This node could be a node without children (and no ability to 
                ' therfore be expanded
                If .Nodes.Count = 0 Then
                    BTN_ExpandTree.Enabled = True
                    BTN_ExpandNode.Enabled = False
                    BTN_CollapseTree.Enabled = True
                    mDeleteAllChildren.Enabled = False
                Else
                    BTN_ExpandTree.Enabled = True
                    BTN_ExpandNode.Enabled = True
                    BTN_CollapseTree.Enabled = True
                    mDeleteAllChildren.Enabled = True
                End If
            End If
        End With
        ' Scenario 1 cannot be deleted, which matches the check in DeleteScenario.
        If ScenIndex = 1 Then
            mDelete.Enabled = False
        Else
            mDelete.Enabled = True
        End If
        ' GetScenarioAncestor is called with 2 for Promote and with 1 for the clone and save
        ' items. A zero NumOutputs from either call disables the matching items.
        ScenarioMgr.GetScenarioAncestor(ScenIndex, 2, ParentInfoStr, NumOutputs)
        If NumOutputs = 0 Then
            mPromote.Enabled = False
        Else
            mPromote.Enabled = True
        End If

        ScenarioMgr.GetScenarioAncestor(ScenIndex, 1, ParentInfoStr, NumOutputs)
        If NumOutputs = 0 Then
            mCloneWithoutChildren.Enabled = False
            mCloneWithChildren.Enabled = False
            mSaveScenarioToFileWithoutChildren.Enabled = False
            mSaveScenarioToFileWithChildren.Enabled = False
        Else
            mCloneWithoutChildren.Enabled = True
            mCloneWithChildren.Enabled = True
            mSaveScenarioToFileWithoutChildren.Enabled = True
            mSaveScenarioToFileWithChildren.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the same text as Ctrl+C in TVW_Scenarios_KeyDown.
    ''' </summary>
    Private Sub mCopyPath_Click(sender As Object, e As EventArgs) Handles mCopyPath.Click
        With My.Computer.Clipboard
            .Clear()
            .SetText(TVW_Scenarios.SelectedNode.FullPath)
        End With
    End Sub

    ''' <summary>
    ''' Copies the same text as Ctrl+Shift+C in TVW_Scenarios_KeyDown.
    ''' </summary>
    Private Sub mCopyPathFile_Click(sender As Object, e As EventArgs) Handles mCopyPathFile.Click
        With My.Computer.Clipboard
            .Clear()
            .SetText(ProjectName & " :: " & TVW_Scenarios.SelectedNode.FullPath)
        End With
    End Sub

    ''' <summary>
    ''' Saves the tree of FORMMDI.ScenarioMgrControl1, not this form's TVW_Scenarios. The two
    ''' save-tree items differ only in the arguments they pass to SaveTreeToFile.
    ''' </summary>
    Private Sub mSaveTreeFullPathToFile_Click(sender As Object, e As EventArgs) Handles mSaveTreeFullPathToFile.Click
        With FORMMDI.ScenarioMgrControl1
            Call SaveTreeToFile(.TVW_Scenarios, 0, True, "Save Scenario Tree As")
        End With
    End Sub

    Private Sub mSaveTreeNameToFile_Click(sender As Object, e As EventArgs) Handles mSaveTreeNameToFile.Click
        With FORMMDI.ScenarioMgrControl1
            Call SaveTreeToFile(.TVW_Scenarios, 3, False, "Save Scenario Tree As")
        End With
    End Sub

#End Region

End Class
