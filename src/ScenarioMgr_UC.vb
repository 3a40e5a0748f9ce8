' Scenario manager window that shows the ScenarioMgr scenarios as a tree in TVW_Scenarios. Each
' node is keyed by the scenario's full path and labelled with its name. DevExpress bar items send
' every command through Command_ItemClicked: create, clone, rename, insert, promote, move, delete,
' save and compare. Two paths are tracked: mvarCurrentScenarioPath follows the clicked node, and
' mvarWorkspaceScenarioPath names the scenario loaded into the model. A command that changes the
' tree edits the scenario list, fixes both paths, then calls LoadScenarioTreeView, which rebuilds
' every node and restores each node's expansion from a saved copy.
Imports System.Text
Imports DevExpress.XtraBars

Friend Class ScenarioMgr_UC
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Hidden tree that holds the old root node and its subtree between TreeExpandedStateSave and
    ''' TreeExpandedStateApply. After a rebuild, each old node's expansion state can be looked up
    ''' here by its Name, which is the scenario full path.
    ''' </summary>
    Private Savedtree As New TreeView
    Friend TempScenarioMGR As New ScenarioManager
    ''' <summary>
    ''' TreeNode_Clicked sets this on every selection, so it can differ from
    ''' mvarWorkspaceScenarioPath until LoadSelectedScenario makes the two equal again.
    ''' </summary>
    Private mvarCurrentScenarioPath As String 'SCENARIO PATH NAME OF MOUSE DOUBLE CLICK SCENARIO
    ''' <summary>
    ''' DeleteScenario and DeleteAllChildren set this to True after they change the scenario list;
    ''' this form never sets it back to False.
    ''' </summary>
    Friend Property NeedToReloadScenario() As Boolean
        Get
            NeedToReloadScenario = mvarNeedToReloadScenario
        End Get
        Set
            mvarNeedToReloadScenario = Value
        End Set
    End Property
    Friend Property CurrentScenarioPath() As String
        Get
            CurrentScenarioPath = mvarCurrentScenarioPath
        End Get
        Set
            mvarCurrentScenarioPath = Value
        End Set
    End Property

    ''' <summary>
    ''' The tree marks this scenario's node with image 2. SetTreeViewSelectImages overwrites this
    ''' field with whatever path it marks.
    ''' </summary>
    Private mvarWorkspaceScenarioPath As String 'WORKSPACE SCENARIO PATH NAME
    ''' <summary>
    ''' While True, LoadSelectedScenario skips the step that swaps the loaded scenario; initialize
    ''' and LoadScenarioTreeView(True) hold it True around their rebuilds.
    ''' </summary>
    Private LoadFlag As Boolean
    Private mvarNeedToReloadScenario As Boolean
    Friend Property WorkspaceScenarioPath() As String
        Get
            WorkspaceScenarioPath = mvarWorkspaceScenarioPath
        End Get
        Set
            mvarWorkspaceScenarioPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Nodes.Find returns an empty array when no node has the key, so indexing (0) throws and
    ''' scenarioNode stays Nothing. The root node is then used instead, e.g. an unknown path yields
    ''' the base scenario node. With selectIt the result is also selected, which raises AfterSelect
    ''' when the selection changes.
    ''' </summary>
    Public Function FindScenarioNode(ByVal path As String, selectIt As Boolean) As TreeNode
        Dim scenarioNode As TreeNode
        Try
            scenarioNode = TVW_Scenarios.Nodes.Find(path, True)(0)
        Catch ex As Exception
            'Pass error: try the neat/specific way above, then the dumb way below
        End Try
        If scenarioNode Is Nothing Then
            scenarioNode = TVW_Scenarios.Nodes.Item(0)
        End If
        If selectIt Then TVW_Scenarios.SelectedNode = scenarioNode
        Return scenarioNode
    End Function

    ''' <summary>
    ''' Collapsing walks every descendant, so re-expanding the node later shows only its direct
    ''' children. Expanding uses ExpandAll, which opens the whole subtree at once.
    ''' </summary>
    Public Sub ExpandOrCollapseNode(ByVal nd As TreeNode, ByVal collapse As Boolean)
        If collapse Then
            nd.Collapse()
            For Each subnode As TreeNode In nd.Nodes
                ExpandOrCollapseNode(subnode, True)
            Next
        Else
            nd.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Stores the notes box text on the selected node's scenario after passing it through
    ''' RemoveNotesCRLF; AddNotesCRLF in TreeNode_Clicked is the matching step on the way back. A
    ''' path with no scenario (index 0) changes nothing, and any exception, such as no selected
    ''' node, is swallowed.
    ''' </summary>
    Private Sub ApplyNotes()

        Dim lscenarioname As String, lScenarioIndex As Integer

        Try

            lscenarioname = TVW_Scenarios.SelectedNode.FullPath
            lScenarioIndex = ScenarioMgr.GetScenarioIndex(lscenarioname)
            If lScenarioIndex = 0 Then Exit Sub
            With ScenarioMgr.Scenario(lScenarioIndex)
                .Notes = RemoveNotesCRLF(TXT_Notes.Text)
            End With

            ' The flag moves to the do-not-erase value only when it isn't already erase-required,
            ' so an earlier structural change still forces the output to be erased.
            If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            End If

        Catch ex As Exception
            'Pass error and just exit
        End Try

    End Sub

    Private Sub ScenarioMgrForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits of KeyData down 16 bits and drops
        ' the key code. Shift gives 1, Ctrl 2 and Alt 4, so Ctrl+Shift gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

        ElseIf KeyCode = Keys.F1 Then

        End If
    End Sub
    ''' <summary>
    ''' Copies the selected scenario as a sibling under the same parent, with or without its
    ''' descendants. The suggested name comes from GetNonDupName, given the scenario's name and
    ''' parent. The clone becomes both the current and the workspace scenario and is loaded into the
    ''' model. IncludeChildren is only read, even though it is ByRef.
    ''' </summary>
    Private Sub CloneScenario(ByRef IncludeChildren As Boolean)

        Dim lscenarioname As String
        Dim lScenarioMainIndex As Integer
        Dim lscenarioparent As String
        Dim lClonedScenarioIndex As Integer, lDupScenarioCase As Integer

        ' In EXE_Mode, On Error Resume Next makes a run-time error skip to the next statement
        ' instead of stopping the command; the other commands below open with the same guard.
        If EXE_Mode Then On Error Resume Next

        'get the name of the selected scenario
        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lScenarioMainIndex = ScenarioMgr.GetScenarioIndex(lscenarioname)
        lscenarioparent = ScenarioMgr.Scenario(lScenarioMainIndex).Parent

        lscenarioname = ScenarioMgr.Scenario(lScenarioMainIndex).Name
        lDupScenarioCase = 0
        lscenarioname = ScenarioMgr.GetNonDupName(lscenarioname, lscenarioparent, lDupScenarioCase)
        Dim General_Textbox_Form As New General_Textbox_Form
        With General_Textbox_Form
            .Text = "Clone Scenario"
            .LBL_Header.Text = "New Cloned Scenario Name"
            ' Scenario paths are built by joining names with this separator, as CreateChild shows.
            ' A name containing it would therefore read as extra path levels.
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            With .TXT_Name
                .Text = lscenarioname
                .SelectionStart = 0
                .SelectionLength = Len(lscenarioname)
            End With
            ' Only OK goes on; Cancel or closing the dialog ends the command before anything has
            ' changed.
            Dim resp As DialogResult = .ShowDialog

            If resp = Windows.Forms.DialogResult.OK Then
                lscenarioname = .TXT_Name.Text.Trim
            Else
                Exit Sub
            End If
        End With
        General_Textbox_Form.Close()

        Cursor.Current = Cursors.WaitCursor  'CURSOR CONTROL TO HOURGLASS 
        ' Runs before ScenarioMgr.CloneScenario, so pending workspace edits are already stored in
        ' ScenarioMgr when the copy is taken.
        ScenarioMgr.UpdateCurrentScenario(True)

        lClonedScenarioIndex = ScenarioMgr.CloneScenario(lScenarioMainIndex, lscenarioparent, IncludeChildren, lscenarioname)

        ' Both paths point at the clone, so the rebuilt tree marks it and TreeExpandedStateApply
        ' selects it. LoadSelectedScenario then gets False because the workspace was already saved
        ' above.
        mvarCurrentScenarioPath = ScenarioMgr.Scenario(lClonedScenarioIndex).FullPath
        mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(lClonedScenarioIndex).FullPath
        LoadScenarioTreeView()
        LoadSelectedScenario(TVW_Scenarios, False)
        AnnotationMgr.SetShownAnnotSameAsScenario(lscenarioparent, mvarCurrentScenarioPath)
        Cursor.Current = Cursors.Default
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If

    End Sub
    Private Sub DeleteScenario()
        '************************************************************
        'Deletes the selected scenario along with its children
        '************************************************************

        Dim lscenarioname As String
        Dim lscenariomainindex As Integer, lnewmainindex As Integer, lscenarioparentindex As Integer
        Dim resp As System.Windows.Forms.DialogResult

        If EXE_Mode Then On Error Resume Next

        'get the name of the selected scenario
        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)
        ' Index 0 means the selected path isn't in ScenarioMgr. Index 1 is the base scenario,
        ' which this command refuses to delete.
        If lscenariomainindex = 0 Then
            Exit Sub
        End If

        If lscenariomainindex = 1 Then
            Call ShowMessage("Can't delete the Base Scenario.", 0, MessageBoxIcon.Exclamation, Me, , , "Scenario Manager")
        Else
            Dim DeleteThis As String = "This will delete the selected scenario and all its children. Do you want to delete '" & TVW_Scenarios.SelectedNode.Text & "'?"
            ' The confirmation defaults to its second button, so only an explicit Yes deletes
            ' anything.
            resp = ShowMessage(DeleteThis, 4, MessageBoxIcon.Exclamation, Me, , Windows.Forms.MessageBoxDefaultButton.Button2)

            If resp = System.Windows.Forms.DialogResult.Yes Then
                ' ****************** RECURSIVE PROCESSING *****************************************

                DeleteScenarioRecursive(lscenariomainindex, False, False)

                ' *********************************************************************************

                If mvarCurrentScenarioPath = lscenarioname Then
                    mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
                End If
                ' The workspace falls back to the base scenario in two cases: it was the deleted
                ' scenario itself, or its path no longer resolves because it was a descendant. A
                ' current path that was only a descendant is not caught above;
                ' LoadScenarioTreeView resets it later.
                If mvarWorkspaceScenarioPath = lscenarioname Or ScenarioMgr.GetScenarioIndex(mvarWorkspaceScenarioPath) = 0 Then
                    'the workspace scenario falls back to the base case
                    ScenarioMgr.LoadNewScenario(ScenarioMgr.Scenario(1).FullPath)
                    mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(1).FullPath
                    mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
                Else
                    ' Otherwise the loaded scenario stays, and CurrentPathName is pointed back at
                    ' it after the deletions.
                    ScenarioMgr.CurrentPathName = mvarWorkspaceScenarioPath
                End If
                mvarNeedToReloadScenario = True
                LoadScenarioTreeView()

                ' Deletion always sets the erase-required state, where the notes and clone paths
                ' keep an existing erase-required state and otherwise set do-not-erase.
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            End If
        End If

    End Sub
    ''' <summary>
    ''' Deletes every descendant of the selected scenario but keeps the scenario itself. With
    ''' DeletePFAScenarioOnly the childless check and the confirmation are skipped. In that mode
    ''' DeleteScenarioRecursive also keeps scenarios whose ScenarioTypeFlag isn't PFA.
    ''' </summary>
    Friend Sub DeleteAllChildren(ByVal DeletePFAScenarioOnly As Boolean)

        Dim lscenarioname As String
        Dim lscenariomainindex As Integer
        Dim Resp As DialogResult

        If EXE_Mode Then On Error Resume Next

        'get the name of the selected scenario
        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)
        If lscenariomainindex = 0 Then
            Exit Sub
        End If
        If Not DeletePFAScenarioOnly Then
            If TVW_Scenarios.SelectedNode.Nodes.Count = 0 Then
                Call ShowMessage("There are no scenarios below the one selected.", 0, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            Dim DeleteChildren As String = "This will delete ALL the CHILDREN of the selected scenario. Do you want to delete all the scenarios below " & TVW_Scenarios.SelectedNode.Text & "?"
            Resp = ShowMessage(DeleteChildren, 4, MessageBoxIcon.Exclamation, Me, , Windows.Forms.MessageBoxDefaultButton.Button2)

            If Resp = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' ****************** RECURSIVE PROCESSING *****************************************

        DeleteScenarioRecursive(lscenariomainindex, True, DeletePFAScenarioOnly)

        ' *********************************************************************************

        'IF THE WORKSPACE SCENARIO IS A CHILD OF THE ONE BEING DELETED IT IS DOWN SELECTED TO
        'THE PARENT

        If ScenarioMgr.GetScenarioIndex(mvarWorkspaceScenarioPath) = 0 Then
            ' The index is looked up again from the path rather than reused, since entries were
            ' removed from ScenarioMgr in between. The selected scenario survives, so it becomes
            ' the loaded scenario in place of a deleted descendant.
            lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)
            ScenarioMgr.LoadNewScenario((ScenarioMgr.Scenario(lscenariomainindex).FullPath))
            mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(lscenariomainindex).FullPath
            mvarCurrentScenarioPath = mvarWorkspaceScenarioPath
        End If
        ' Setting CurrentPathName again after the deletions keeps ScenarioMgr pointed at the
        ' workspace scenario, whichever branch ran above.
        ScenarioMgr.CurrentPathName = mvarWorkspaceScenarioPath
        mvarNeedToReloadScenario = True
        LoadScenarioTreeView()

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

    End Sub
    ''' <summary>
    ''' e tells the no-output toolbar button apart from the other create commands, which decides
    ''' whether archives are copied or cleared.
    ''' </summary>
    Private Sub CreateChild(ByVal e As ItemClickEventArgs)
        '***************************************************************************
        'Creates a new child scenario of the selected scenario
        '***************************************************************************
        Dim CurScenarioMainIndex As String
        Dim CurScenarioIndex As Integer
        Dim newScenarioName As String
        Dim newScenarioFullPath As String
        Dim newMainIndex As Integer, newTreeNodeIndex As Integer
        Dim General_Textbox_Form As New General_Textbox_Form

        If EXE_Mode Then On Error Resume Next

        ' CurScenarioMainIndex holds the selected node's full path, not an index; it becomes the
        ' new child's parent path.
        CurScenarioMainIndex = TVW_Scenarios.SelectedNode.FullPath
        CurScenarioIndex = ScenarioMgr.GetScenarioIndex(CurScenarioMainIndex)

        With General_Textbox_Form
            .Text = "Create Child Scenario"
            .LBL_Header.Text = "New Child Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            Dim resp As DialogResult = .ShowDialog()
            If resp = Windows.Forms.DialogResult.OK Then
                newScenarioName = .TXT_Name.Text.Trim
            Else
                Exit Sub
            End If
            ' The text was trimmed, so a name of only spaces also arrives here as empty and is
            ' rejected before anything changes.
            If String.IsNullOrEmpty(newScenarioName) Then
                Call ShowMessage("You must specify a name for the scenario.", 0, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        End With
        General_Textbox_Form.Close()

        Cursor.Current = Cursors.WaitCursor  'CURSOR CONTROL TO HOURGLASS 
        ' Workspace edits are saved before the parent is copied below, so the child starts from
        ' what ScenarioMgr holds after this save.
        ScenarioMgr.UpdateCurrentScenario()

        ' The full path is the parent path, then the separator, then the new name; an empty parent
        ' path leaves just the name. E.g. parent "Base" and name "Run2" give "Base", the
        ' separator, then "Run2".
        If Not String.IsNullOrEmpty(CurScenarioMainIndex) Then
            newScenarioFullPath = CurScenarioMainIndex + ScenarioMgr.ScenarioPathSeparator + newScenarioName
        Else
            newScenarioFullPath = newScenarioName
        End If
        newMainIndex = ScenarioMgr.AddScenario(newScenarioName, newScenarioFullPath, CurScenarioMainIndex, _
                                               "", newTreeNodeIndex, False, False, 0, 0, False, 0)

        Dim OtherIndex As Integer = ScenarioMgr.GetScenarioIndex(newScenarioFullPath)

        ' Here a zero return from AddScenario counts as success, and the new scenario's index
        ' comes from looking up its path. A nonzero return, or a path that still isn't found, ends
        ' the command once the cursor is restored.
        If newMainIndex <> 0 Or OtherIndex = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ClearVR()

        ' CopyMeFrom copies the parent's data into the child. SetRawDataRefForScenarios then runs
        ' for the new index before any archives are copied or cleared.
        With ScenarioMgr.Scenario(OtherIndex)
            .CopyMeFrom(ScenarioMgr.Scenario(CurScenarioIndex))
            ScenarioMgr.SetRawDataRefForScenarios(OtherIndex)
            'when creating a child with no output, clear all archives
            If e.Item IsNot tsb_CreateChildNoOutput Then
                ScenarioMgr.Scenario(OtherIndex).CopyArchiveDataFrom(CurScenarioIndex)
            Else
                ScenarioMgr.Scenario(OtherIndex).ClearAllArchives()
            End If

            AnnotationMgr.SetShownAnnotSameAsScenario(CurScenarioMainIndex, newScenarioFullPath)
            ' A blank KBaseOutputFileName on the parent leaves the child with whatever CopyMeFrom
            ' gave it. Otherwise the child gets its own name from GetNextKBaseFileName and a copy
            ' of the parent's file, so the two scenarios use separate files.
            If ScenarioMgr.Scenario(CurScenarioIndex).KBaseOutputFileName <> "" Then
                'If the associated KBase file was removed from the directory it appears as
                'missing, so it is marked as "None" for the child model.
                If FileExists(ScenarioMgr.Scenario(CurScenarioIndex).KBaseOutputFileNameFullPath) Then
                    ScenarioMgr.GetNextKBaseFileName(OtherIndex)
                    FileCopy(ScenarioMgr.Scenario(CurScenarioIndex).KBaseOutputFileNameFullPath, ScenarioMgr.Scenario(OtherIndex).KBaseOutputFileNameFullPath)
                Else
                    ScenarioMgr.Scenario(OtherIndex).KBaseOutputFileName = "None"
                End If
            End If

            Dim lOldScenario As String = mvarCurrentScenarioPath
            ' Both paths move to the child so the rebuild selects and marks it.
            ' LoadSelectedScenario(False) then loads it without saving again, since
            ' UpdateCurrentScenario already ran above.
            mvarCurrentScenarioPath = newScenarioFullPath
            mvarWorkspaceScenarioPath = newScenarioFullPath


            LoadScenarioTreeView()
            LoadSelectedScenario(TVW_Scenarios, False)

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            Cursor.Current = Cursors.Default
        End With


    End Sub
    Private Sub BTN_Other_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        mCreateChild.Visible = False
        ContextMenuStrip1.Visible = True
    End Sub

    ''' <summary>
    ''' Moves the selected scenario up one level so it becomes a sibling of its parent, after a
    ''' confirmation that defaults to its second button. The promoted scenario's full path changes,
    ''' so the paths are read back from ScenarioMgr afterwards. The workspace scenario's parent data
    ''' is also rebuilt.
    ''' </summary>
    Private Sub PromoteScenario()

        Dim lscenarioname As String
        Dim lscenariomainindex As Integer
        Dim lscenariochildindex As Integer

        If EXE_Mode Then On Error Resume Next

        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)

        'GET THE USER TO CONFIRM

        Dim promotetext As String = "This will move the selected child scenario up one level " & _
                                    "(i.e. to be a sibling of its current parent scenario). Do you want to move the child up?"
        Dim resp As DialogResult = ShowMessage(promotetext, 4, MessageBoxIcon.Exclamation, Me, , Windows.Forms.MessageBoxDefaultButton.Button2)

        If resp = DialogResult.Yes Then
            ' Workspace edits are saved before PromoteChild moves anything.
            ScenarioMgr.UpdateCurrentScenario()
            
            ScenarioMgr.PromoteChild(lscenariomainindex)

            ' The workspace scenario is found again through CurrentPathName after the move. Index
            ' 0 means it can't be found, and nothing is rebuilt.
            lscenariochildindex = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
            If lscenariochildindex > 0 Then
                ScenarioMgr.BuildParentData(lscenariochildindex)
                If lscenariochildindex <> lscenariomainindex Then ScenarioMgr.Scenario(lscenariochildindex).LoadScenario(False) ' LoadScenario acts upon the current path name, so it can't be called in BuildParentData or it would overwrite the parent data
            End If
            ' The current path is re-read from the promoted scenario because its full path now has
            ' one level fewer. The workspace path follows only when it named the promoted
            ' scenario.
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lscenariomainindex).FullPath
            If mvarWorkspaceScenarioPath = lscenarioname Then
                mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
            End If
            LoadScenarioTreeView()

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        End If

    End Sub
    Private Sub SaveScenarioToFile(ByRef IncludeChildren As Boolean)
        '**********************************************************
        'Opens a save file dialog that allows a data file to be
        'chosen for saving. Always saves without changing the
        'current model's data file.
        '**********************************************************

        Dim lnewdataIndex As Integer

        Try

            Dim lnewtitle As String, lnewscenarioIndex As Integer

            ' The filter and default extension limit the dialog to .aro files; Cancel ends the
            ' command before any scenario data is touched.
            Dim resp As DialogResult = DisplaySaveFileDialog("Save Scenarios As", "Arrow (*.aro)|*.aro", ".aro", "*.aro", Me)
            If resp = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' A nonzero Err number after the dialog is reported through CMDialogErrorCheck,
            ' indented six spaces under a heading line, and the save stops.
            If Err().Number <> 0 Then
                Dim errString As New StringBuilder
                With errString
                    .AppendLine("The following error occurred while saving to file:")
                    .AppendLine()
                    .Append(" "c, 6)
                    .AppendLine(CMDialogErrorCheck(Err().Number))
                End With
                ShowMessage(errString, 0, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
            ' The chosen file name is read from FORMMDI.CMDialogSave after the dialog closes.
            lnewtitle = FORMMDI.CMDialogSave.FileName
            ScenarioMgr.UpdateCurrentScenario()
            lnewscenarioIndex = ScenarioMgr.GetScenarioIndex(TVW_Scenarios.SelectedNode.FullPath)

            ' A name that parses as a Double, such as "12" or "3.5", is refused because this
            ' scenario becomes the base scenario of the new file; "Run 12" passes.
            Dim IntegerScenarioName As Double
            Dim ScenErr As String = ScenarioMgr.Scenario(lnewscenarioIndex).Name.Trim
            If Double.TryParse(ScenErr, IntegerScenarioName) Then

                ScenErr = "The name of the new base scenario cannot be only numeric. " & _
                                  "Please rename the scenario first and then save it to a file. You can change its name " & _
                                  "back in THIS model once the scneario has been saved to the other file."

                Call ShowMessage(ScenErr, 0, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            ' These calls run, in this order, on the selected scenario's object before
            ' SaveBuildFile writes it; ClearScenarioGroupDataLines runs last.
            With ScenarioMgr.Scenario(lnewscenarioIndex)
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
                .ClearScenarioGroupDataLines()
            End With

            Cursor.Current = Cursors.WaitCursor  'CURSOR CONTROL TO HOURGLASS 

            ' IncludeChildren is passed straight through, and lnewdataIndex is still at 0 here.
            SaveBuildFile(lnewdataIndex, lnewscenarioIndex, IncludeChildren, True, True, lnewtitle)

            'Must reset the raw data array references from the main module to the scenario object values
            lnewscenarioIndex = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
            ' Only a found workspace scenario (index above 0) gets its parent data rebuilt and
            ' WkspGroups reset to it.
            If lnewscenarioIndex > 0 Then
                ScenarioMgr.BuildParentData(lnewscenarioIndex, False)
                ScenarioMgr.Scenario(lnewscenarioIndex).ResetGroupManagerToScenario(WkspGroups, True)
            End If
            Cursor.Current = Cursors.Default

            Exit Sub
        Catch ex As Exception
        End Try

    End Sub
    Private Sub RenameScenario()
        '***************************************************************************
        'Used to rename the selected scenario
        '***************************************************************************

        Dim lscenarioname As String, lnewname As String
        Dim lindex As Integer, iey As Integer
        Dim resp As System.Windows.Forms.DialogResult

        If EXE_Mode Then On Error Resume Next

        lscenarioname = TVW_Scenarios.SelectedNode.Text   'gets the current name
        Dim lscenariofullpath As String = TVW_Scenarios.SelectedNode.FullPath
        Dim lscenariomainindex As Integer = ScenarioMgr.GetScenarioIndex(lscenariofullpath)

        ' iey keeps the workspace scenario's index from before the rename. Renaming the workspace
        ' scenario, or any of its ancestors, changes its path, so the path is read back through
        ' this index afterwards.
        iey = ScenarioMgr.GetScenarioIndex(mvarWorkspaceScenarioPath)

        Dim General_Textbox_Form As General_Textbox_Form = New General_Textbox_Form

        With General_Textbox_Form
            .Text = "Rename Scenario"
            .LBL_Header.Text = "New Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            ' Only the base scenario (index 1) is barred from an all-numeric name, in line with
            ' the numeric check in SaveScenarioToFile.
            If lscenariomainindex = 1 Then .DontAllowOnlyNumericNames = True
            ' The old name prefills the box fully selected, so typing replaces it at once.
            With .TXT_Name
                .Text = lscenarioname
                .SelectionStart = 0
                .SelectionLength = Len(lscenarioname)
            End With
            resp = .ShowDialog()

            If resp = Windows.Forms.DialogResult.OK Then
                lnewname = .TXT_Name.Text.Trim
            Else
                Exit Sub
            End If
        End With

        General_Textbox_Form.Close()

        ' The renamed scenario's full path changes with its name, so the current path is read back
        ' from the scenario right after.
        lindex = ScenarioMgr.RenameScenario(lscenariomainindex, lnewname, True, , True)

        mvarCurrentScenarioPath = ScenarioMgr.Scenario(lscenariomainindex).FullPath
        If mvarWorkspaceScenarioPath = lscenariofullpath Then
            mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
        End If

        ' Reading through iey covers the case just above and also a workspace scenario that is a
        ' descendant of the renamed one.
        mvarWorkspaceScenarioPath = ScenarioMgr.Scenario(iey).FullPath
        LoadScenarioTreeView()

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

    End Sub
    Private Sub InsertScenario()
        '***************************************************************************
        'Inserts a new scenario hierarchically above the selected scenario node. The new
        'scenario inherits the parent and siblings from the selected scenario.
        '***************************************************************************

        Dim lname As String
        Dim lpath As String
        Dim lindex As Integer
        Dim lnewname As String
        Dim lnewindex As Integer

        If EXE_Mode Then On Error Resume Next

        ' The cursor is set and workspace edits are saved before the dialog opens, so the edits
        ' are stored in ScenarioMgr even if the user cancels.
        Cursor.Current = Cursors.WaitCursor  'CURSOR CONTROL TO HOURGLASS 
        ScenarioMgr.UpdateCurrentScenario()
        lname = TVW_Scenarios.SelectedNode.Text
        lpath = TVW_Scenarios.SelectedNode.FullPath
        lindex = ScenarioMgr.GetScenarioIndex(lpath)

        Dim General_Textbox_Form As General_Textbox_Form = New General_Textbox_Form

        With General_Textbox_Form
            .Text = "New Inserted Scenario"
            .LBL_Header.Text = "New Inserted Scenario Name"
            .CharsNotAllowed = ScenarioMgr.ScenarioPathSeparator
            ' As in RenameScenario, only inserting above the base scenario bars an all-numeric
            ' name, since the new scenario then sits above the base.
            If lindex = 1 Then .DontAllowOnlyNumericNames = True
            Dim resp As DialogResult = .ShowDialog()

            If resp = Windows.Forms.DialogResult.OK Then
                lnewname = .TXT_Name.Text.Trim
            Else
                Exit Sub
            End If
        End With

        General_Textbox_Form.Close()

        ' A return of 0 or less leaves the current path alone; a positive index makes the inserted
        ' scenario the current one.
        lnewindex = ScenarioMgr.InsertScenaroAbove(lindex, lnewname)

        'new scenario above is also the current scenario
        If lnewindex > 0 Then
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lnewindex).FullPath
        End If
        'the current scenario has a new parent node structure and needs to rebuild its data
        lnewindex = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
        If lnewindex > 0 Then
            ScenarioMgr.Scenario(lnewindex).LoadScenario(False)
        End If
        ' The workspace path is taken back from CurrentPathName, since inserting above one of its
        ' ancestors can change that path.
        mvarWorkspaceScenarioPath = ScenarioMgr.CurrentPathName

        LoadScenarioTreeView()

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        Cursor.Current = Cursors.Default

    End Sub


    Friend Sub initialize()
        '**************************************************************
        'Used to update the screen (reload the original data)
        '**************************************************************

        LoadFlag = True

        mvarWorkspaceScenarioPath = ScenarioMgr.CurrentPathName
        mvarCurrentScenarioPath = mvarWorkspaceScenarioPath

        LoadScenarioTreeView()
        LoadFlag = False

    End Sub

    ''' <summary>
    ''' Moves the root node, with its subtree, out of TVW_Scenarios into Savedtree rather than
    ''' copying it, and replaces the previous snapshot. An empty tree leaves the old snapshot in
    ''' place. This must run before LoadScenarioTreeView clears the nodes.
    ''' </summary>
    Public Sub TreeExpandedStateSave()
        Try

            If TVW_Scenarios.Nodes.Count > 0 Then
                Savedtree.Nodes.Clear()
                Dim lNode As TreeNode = TVW_Scenarios.Nodes.Item(0)
                TVW_Scenarios.Nodes.Remove(lNode)
                Savedtree.Nodes.Add(lNode)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the expanded or collapsed state from the saved node with the same Name onto node,
    ''' then recurses into its children. A node with no saved match, such as a new scenario, keeps
    ''' its current state. A renamed scenario gets a new path and so finds no match.
    ''' </summary>
    Public Sub TreeExpandedStateApplyNode(ByVal node As TreeNode)

        Try
            Dim n() As TreeNode
            n = Savedtree.Nodes.Find(node.Name, True)
            If n.Length > 0 Then

                If n(0).IsExpanded Then
                    node.Expand()
                Else
                    node.Collapse()
                End If
            End If
            For Each n1 As TreeNode In node.Nodes
                TreeExpandedStateApplyNode(n1)
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Applies the snapshot starting from every root node, or expands the whole tree when no
    ''' snapshot exists. If anything throws, the selected node is scrolled to the top instead.
    ''' </summary>
    Public Sub TreeExpandedStateApply()
        Try
            If Savedtree.Nodes.Count > 0 Then

                'NOTE: Always going to load at the top node if there is one
                For Each n As TreeNode In TVW_Scenarios.Nodes
                    TreeExpandedStateApplyNode(n)
                Next
            Else

                TVW_Scenarios.Nodes.Item(0).ExpandAll()
            End If
        Catch ex As Exception
            TVW_Scenarios.TopNode = TVW_Scenarios.SelectedNode
        End Try


        ' When the selection and the workspace agree, the node for that path is selected unless it
        ' already is. Among matching nodes, the one whose text equals the last "/" segment is
        ' chosen, e.g. "Base/Run2" picks the node labelled "Run2".
        If mvarCurrentScenarioPath = mvarWorkspaceScenarioPath Then
            Dim n() As TreeNode
            n = TVW_Scenarios.Nodes.Find(mvarCurrentScenarioPath, True)
            If n.Length > 0 Then
                If n(0).IsSelected Then
                Else
                    Dim cpstr() As String
                    cpstr = mvarCurrentScenarioPath.Split(New Char() {"/"c})
                    For Each n1 As TreeNode In n
                        If n1.Text = cpstr(cpstr.Length - 1) Then
                            TVW_Scenarios.SelectedNode = n1
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    Friend Sub LoadScenarioTreeView(Optional ByVal CalledFromSenarioMgrForm As Boolean = False)   'load the original data
        '**************************************************************
        'Loads the scenarios into the tree view
        '**************************************************************
        If EXE_Mode Then On Error Resume Next

        'Save the tree node expansion state before the refresh, then reapply it at the end.
        TreeExpandedStateSave()

        TVW_Scenarios.Nodes.Clear()

        Dim lPeerscenarioMainIndex As Integer, ListIndex As Integer

        ' CreatedNodes holds only the node added most recently, which is used to set its images.
        Dim CreatedNodes(0) As TreeNode

        With ScenarioMgr
            'start with a fresh tree
            Dim ListNumber As Integer = 0
            ' Every scenario starts unplaced, with DoneFlag 0 and TreeNodeIndex -1. TreeNodeIndex
            ' then records the order in which nodes are created, 1 for the base, and is not a
            ' position in the tree.
            For ListIndex = 1 To .NumScenarios
                .Scenario(ListIndex).DoneFlag = 0	                    'DONEFLAG INDICATES SCENARIO HAS BEEN ASSIGNED A NODE
                .Scenario(ListIndex).TreeNodeIndex = -1                 'TREE NODE INDEX IS THE TREE NODE ARRAY LOCATION CURRENTLY ASSOCIATED WITH SCENARIO
            Next

            ' The base scenario (index 1) is added as the only root. Nodes are keyed by full path,
            ' so Nodes.Find(path, True) can locate them even inside collapsed branches.
            CreatedNodes(0) = TVW_Scenarios.Nodes.Add(ScenarioMgr.Scenario(1).FullPath, ScenarioMgr.Scenario(1).Name)
            ListNumber = ListNumber + 1
            .Scenario(1).TreeNodeIndex = ListNumber
            .Scenario(1).DoneFlag = -1

            ' Image 0 is the normal icon and 1 the selected icon, in the order
            ' ScenarioMgrControl_Load adds them; image 2 marks the workspace scenario.
            CreatedNodes(0).ImageIndex = 0
            CreatedNodes(0).SelectedImageIndex = 1

            Dim Exitpoint As Boolean
            ' Each pass adds every unplaced scenario whose parent already has a node, so a child
            ' listed before its parent is placed in a later pass. E.g. with 3 scenarios, where 2's
            ' parent is 3 and 3's parent is 1: pass one skips 2 and adds 3, and pass two adds 2.
            ' The loop then stops because ListNumber reaches NumScenarios. It also stops after a
            ' pass that adds nothing, so a scenario whose parent never resolves stays out of the
            ' tree.
            Do
                Exitpoint = False
                For ListIndex = 2 To .NumScenarios
                    If Not CBool(.Scenario(ListIndex).DoneFlag) Then
                        lPeerscenarioMainIndex = .GetScenarioIndex(ScenarioMgr.Scenario(ListIndex).Parent)
                        If lPeerscenarioMainIndex > 0 Then
                            If CBool(.Scenario(lPeerscenarioMainIndex).DoneFlag) Then
                                ' DO THIS NODE
                                With .Scenario(ListIndex)
                                    Dim cn() As TreeNode
                                    'search hidden nodes too
                                    cn = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(lPeerscenarioMainIndex).FullPath, True)
                                    CreatedNodes(0) = cn(0).Nodes.Add(ScenarioMgr.Scenario(ListIndex).FullPath, ScenarioMgr.Scenario(ListIndex).Name)
                                    ListNumber = ListNumber + 1
                                    .TreeNodeIndex = ListNumber
                                    .DoneFlag = -1
                                    Exitpoint = True
                                    CreatedNodes(0).ImageIndex = 0
                                    CreatedNodes(0).SelectedImageIndex = 1
                                End With
                            End If
                        End If

                    End If
                Next
            Loop While Not (ListNumber = .NumScenarios Or Not Exitpoint)
        End With

        'This next command makes sure the base node is opened as this is handy to the user
        TVW_Scenarios.Nodes.Item(0).Expand()
        ' Called with True, the paths are reset to ScenarioMgr's current scenario, and LoadFlag is
        ' held True until the images are set.
        If CalledFromSenarioMgrForm Then
            mvarCurrentScenarioPath = ScenarioMgr.CurrentPathName
            mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
            LoadFlag = True
        End If

        'If the current scenario was deleted, gracefully fall back to the base scenario.
        If ScenarioMgr.GetScenarioIndex(mvarCurrentScenarioPath) = 0 Then 'IS THE CURRENT SCENARIO A PATH????
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(1).FullPath
            mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
        End If


        ' Marks the workspace node with image 2, expands to it and highlights it; this also writes
        ' the path back into mvarWorkspaceScenarioPath.
        SetTreeViewSelectImages(mvarWorkspaceScenarioPath, True, True)
        If CalledFromSenarioMgrForm Then LoadFlag = False

        ' Expansion is reapplied last, so for nodes that existed before the rebuild it overrides
        ' the root Expand above.
        TreeExpandedStateApply()

    End Sub
    ''' <summary>
    ''' With SetStatus, marks the node or nodes for the path with image 2 and makes the path the
    ''' workspace path; without SetStatus, it restores the normal icons. When several nodes share
    ''' the key, only the one whose text equals the second "/" segment is marked. E.g. "Base/Run2/A"
    ''' marks the node labelled "Run2". Nodes of other paths are left as they are, so
    ''' LoadSelectedScenario resets the previously marked node itself.
    ''' </summary>
    Friend Sub SetTreeViewSelectImages(ByRef LocalScenarioPathName As String, ByVal SetStatus As Boolean, ByVal ExpandSelected As Boolean)

        If LocalScenarioPathName.Trim.Length() > 0 Then
            Dim nn() As TreeNode = TVW_Scenarios.Nodes.Find(LocalScenarioPathName, True)
            If nn.Length > 0 Then
                If SetStatus Then
                    Dim SplitPaths() As String = LocalScenarioPathName.Split(New Char() {"/"c})
                    If nn.Length > 1 Then
                        For Each n1 As TreeNode In nn
                            If SplitPaths(1) = n1.Text Then
                                n1.ImageIndex = 2
                                n1.SelectedImageIndex = 2
                            Else
                                n1.ImageIndex = 0
                                n1.SelectedImageIndex = 1
                            End If
                        Next
                    Else
                        nn(0).ImageIndex = 2
                        nn(0).SelectedImageIndex = 2
                    End If

                    mvarWorkspaceScenarioPath = LocalScenarioPathName
                    If ExpandSelected Then CommonControls.ExpandTreeViewAtNode(True, TVW_Scenarios, nn(0))
                    CommonControls.HighlightCurrentNode(TVW_Scenarios, LocalScenarioPathName)
                Else
                    nn(0).ImageIndex = 0
                    nn(0).SelectedImageIndex = 1
                End If
            End If
        End If
    End Sub
    Friend Sub DeleteScenarioRecursive(ByVal ScenarioIndex As Integer, _
                                       ByVal DeleteChildrenOnly As Boolean, _
                                       ByVal DeletePFAScenarioOnly As Boolean)
        '****************************************************************
        'Deletes the selected scenario and its children
        '
        'Parameters:
        '    ScenarioIndex - Index of the scenario that is being deleted
        '    DeleteChildrenOnly - whether to delete only the children of ScenarioIndex
        '    DeletePFAScenarioOnly - whether to delete only PFA scenarios
        '****************************************************************
        Dim ListIndex As Integer
        Dim nextScenarioIndex As Integer = 0
        Dim SelectedTreeNode As New TreeNode
        Dim LastTreeNode As New TreeNode

        If EXE_Mode Then On Error Resume Next

        With TVW_Scenarios
            Dim cn() As TreeNode
            'delete hierarchy from leaves to base node
            cn = TVW_Scenarios.Nodes.Find(ScenarioMgr.Scenario(ScenarioIndex).FullPath, True)
            SelectedTreeNode = cn(0)
            ' Children go first: the first child, then each NextNode up to the one at
            ' LastNode.Index. E.g. three children at 0, 1 and 2 are visited 0, 1, 2 as ListIndex
            ' steps from 0. The tree isn't rebuilt meanwhile, so sibling links stay valid while
            ' ScenarioMgr entries are removed. Each index is therefore fetched from the node's
            ' path.
            If SelectedTreeNode.Nodes.Count > 0 Then
                'if child nodes, process first node
                nextScenarioIndex = ScenarioMgr.GetScenarioIndex(SelectedTreeNode.FirstNode.FullPath)
                LastTreeNode = SelectedTreeNode.FirstNode
                ' Each child's transient output file is deleted before the recursive call handles
                ' that child.
                DeleteFile(ScenarioMgr.Scenario(nextScenarioIndex).TransientOutputFileNameFullPath)
                DeleteScenarioRecursive(nextScenarioIndex, False, DeletePFAScenarioOnly)
                'process next sibling nodes
                While ListIndex <> SelectedTreeNode.LastNode.Index
                    LastTreeNode = LastTreeNode.NextNode
                    ListIndex = LastTreeNode.Index
                    nextScenarioIndex = ScenarioMgr.GetScenarioIndex(LastTreeNode.FullPath)
                    DeleteFile(ScenarioMgr.Scenario(nextScenarioIndex).TransientOutputFileNameFullPath)
                    DeleteScenarioRecursive(nextScenarioIndex, False, DeletePFAScenarioOnly)
                End While
            End If
        End With

        ' With DeleteChildrenOnly the scenario passed in is kept. Both recursive calls pass False,
        ' so descendants go too. The index is looked up again by path because deletions below may
        ' have moved it.
        If Not DeleteChildrenOnly Then
            ScenarioIndex = ScenarioMgr.GetScenarioIndex(SelectedTreeNode.FullPath)
            ' In PFA-only mode a non-PFA scenario stays, although its descendants were already
            ' processed above.
            If DeletePFAScenarioOnly And ScenarioMgr.Scenario(ScenarioIndex).ScenarioTypeFlag <> ScenarioType.ScenarioTypePFA Then
                'dont delete combos
                Exit Sub
            End If
            'delete base node
            DeleteFile(ScenarioMgr.Scenario(ScenarioIndex).TransientOutputFileNameFullPath)
            ScenarioMgr.DeleteScenario(SelectedTreeNode.FullPath)
        End If

    End Sub

    ''' <summary>
    ''' Ctrl+C and Ctrl+X copy the selection after clearing the clipboard. Clipboard.SetText throws
    ''' on an empty string, so copying with nothing selected is caught and ignored. Ctrl+V matches a
    ''' case with no action, which leaves the paste to the text box.
    ''' </summary>
    Private Sub TXT_Notes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_Notes.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.C
                    Try
                        Clipboard.Clear()
                        Clipboard.SetText(TXT_Notes.SelectedText)
                    Catch
                    End Try
                Case Keys.X
                    Try
                        Clipboard.Clear()
                        Clipboard.SetText(TXT_Notes.SelectedText)
                        TXT_Notes.SelectedText.Remove(0)
                    Catch
                    End Try
                Case Keys.V
            End Select
        ElseIf e.KeyCode = Keys.Delete Then
            Try
                TXT_Notes.SelectedText.Remove(0)
            Catch
            End Try
        End If
    End Sub

    Private Sub TXT_Notes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_Notes.KeyPress
    End Sub
    ''' <summary>
    ''' Notes are stored whenever the box loses focus, on the scenario of whichever node is selected
    ''' at that moment.
    ''' </summary>
    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        ApplyNotes()
    End Sub

    ''' <summary>
    ''' Swaps the selected scenario with its next sibling in ScenarioMgr's order, then rebuilds the
    ''' tree and scrolls to and highlights the moved scenario. It stops early at index 1 or lower
    ''' (the base, or not found), at a TreeNodeIndex of 0 or less (never placed in the tree), and
    ''' for the last child of a branch.
    ''' </summary>
    Private Sub BTN_MoveScenario_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lscenariomainindex As Integer     'index in scenario array
        Dim lTreeNodeIndex As Integer 'index in the visual tree
        Dim lscenarioname As String, lcurname As String
        Dim lParentIndex As Integer
        Dim ntNew As New TreeNode
        Dim lNewIndex As Integer


        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)


        If lscenariomainindex <= 1 Then Exit Sub     'if the base is selected (should not ever happen)

        lTreeNodeIndex = ScenarioMgr.Scenario(lscenariomainindex).TreeNodeIndex
        lcurname = ScenarioMgr.Scenario(lscenariomainindex).FullPath

        If lTreeNodeIndex <= 0 Then Exit Sub

        lNewIndex = 0
        With TVW_Scenarios
            'search hidden nodes too
            Dim cn() As TreeNode = .Nodes.Find(ScenarioMgr.Scenario(lscenariomainindex).FullPath, True)
            ntNew = cn(0)

            If ntNew.Index = ntNew.Parent.LastNode.Index Then     'if at the bottom of a branch, do not move
            Else
                lscenarioname = ntNew.NextNode.FullPath
                lNewIndex = ScenarioMgr.GetScenarioIndex(lscenarioname)
            End If
        End With

        If lNewIndex > 0 Then

            ' ***********  DO IT ****************

            ScenarioMgr.SwitchScenarioOrder(lscenariomainindex, lNewIndex)

            ' After SwitchScenarioOrder, the path at lNewIndex is the one highlighted. It is read
            ' again after the rebuild because LoadScenarioTreeView can reset
            ' mvarCurrentScenarioPath to the base path.
            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lNewIndex).FullPath         'highlight the selected scenario

            LoadScenarioTreeView()

            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lNewIndex).FullPath
            Dim cn1() As TreeNode
            cn1 = TVW_Scenarios.Nodes.Find(mvarCurrentScenarioPath, True)
            CommonControls.ExpandTreeViewAtNode(True, TVW_Scenarios, cn1(0))
            CommonControls.HighlightCurrentNode(TVW_Scenarios, mvarCurrentScenarioPath)
        End If

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
    End Sub

    ''' <summary>
    ''' Mirror of BTN_MoveScenario_Down_Click that swaps with the previous sibling; the first child
    ''' of a branch can't move up.
    ''' </summary>
    Private Sub BTN_MoveScenario_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lscenariomainindex As Integer     'index in scenario array
        Dim lTreeNodeIndex As Integer 'index in the visual tree
        Dim lscenarioname As String, lcurname As String
        Dim lParentIndex As Integer
        Dim ntNew As New TreeNode
        Dim lNewIndex As Integer

        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lscenariomainindex = ScenarioMgr.GetScenarioIndex(lscenarioname)

        If lscenariomainindex <= 1 Then Exit Sub   'if Case_Base or no scenarios, exit

        lTreeNodeIndex = ScenarioMgr.Scenario(lscenariomainindex).TreeNodeIndex   'gets the tree node index
        lcurname = ScenarioMgr.Scenario(lscenariomainindex).FullPath
        If lTreeNodeIndex <= 0 Then Exit Sub

        lNewIndex = 0
        With TVW_Scenarios
            'search hidden nodes too
            Dim cn() As TreeNode = .Nodes.Find(ScenarioMgr.Scenario(lscenariomainindex).FullPath, True)
            ntNew = cn(0)

            If ntNew.Index = ntNew.Parent.FirstNode.Index Then     'if at the top of a branch, do not move
            Else
                lscenarioname = ntNew.PrevNode.FullPath
                lNewIndex = ScenarioMgr.GetScenarioIndex(lscenarioname)
            End If
        End With

        If lNewIndex > 0 Then

            ScenarioMgr.SwitchScenarioOrder(lscenariomainindex, lNewIndex)     'DO IT


            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lNewIndex).FullPath         'highlight the selected scenario

            LoadScenarioTreeView()


            mvarCurrentScenarioPath = ScenarioMgr.Scenario(lNewIndex).FullPath
            Dim cn1() As TreeNode
            cn1 = TVW_Scenarios.Nodes.Find(mvarCurrentScenarioPath, True)
            CommonControls.ExpandTreeViewAtNode(True, TVW_Scenarios, cn1(0))
            CommonControls.HighlightCurrentNode(TVW_Scenarios, mvarCurrentScenarioPath)
        End If

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired


    End Sub

    ''' <summary>
    ''' Handles every bar item hooked up in ScenarioMgrControl_Load. The first If chain runs the
    ''' command and the second restores scrolling, with BeginUpdate and EndUpdate keeping the tree
    ''' from repainting in between. Items that match no branch, such as the copy-path items with
    ''' handlers of their own, only get the remembered top node looked up again.
    ''' </summary>
    Private Sub Command_ItemClicked(ByVal sender As System.Object, ByVal e As ItemClickEventArgs)
        'USED AS THE COMMAND HANDLER ##############################################################################

        TVW_Scenarios.BeginUpdate()
        ' The Name (full path) of the first visible node is kept so the view can scroll back to it
        ' after a command rebuilds the tree.
        Dim curScenarioName As String = TVW_Scenarios.TopNode.Name

        Dim nd() As TreeNode
        Dim curNode As TreeNode
        With e
            '***************************************************************************
            If .Item Is mCreateChild Or .Item Is tsb_CreateChild Or .Item Is tsb_CreateChildNoOutput Then
                CreateChild(e)

                '****************************************************************************
            ElseIf .Item Is mRename Then
                RenameScenario()

                '****************************************************************************
            ElseIf .Item Is mDelete Then
                DeleteScenario()

                '****************************************************************************
            ElseIf .Item Is mDeleteAllChildren Then
                DeleteAllChildren(False)

                '****************************************************************************
            ElseIf .Item Is mCloneWithoutChildren Then
                CloneScenario(False)
                '****************************************************************************
            ElseIf .Item Is mCloneWithChildren Then
                CloneScenario(True)
                '****************************************************************************
            ElseIf .Item Is mPromote Then

                PromoteScenario()

                '****************************************************************************		
            ElseIf .Item Is mSaveScenarioToFileWithoutChildren Then
                SaveScenarioToFile(False)

            ElseIf .Item Is mSaveScenarioToFileWithChildren Then
                SaveScenarioToFile(True)

            ElseIf .Item Is mInsertScenarioAboveSelected Then
                InsertScenario()

                '*************************************************************
            ElseIf .Item Is TSB_MoveScenario_Up Then
                BTN_MoveScenario_Up_Click(Nothing, Nothing)

                '*************************************************************
            ElseIf .Item Is TSB_MoveScenario_Down Then
                BTN_MoveScenario_Down_Click(Nothing, Nothing)

                '*************************************************************
            ElseIf .Item Is tsbExpand Then
                If TVW_Scenarios.SelectedNode Is Nothing Then
                Else
                    ExpandOrCollapseNode(TVW_Scenarios.SelectedNode, False)
                End If
                '*************************************************************
            ElseIf .Item Is tsbCollapse Then
                If TVW_Scenarios.SelectedNode Is Nothing Then
                Else
                    ExpandOrCollapseNode(TVW_Scenarios.SelectedNode, True)
                End If

            ElseIf .Item Is ContextMenuStrip1 Then

            ElseIf .Item Is tsLoad Then
                LoadSelectedScenario(TVW_Scenarios, True)


            ' The custom compare mode gets -1, while the sibling mode gets the scenario index that
            ' TreeNode_Clicked stored in mCompareScenarios.Tag.
            ElseIf .Item Is mOpenCompareScenarioTool Then
                Dim SCC_Tool As New ScenarioCompare_Form
                SCC_Tool.AncestralDataSelect.SetupSelectionFor(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeCustom, -1)
                SCC_Tool.ShowDialog()
                SCC_Tool.Dispose()

                '********************************************************************************
            ElseIf .Item Is mCompareScenarios Then
                Dim SCC_Form As New ScenarioCompare_Form
                SCC_Form.AncestralDataSelect.SetupSelectionFor(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeSibling, CInt(mCompareScenarios.Tag))
                SCC_Form.ShowDialog()
                SCC_Form.Dispose()

            End If

            ' If the remembered node is gone, e.g. because it was deleted or renamed, a two-slot
            ' array holding the root node takes its place, so nd(0) is set for the scrolling
            ' below.
            nd = TVW_Scenarios.Nodes.Find(curScenarioName, True)
            If nd.Length = 0 Then
                nd = New TreeNode(1) {}
                nd(0) = Me.TVW_Scenarios.Nodes.Item(0)

            End If
            If nd.Length > 0 Then curNode = nd(0)

            ' Commands that change the tree scroll the remembered node back into view. Delete,
            ' clone and move also bring the selected node into view. Save, expand, collapse, load
            ' and compare leave scrolling as it is.
            If .Item Is mCreateChild Or .Item Is tsb_CreateChild Or .Item Is tsb_CreateChildNoOutput Then
                nd(0).EnsureVisible()
                '*************************************************************
            ElseIf .Item Is mRename Then
                nd(0).EnsureVisible()
                '*************************************************************
            ElseIf .Item Is mDelete Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is mDeleteAllChildren Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is mCloneWithoutChildren Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is mCloneWithChildren Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is mPromote Then
                nd(0).EnsureVisible()
                '*************************************************************
            ElseIf .Item Is mSaveScenarioToFileWithoutChildren Then

            ElseIf .Item Is mSaveScenarioToFileWithChildren Then

                '*************************************************************
            ElseIf .Item Is mInsertScenarioAboveSelected Then
                nd(0).EnsureVisible()
                '*************************************************************
            ElseIf .Item Is TSB_MoveScenario_Up Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is TSB_MoveScenario_Down Then
                nd(0).EnsureVisible()
                If TVW_Scenarios.SelectedNode.IsVisible = False Then
                    TVW_Scenarios.SelectedNode.EnsureVisible()
                End If
                '*************************************************************
            ElseIf .Item Is tsbExpand Then

                '*************************************************************
            ElseIf .Item Is tsbCollapse Then


            ElseIf .Item Is ContextMenuStrip1 Then

            ElseIf .Item Is tsLoad Then

            ElseIf .Item Is mOpenCompareScenarioTool Then

                '********************************************************************************
            ElseIf .Item Is mCompareScenarios Then

            End If

        End With

        TVW_Scenarios.EndUpdate()

    End Sub
    ''' <summary>
    ''' Renames through ScenarioMgr.RenameScenario after an in-place label edit. A return of 0 is
    ''' treated as success: the tree is rebuilt with the current path taken from CurrentPathName.
    ''' Any other value sets CancelEdit, so the old label comes back.
    ''' </summary>
    Private Sub TVW_Scenarios_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TVW_Scenarios.AfterLabelEdit

        Dim lscenarioname As String, llabel As String, lScenarioIndex As Integer
        Dim lrename As Integer

        If EXE_Mode Then On Error Resume Next

        lscenarioname = TVW_Scenarios.SelectedNode.FullPath
        lScenarioIndex = ScenarioMgr.GetScenarioIndex(lscenarioname)

        lrename = ScenarioMgr.RenameScenario(lScenarioIndex, e.Label, True, , True)

        If lrename = 0 Then     'successful rename
            mvarCurrentScenarioPath = ScenarioMgr.CurrentPathName
            If mvarWorkspaceScenarioPath = lscenarioname Then
                mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
            End If
            LoadScenarioTreeView()
        Else
            e.CancelEdit = True
        End If

    End Sub
    ''' <summary>
    ''' Selecting a node only refreshes the notes and command states through TreeNode_Clicked;
    ''' loading the scenario takes a double-click or the load command.
    ''' </summary>
    Private Sub TVW_Scenarios_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Scenarios.AfterSelect
        TreeNode_Clicked(sender)
    End Sub

    ''' <summary>
    ''' Works with the OwnerDrawAll mode set in ScenarioMgrControl_Load: the handler only picks
    ''' ForeColor, then DrawDefault draws the node. A scenario whose output file exists is blue, or
    ''' ControlText while selected; any other scenario uses ControlText.
    ''' </summary>
    Private Sub TVW_Scenarios_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TVW_Scenarios.DrawNode
        'CHECKS NODE NAMES AGAINST SCENARIOS THAT EXIST AND THOSE WHOSE OUT FILES EXIST AND COLORS ACCORDINGLY.
        Try
            Dim lScenarioIndex As Object = ScenarioMgr.GetScenarioIndex(e.Node.FullPath)
            Dim focusColor As Color = Color.Blue

            If (e.State And TreeNodeStates.Selected) <> 0 Then
                focusColor = SystemColors.ControlText
            End If

            If lScenarioIndex > 0 Then


                ' A colour is set only when it changes: setting a node's colour redraws the tree, so
                ' setting it on every draw would draw the tree again without end.
                If ScenarioMgr.Scenario(lScenarioIndex).DoesOutFileExist Then
                    If e.Node.ForeColor <> focusColor Then e.Node.ForeColor = focusColor
                Else
                    If e.Node.ForeColor <> SystemColors.ControlText Then e.Node.ForeColor = SystemColors.ControlText
                End If

            End If

        Catch ex As Exception
            'pass error
        End Try
        e.DrawDefault = True

    End Sub

    ''' <summary>
    ''' Ctrl+Shift+C copies the project name, " :: " and the path, while Ctrl+C copies the path
    ''' alone. The Shift test comes first because Ctrl+Shift+C also meets the plain Ctrl condition.
    ''' </summary>
    Private Sub TVW_Scenarios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TVW_Scenarios.KeyDown
        If e.Control And e.Shift And (e.KeyCode = CommonStrings.AFTtoAsc("C") Or _
                                      e.KeyCode = CommonStrings.AFTtoAsc("c")) Then
            With My.Computer.Clipboard
                .Clear()
                .SetText(ProjectName & " :: " & TVW_Scenarios.SelectedNode.FullPath)
            End With
        ElseIf e.Control And (e.KeyCode = CommonStrings.AFTtoAsc("C") Or _
                              e.KeyCode = CommonStrings.AFTtoAsc("c")) Then
            With My.Computer.Clipboard
                .Clear()
                .SetText(TVW_Scenarios.SelectedNode.FullPath)
            End With
        End If
    End Sub

    ''' <summary>
    ''' GetNodeAt returns Nothing over empty space, which also clears the selection. The popup opens
    ''' only for a right click on a node, and not in ViewerVersion.
    ''' </summary>
    Private Sub TVW_Scenarios_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TVW_Scenarios.MouseClick
        'When the user right clicks in the Tree View, an appropriate menu will appear. Make sure that the node that
        'corresponds to the mouse location is 'selected' when the options are called.
        Dim t As TreeNode = TVW_Scenarios.GetNodeAt(e.Location)
        TVW_Scenarios.SelectedNode = t
        If e.Button = Windows.Forms.MouseButtons.Right And Not (ViewerVersion) And t IsNot Nothing Then
            mCreateChild.Visible = True
            ContextMenuStrip1.Visible = True
            ContextMenuStrip1si.ShowPopup(Cursor.Position)
        End If
    End Sub
    ''' <summary>
    ''' Selects the root node in the tree of FORMMDI.ScenarioMgrControl1, then loads whatever node
    ''' this instance's tree has selected, saving workspace edits first.
    ''' </summary>
    Friend Sub SetScenarioTreeToBase()
        'used by the workspace so the base scenario is selected when a workspace is loaded

        FORMMDI.ScenarioMgrControl1.TVW_Scenarios.SelectedNode = FORMMDI.ScenarioMgrControl1.TVW_Scenarios.Nodes.Item(0)
        LoadSelectedScenario(TVW_Scenarios, True)

    End Sub


    ''' <summary>
    ''' The active primary window is read before loading and activated again afterwards, so a
    ''' double-click leaves the user in the same window; any unlisted value switches nothing.
    ''' </summary>
    Private Sub TVW_Scenarios_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TVW_Scenarios.MouseDoubleClick
        Dim lPrimaryWindow As PrimaryWindowEnum = FORMMDI.PrimaryWindowActive
        LoadSelectedScenario(sender, True)
        Select Case lPrimaryWindow
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                FORMMDI.SetActiveForm(FormGraphTabber)
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                FORMMDI.SetActiveForm(FORMInput)
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                FORMMDI.SetActiveForm(FORMOutput)
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                FORMMDI.SetActiveForm(FORMVisual)
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                FORMMDI.SetActiveForm(FORMWorkspace)
        End Select
    End Sub
    ''' <summary>
    ''' Makes the clicked node the current path, leaving the workspace path untouched, shows its
    ''' notes, and enables commands to fit its position. Index 0 ends here and leaves every command
    ''' state as it was.
    ''' </summary>
    Private Sub TreeNode_Clicked(ByVal LocalTree As TreeView)
        Dim lscenarioMainIndex As Integer, owner As Integer

        mvarCurrentScenarioPath = LocalTree.SelectedNode.FullPath()
        lscenarioMainIndex = ScenarioMgr.GetScenarioIndex(mvarCurrentScenarioPath)
        If lscenarioMainIndex = 0 Then Exit Sub

        'make sure that the notes are kept updated when selecting different scenarios
        With ScenarioMgr.Scenario(lscenarioMainIndex)
            TXT_Notes.Text = AddNotesCRLF(.Notes)
            TXT_Notes.Refresh()
        End With

        With LocalTree.SelectedNode

            'See if "Move Up" and "Down" are Active

            If .Parent IsNot Nothing Then
                If .FullPath = .Parent.FirstNode.FullPath Then
                    TSB_MoveScenario_Up.Enabled = False
                Else
                    TSB_MoveScenario_Up.Enabled = True
                End If
                'Check whether Down should be active
                If .FullPath = .Parent.LastNode.FullPath Then
                    TSB_MoveScenario_Down.Enabled = False

                Else
                    TSB_MoveScenario_Down.Enabled = True
                End If
            Else

                TSB_MoveScenario_Up.Enabled = False
                TSB_MoveScenario_Down.Enabled = False

            End If

            'Check whether Expand/Collapse are Active
            If TVW_Scenarios.Nodes(0).Nodes.Count = 0 Then
                tsbExpand.Enabled = False
                tsbCollapse.Enabled = False
                mDeleteAllChildren.Enabled = False
            ElseIf .Nodes.Count = 0 Then
                tsbExpand.Enabled = False
                tsbCollapse.Enabled = True
                mDeleteAllChildren.Enabled = False
            Else
                tsbExpand.Enabled = True
                tsbCollapse.Enabled = True
                mDeleteAllChildren.Enabled = True
            End If
        End With

        'Check if a scenario other than Case_Base is selected

        If lscenarioMainIndex = 1 Then
            mDelete.Enabled = False
        Else
            mDelete.Enabled = True
        End If
        'promote command - whether it is a child of the base scenario
        ScenarioMgr.GetScenarioAncestor(lscenarioMainIndex, 2, Nothing, owner)
        If owner = 0 Then                                      'does not have a grandparent other than the base
            mPromote.Enabled = False
        Else
            mPromote.Enabled = True
        End If

        'clone commands, do not let you clone the base
        ScenarioMgr.GetScenarioAncestor(lscenarioMainIndex, 1, Nothing, owner)
        If owner = 0 Then                               'if parent returns 0, is Case_Base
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

        'enable the compare commands
        With ScenarioMgr.Scenario(lscenarioMainIndex)
            If ScenarioMgr.NumScenarios > 1 And (MaxPipeIndex + MaxJctIndex) > 0 Then
                mOpenCompareScenarioTool.Enabled = True
            Else
                mOpenCompareScenarioTool.Enabled = False
            End If

            If TVW_Scenarios.SelectedNode Is Nothing Then
                mCompareScenarios.Enabled = False
            Else
                ' Comparing is off when the selected node is the scenario at
                ' ScenarioMgr.CurrentNumber. Otherwise the selected index goes into Tag for
                ' Command_ItemClicked.
                If TVW_Scenarios.SelectedNode.Name = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath Then
                    mCompareScenarios.Enabled = False
                Else
                    mCompareScenarios.Enabled = True
                    mCompareScenarios.Tag = ScenarioMgr.GetScenarioIndex(Me.TVW_Scenarios.SelectedNode.Name)
                End If
            End If
            'read-only
            If Lock.GetIsReadOnly() Then
                tsb_CreateChild.Enabled = False
                tsb_CreateChildNoOutput.Enabled = False
                TSB_MoveScenario_Down.Enabled = False
                TSB_MoveScenario_Up.Enabled = False
                mDelete.Enabled = False
                mDeleteAllChildren.Enabled = False
                mRename.Enabled = False
                mCloneWithChildren.Enabled = False
                mCloneWithoutChildren.Enabled = False
                mInsertScenarioAboveSelected.Enabled = False
                mSaveScenarioToFileWithChildren.Enabled = False
                mSaveScenarioToFileWithoutChildren.Enabled = False
                mPromote.Enabled = False
                mScenarioName.Enabled = False

            Else
                tsb_CreateChild.Enabled = True
                tsb_CreateChildNoOutput.Enabled = True
                mRename.Enabled = True
                mInsertScenarioAboveSelected.Enabled = True
                mScenarioName.Enabled = True
            End If
        End With

    End Sub
    ''' <summary>
    ''' Makes the selected node's scenario the loaded one. It stops the threaded save timers and
    ''' shows a wait message, then saves workspace edits when UpdateCurrentScenario is True. It then
    ''' loads the scenario, moves the marker image and restarts the timers. During a recovery-file
    ''' update or auto-save, with SaveStatus at or below SaveOccuredandlockcreated, it shows a
    ''' message and does nothing else.
    ''' </summary>
    Friend Sub LoadSelectedScenario(ByVal LocalTree As TreeView, ByVal UpdateCurrentScenario As Boolean)

        Dim lscenarioMainIndex As Integer
        Dim nd() As TreeNode
        If (FORMMDI.RecoveryFileUpdateInProgress = True Or FORMMDI.AutoSaveThreadInProgress = True) AndAlso
        SaveStatus <= SaveStatusEnum.SaveOccuredandlockcreated Then
            Dim temptxt As String
            If FORMMDI.RecoveryFileUpdateInProgress = True Then
                temptxt = "The Recovery file is currently being updated. Please wait until the update completes before changing Scenarios."
            Else
                temptxt = "The model is currently being auto-saved. Please wait until the save is complete before changing Scenarios."
            End If
            ShowMessage(temptxt, 0, MessageBoxIcon.Information, Me)
            Exit Sub
        End If

        If LocalTree.SelectedNode Is Nothing Then Exit Sub

        FORMMDI.StopThreadedSaveTimers()

        ' The wait form is kept in the shared FormGlobalMesssage and is closed near the end of
        ' this method.
        FormGlobalMesssage = New Cancel_Form()
        FormGlobalMesssage.ShowGenericMessage(AFTAppName, "Loading scenario. Please wait.", False)
        FormGlobalMesssage.Show()
        ' DoEvents lets the wait message paint before the load starts.
        Application.DoEvents()

        mvarCurrentScenarioPath = LocalTree.SelectedNode.FullPath()
        lscenarioMainIndex = ScenarioMgr.GetScenarioIndex(mvarCurrentScenarioPath)
        If lscenarioMainIndex = 0 Then Exit Sub

        ' With LoadFlag True, nothing is loaded; only the timers, expansion, wait message and
        ' menus are handled.
        If Not LoadFlag Then
            ' Nodes of the old workspace path lose the marker image, except the node being loaded.
            nd = Me.TVW_Scenarios.Nodes.Find(mvarWorkspaceScenarioPath, True)
            If nd.Length > 0 Then
                For Each nodeItem As TreeNode In nd
                    If Not nodeItem.Equals(LocalTree.SelectedNode) Then
                        Dim lNodeScenarioIndex As Object = ScenarioMgr.GetScenarioIndex(nodeItem.Name)
                        nodeItem.SelectedImageIndex = 1
                        nodeItem.ImageIndex = 0
                    End If
                Next
            End If

            ' This runs while CurrentPathName still names the scenario being left, so pending
            ' workspace edits are stored before the switch.
            If UpdateCurrentScenario Then
                ScenarioMgr.UpdateCurrentScenario(True, True, False)
            End If

            ScenarioMgr.CurrentPathName = mvarCurrentScenarioPath

            '******************************
            mvarWorkspaceScenarioPath = mvarCurrentScenarioPath
            '******************************

            ScenarioMgr.LoadNewScenario(mvarCurrentScenarioPath, False, False, False)


            LocalTree.SelectedNode.SelectedImageIndex = 2

            SetTreeViewSelectImages(mvarWorkspaceScenarioPath, True, True)

        End If
        FORMMDI.StartThreadedSaveTimers()
        ' The loaded node's whole subtree is expanded.
        ExpandOrCollapseNode(LocalTree.SelectedNode, False)

        FormGlobalMesssage.Close()
        ChangeMenus(FORMMDI.PrimaryWindowActive)
        Exit Sub


    End Sub

    ''' <summary>
    ''' Every BarItem in BarManager1 is routed to Command_ItemClicked here. Images are added in a
    ''' fixed order that the tree code relies on: 0 is the grey dot with white made transparent, 1
    ''' the selected icon, and 2 the workspace marker. Images 3 and 4 aren't referenced in this
    ''' form.
    ''' </summary>
    Private Sub ScenarioMgrControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bmpGrey As Bitmap = My.Resources.Small_Dot_Grey_fwdw_09
        CommonControls.SetFonts(Me)
        TVW_Scenarios.DrawMode = TreeViewDrawMode.OwnerDrawAll
        TVW_Scenarios.ShowNodeToolTips = True

        For Each myItem As BarItem In Me.BarManager1.Items
            AddHandler myItem.ItemClick, AddressOf Command_ItemClicked
        Next

        Dim bm As Bitmap = New Bitmap(FORMMenus.tb_Common_ScenarioManager.Image)
        Me.Icon = CommonControls.IconFromBitmap(bm)

        Splitter1.BackColor = FORMMenus.MDIBackColor
        TVW_Scenarios.BackColor = FORMMenus.MDIBackColorLight
        TXT_Notes.BackColor = FORMMenus.MDIBackColorLight
        bmpGrey.MakeTransparent(Color.White)
        IML_ScenarioNodes.Images.Add(bmpGrey)
        IML_ScenarioNodes.Images.Add(My.Resources.OrangeArrow_fwdw_21)
        IML_ScenarioNodes.Images.Add(My.Resources.GreenCheck_fwdw_06)
        IML_ScenarioNodes.Images.Add(My.Resources.aft16_lock)
        IML_ScenarioNodes.Images.Add(My.Resources.Sizing_16x16_Unlocked)
        TVW_Scenarios.ImageIndex = 0
        TVW_Scenarios.SelectedImageIndex = 1
    End Sub

    ''' <summary>
    ''' Draws a dark grey line along the splitter's top edge.
    ''' </summary>
    Private Sub Splitter1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Splitter1.Paint
        e.Graphics.DrawLine(Pens.DarkGray, Splitter1.ClientRectangle.Left, Splitter1.ClientRectangle.Top, Splitter1.ClientRectangle.Width, Splitter1.ClientRectangle.Top)
    End Sub

    ''' <summary>
    ''' When focus leaves with a node other than the loaded one selected, the workspace node is
    ''' selected again. That raises AfterSelect, which resets the current path to the workspace
    ''' path.
    ''' </summary>
    Private Sub ScenarioMgrControl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If mvarCurrentScenarioPath <> mvarWorkspaceScenarioPath Then
            Dim nn() As TreeNode = TVW_Scenarios.Nodes.Find(mvarWorkspaceScenarioPath, True)
            If nn.Length > 0 Then
                TVW_Scenarios.SelectedNode = nn(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the notes and stores the empty text on the selected scenario.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TXT_Notes.Text = ""
        ApplyNotes()
    End Sub

    Private Sub TXT_Notes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXT_Notes.MouseUp
        'User clicked inside the notes text area. Are we in the middle of a Workspace session and are there things selected there? If so,
        'clear the current selection and update the status bar, associated variables, and change mainmenu states.
        If FORMWorkspace.DiagramWS.Selection.Count > 0 Then
            FORMWorkspace.DiagramWS.Selection.Clear()
            FORMWorkspace.UpdateSelectionCount(True, True)
            ChangeMenus(PrimaryWindowEnum.WORKSPACE_WINDOW)
        End If
    End Sub

    ''' <summary>
    ''' GroupControl1 fills the panel and reaches one pixel past it on the left and right.
    ''' </summary>
    Private Sub AftPanel2_Resize(sender As Object, e As System.EventArgs) Handles AftPanel2.Resize
        GroupControl1.Top = 0
        GroupControl1.Left = -1
        GroupControl1.Width = AftPanel2.Width + 2
        GroupControl1.Height = AftPanel2.Height
    End Sub

    ''' <summary>
    ''' These copy items are also hooked into Command_ItemClicked, where they match none of its
    ''' branches.
    ''' </summary>
    Private Sub mCopyPath_Click(sender As Object, e As System.EventArgs) Handles mCopy.ItemClick
        With My.Computer.Clipboard
            .Clear()
            .SetText(TVW_Scenarios.SelectedNode.FullPath)
        End With
    End Sub
    Private Sub mCopyPathFile_Click(sender As Object, e As System.EventArgs) Handles mCopyFile.ItemClick
        With My.Computer.Clipboard
            .Clear()
            .SetText(ProjectName & " :: " & TVW_Scenarios.SelectedNode.FullPath)
        End With
    End Sub
    ''' <summary>
    ''' The full-path and name exports differ only in the arguments passed to
    ''' CommonControls.SaveTreeToFile.
    ''' </summary>
    Private Sub mSaveTreeFullPathToFile_Click(sender As Object, e As System.EventArgs) Handles mSaveTreeFullPathToFile.ItemClick
        CommonControls.SaveTreeToFile(TVW_Scenarios, 0, True, "Save Scenario Tree As")
    End Sub
    Private Sub mSaveTreeNameToFile_Click(sender As Object, e As System.EventArgs) Handles mSaveTreeNameToFile.ItemClick
        CommonControls.SaveTreeToFile(TVW_Scenarios, 3, False, "Save Scenario Tree As")
    End Sub

End Class
