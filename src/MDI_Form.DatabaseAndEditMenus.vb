Option Compare Text
Option Strict Off
Option Explicit On

Imports Northwoods.Go

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    'The menuindex remembers what menu is set.

    Friend Sub MNU_ArrangeRotateRight(Optional ByVal FromUndoStack As Boolean = False)
        Dim TempJctIconRotation As Drawing.RotateFlipType
        Dim TempJctIconIndex As Integer
        Dim TempColor As Drawing.Color
        Dim TempRotation As Drawing.RotateFlipType
        Dim TempIndex As Integer

        'Rotate all junctions 90 degrees right (clockwise)
        For Each i As Integer In SelectedObjs.GetSelectedJcts
            'Set rotation to the current rotation of the junction
            TempJctIconRotation = JctObj(i).IconRotation
            'If the rotation for this junction is not set, use the default for the junction type
            If TempJctIconRotation < 0 Then TempJctIconRotation = ToolboxData(JctObj(i).JctType).UserDefaultRotation
            'icon index
            TempJctIconIndex = JctObj(i).IconIndex
            If TempJctIconIndex < 0 Then TempJctIconIndex = ToolboxData(JctObj(i).JctType).UserDefaultIcon
            ' The next rotation is computed from the effective values, using the type defaults
            ' where the junction holds a negative rotation or icon index.
            JctObj(i).IconRotation = JunctionImages.GetNextRotation(JctObj(i).JctType, TempJctIconIndex, TempJctIconRotation)
            'Get the font color of the label
            TempColor = JctObj(i).WSLabelColor
            'If the Font is empty, assign the default color 
            If TempColor.IsEmpty Then TempColor = ToolboxData(JctObj(i).JctType).UserDefaultColor
            'Set TempRotation to the new rotation
            TempRotation = JctObj(i).IconRotation
            'If the rotation for this junction is not set, use the default for the junction type
            If TempRotation < 0 Then TempRotation = ToolboxData(JctObj(i).JctType).UserDefaultRotation
            'icon index
            TempIndex = JctObj(i).IconIndex
            If TempIndex < 0 Then TempIndex = ToolboxData(JctObj(i).JctType).UserDefaultIcon
            ' The new rotation, index and label colour are resolved the same way, so negative or
            ' empty values fall back to the type defaults before the icon is redrawn.
            JctObj(i).GoJunction.Image.Image = GetJunctionIcon(JctObj(i).JctType, TempIndex, TempRotation, TempColor, False)
        Next i

        ' Undo and redo replay pass True so that replaying a rotation does not record another undo
        ' action.
        If Not FromUndoStack Then
            UndoRedoManager.AddAction_RotateIcons(UndoRedoMgr.actionRotateIconDirectionEnum.actionRotateIconRight, SelectedObjs.GetSelectedJctTags, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateIconRight)
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        ' A pending erase-output state is kept; any other state becomes not saved without erasing
        ' output.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
    End Sub

    Friend Sub MNU_ArrangeScaleFlip()
        Dim AFTForm As WkspcScaleFlip_Form
        AFTForm = New WkspcScaleFlip_Form

        AFTForm.ShowDialog(Me)
        If AFTForm.DialogResult = Windows.Forms.DialogResult.OK Then
            ModelChangeEffect(-1, False, False)

            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If

    End Sub

    Friend Sub MNU_Database()
        ' Menus are rebuilt only when MenuIndex no longer matches the active window.
        If MenuIndex <> CInt(PrimaryWindowActive) Then
            PrimaryWindowTools.ChangeMenus(PrimaryWindowActive)
        End If
        'SetDrawToolsToUp below good for Output Window, Graph Results Window, Visual Report Window, Model Data Window,
        ' and for default cursor for Workspace
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            SetDrawToolsToUp()
        End If
    End Sub

    Friend Sub MNU_DatabaseAdd()
        Dim AFTError As String
        Dim ReferenceJunctionIndex As Integer

        ' The first selected junction is the reference for the new library entry.
        ReferenceJunctionIndex = SelectedObjs.GetSelectedJct(1)

        ' A Defined junction passes directly; any other must pass IsJctDefined, or the add form is
        ' never opened.
        If JctObj(ReferenceJunctionIndex).Defined Then
        Else
            If JctObj(ReferenceJunctionIndex).IsJctDefined(True, False) = False Then
                AFTError = "This junction cannot be the reference for a library junction because it is lacking required data."
                ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        End If

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim AFTForm As New DBAdd_Component_Form
        AFTForm.ShowDialog(Me)
        ' Undo is reset after the form closes, whatever its result.
        FORMWorkspace.UndoFlag = editEnum.EditNone
    End Sub

    Friend Sub MNU_DatabaseComponent()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim AFTForm As New CodeBase.LibraryMgr_Form(CodeBase.LibraryMgr_Form.LibrarySection.Junctions)
        Cursor = Windows.Forms.Cursors.WaitCursor
        AFTForm.ShowDialog()
        Cursor = Windows.Forms.Cursors.Default

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If
    End Sub

    Friend Sub MNU_DatabaseFluid()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim AFTForm As New CodeBase.LibraryMgr_Form(CodeBase.LibraryMgr_Form.LibrarySection.Fluids)
        Cursor = Windows.Forms.Cursors.WaitCursor
        AFTForm.ShowDialog()
        Cursor = Windows.Forms.Cursors.Default

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If
    End Sub

    Friend Sub MNU_DatabaseMaterial()
        Dim AFTForm As CodeBase.LibraryMgr_Form

        AFTForm = New CodeBase.LibraryMgr_Form(CodeBase.LibraryMgr_Form.LibrarySection.PipeMaterials)
        Cursor = Windows.Forms.Cursors.WaitCursor
        AFTForm.ShowDialog()
        Cursor = Windows.Forms.Cursors.Default

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If
    End Sub

    Friend Sub MNU_DatabaseReindex()
        DBCustom_Mod.RebuildIndexes()
    End Sub

    Friend Sub MNU_DatabaseReview()
        Version.DBReview()

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If
    End Sub

    Friend Sub MNU_DevFlowGroup()
    End Sub

    Friend Sub MNU_DevIndex()
        ' The flag and the toolbar check state are kept in step, and labels are redrawn so the new
        ' setting shows at once.
        MenuStatePrintIndexes = Not MenuStatePrintIndexes
        FORMMenus.TB_DEVELOPER_PRINTINDEXES.Checked = MenuStatePrintIndexes
        UpdateWorkspaceLabels(0)
    End Sub

    Friend Sub MNU_DevLegs()
        MenuStatePrintLegs = Not MenuStatePrintLegs
        FORMMenus.TB_DEVELOPER_PRINTLEGS.Checked = MenuStatePrintLegs
        UpdateWorkspaceLabels(0)
    End Sub

    Friend Sub MNU_DevLegType()
        MenuStatePrintLegTypes = Not MenuStatePrintLegTypes
        FORMMenus.TB_DEVELOPER_PRINTLEGTYPES.Checked = MenuStatePrintLegTypes
        UpdateWorkspaceLabels(0)
    End Sub

    Friend Sub MNU_Edit()

        ' Same menu check as MNU_Database, followed by resetting the draw tools for the workspace.
        If MenuIndex <> CInt(PrimaryWindowActive) Then
            PrimaryWindowTools.ChangeMenus(PrimaryWindowActive)
        End If
        'SetDrawToolsToUp below good for Output Window, Graph Results Window, Visual Report Window, Model Data Window,
        ' and for default cursor for Workspace
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            SetDrawToolsToUp()
        End If
    End Sub

    Friend Sub MNU_DevTransientDetail()
    End Sub

    Friend Sub MNU_DevTransientPrint()
    End Sub

    Friend Sub MNU_DevTransientSummary()
    End Sub

    Friend Sub MNU_EditClearInitial()
        Dim Response As System.Windows.Forms.DialogResult
        Response = ShowMessage("Are you sure you want to clear all initial guesses?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
        If Response = System.Windows.Forms.DialogResult.Yes Then
            Workspace_Mod.ClearInitial()
        End If
    End Sub

    Friend Sub MNU_EditCopy()
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                PreventGraphAnnotationConstituentObjsFromCopying()
                FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
                ' Selection bounds are saved before the copy so a later paste can use them.
                LastCopySelectionBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Copy()
                WorkspaceCopy()
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                InputEditCopy()
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                OutputEditCopy()
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                MNU_EditCopyGraphics()
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                MNU_EditCopyGraphics()
        End Select
    End Sub

    Friend Sub MNU_EditCut()

        ' With annotations selected, the junction and pipe selections are cleared, so the cut
        ' affects annotations only and the cancel check below is skipped.
        If Graphics.NumGraphAnnotationsSelected() > 0 Then
            SelectedObjs.ClearSelectedJcts()
            SelectedObjs.ClearSelectedPipes()
        End If

        If SelectedObjs.NumSelectedJcts > 0 Or SelectedObjs.NumSelectedPipes > 0 Then
            If Graphics.UserCancelCheck(False, False) Then Exit Sub
        End If

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                PreventGraphAnnotationConstituentObjsFromCopying()
                FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
                ' Bounds are saved before the cut removes the objects from the diagram.
                LastCopySelectionBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Copy()
                WorkspaceCut(True, False)
        End Select
    End Sub

    ''' <summary>
    ''' When any graph annotation is selected, junctions and pipes are dropped from the diagram
    ''' selection so only annotations are copied or cut. Otherwise the selection is left alone.
    ''' </summary>
    Private Sub PreventGraphAnnotationConstituentObjsFromCopying() 'per bug 33336: copy graph annotations with children
        If Graphics.NumGraphAnnotationsSelected() > 0 Then
            Dim ObjsToRemoveFromSelection As New List(Of GoObject)
            ' Matches are collected first and removed in a second loop, because removing items
            ' from the selection while enumerating it would invalidate the enumeration.
            For Each GoObjIter As GoObject In CType(FORMWorkspace.DiagramWS.Selection, GoCollection)
                If TypeOf GoObjIter Is AFTView_Junction Or TypeOf GoObjIter Is AFTView_Pipe Then
                    ObjsToRemoveFromSelection.Add(GoObjIter)
                End If
            Next
            For Each ObjToRem As GoObject In ObjsToRemoveFromSelection
                FORMWorkspace.DiagramWS.Selection.Remove(ObjToRem)
            Next
        End If
    End Sub

    Friend Sub MNU_EditDelete()
        Dim AreThereAnyObjectsToDelete As Boolean = False

        ' Clearing these here also leaves AreThereAnyObjectsToDelete False, so output windows are
        ' not cleared and no cancel check runs for an annotation-only delete.
        If Graphics.NumGraphAnnotationsSelected() > 0 Then
            SelectedObjs.ClearSelectedJcts()
            SelectedObjs.ClearSelectedPipes()
        End If

        If SelectedObjs.NumSelectedJcts > 0 Or SelectedObjs.NumSelectedPipes > 0 Then
            AreThereAnyObjectsToDelete = True
        End If

        Dim DeleteHiddenObjects As Boolean = False
        If SelectedObjs.AnyHiddenSelected Then
            Dim hiddenObjectsSelectedDialogResult As Integer = ShowHiddenObjectsDeleteDialog()
            Select Case hiddenObjectsSelectedDialogResult
                Case 2 'delete all selected objects
                    DeleteHiddenObjects = True
                Case 1 'delete only visible
                    'nothing to do; default
                Case 0 'cancel
                    Exit Sub 'nothing deleted
            End Select
        End If

        ' The cancel check comes after the hidden-objects choice, so cancelling that dialog
        ' returns before this prompt.
        If AreThereAnyObjectsToDelete AndAlso Graphics.UserCancelCheck(False, False) Then
            Exit Sub
        End If

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                ' Both suppression flags are set before WorkspaceDelete and cleared after it; text
                ' parameters are then reapplied once for both object types.
                SuppressApplyDisplayText = True
                If AreThereAnyObjectsToDelete Then
                    ' Output windows are cleared only when pipes or junctions are being deleted.
                    Graphics.ClearOutputWindows(False, True, False, False, False)
                End If
                SuppressClearOutput = True ' bug # 35355
                WorkspaceDelete(True, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcDelete, False, AreThereAnyObjectsToDelete, DeleteHiddenObjects)
                SuppressClearOutput = False
                SuppressApplyDisplayText = False
                LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)

            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                Graphics.VRAnnotationDelete()
        End Select


    End Sub
    ''' <summary>
    ''' Returns 0 for Cancel, 1 to delete only the visible selected objects, and 2 to delete all
    ''' selected objects including hidden ones.
    ''' </summary>
    Friend Function ShowHiddenObjectsDeleteDialog() As Integer
        Dim AFTForm As New General_RadioButtons_Form

        With AFTForm
            .Text = "Hidden Objects Selected for Deletion"
            .LBL_GeneralOptions.Text = "At least one object that is hidden by layers is selected. Choose which objects to delete, or click Cancel to do nothing."
            .ShowHelp = False
            .ShowOnlyDontShowAgain = False
            .ShowRemember = False
            .NumOptions = 2
            .OPT_GeneralOptions_Option1.Text = "Delete ONLY the selected objects that are currently VISIBLE."
            .OPT_GeneralOptions_Option2.Text = "Delete ALL of the SELECTED objects, even those that are hidden."
            ' With no visible object selected, the visible-only option is disabled and delete-all
            ' is preselected, so OK can only return 2.
            If SelectedObjs.AnyShownSelected = True Then
                .OPT_GeneralOptions_Option1.Checked = True
            Else
                .OPT_GeneralOptions_Option1.Enabled = False
                .OPT_GeneralOptions_Option2.Checked = True
            End If
            .ArrangeForm(False)

            .ShowDialog()

            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ShowHiddenObjectsDeleteDialog = If(.OPT_GeneralOptions_Option1.Checked, 1, 2)
            ElseIf .DialogResult = Windows.Forms.DialogResult.Cancel Then
                ShowHiddenObjectsDeleteDialog = 0
            Else ' should not happen
                AFTForm = Nothing
                Exit Function
            End If

        End With
    End Function
    Friend Sub MNU_EditDuplicate()
        'Copy and then paste selected items; if nothing is copied first; i.e. one duplicates the last Copy

        Dim AFTError As String

        If SelectedObjs.NumSelectedPipes > 0 Or SelectedObjs.NumSelectedJcts > 0 Then
            If Graphics.UserCancelCheck(False, False) Then Exit Sub
        End If

        ' The read-only check comes after the cancel check, so the user can answer that prompt and
        ' still be refused here.
        If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
            AFTError = "Cannot duplicate in a read-only scenario."
            ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        FORMWorkspace.DiagramWS.AFTBoundsCompute(True) 'remember the bounds in case of a later paste

        ' Duplicating is a copy followed by a prepaste with the GridSize offset, whatever offset a
        ' normal paste would use.
        WorkspaceCopy()
        PrePaste(ProcessClipStrOffsetEnum.GridSize)
    End Sub

    ''' <summary>
    ''' Global edit is refused when MaxPipeIndex is 0, which the message treats as a model with no
    ''' pipes.
    ''' </summary>
    Friend Sub MNU_EditGlobalPipes()

        'Added for request L48 Ability to do global property edits of pipe segments

        If MaxPipeIndex = 0 Then
            Dim AFTError As String
            AFTError = "Cannot open global edit because there are no pipes in the model."
            ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                Dim GlobalEdit_PipeForm As GlobalEdit_Pipe_Form
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                GlobalEdit_PipeForm = New GlobalEdit_Pipe_Form
                GlobalEdit_PipeForm.ShowDialog()
                ' Input grids are refilled and resized only while the input form is not minimized.
                If FORMInput.WindowState <> FormWindowState.Minimized Then
                    FormInputFillData()
                    SizeAllInputGrids()
                End If
                FORMWorkspace.UndoFlag = editEnum.EditNone
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                'First there is a chance that the user did not know to select the pipes, so
                'we will select the pipes for them from the sheridan grid
                Dim ListOfSelectedPipeIndices As List(Of Integer)
                'Any pipe indices selected in the input grid should be used to preselect the workspace pipes.
                ListOfSelectedPipeIndices = FORMInput.GetListOfSelectedPipeIndices()
                ' The workspace pipe selection is replaced only when the input grid has selected
                ' pipes; an empty grid selection keeps the current workspace selection.
                If ListOfSelectedPipeIndices.Count > 0 Then
                    SelectedObjs.ClearSelectedPipes()
                    For Each SelPipeIndex As Integer In ListOfSelectedPipeIndices
                        SelectedObjs.AddSelectedPipe(SelPipeIndex)
                    Next
                End If
                Dim AFTForm As New GlobalEdit_Pipe_Form
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                AFTForm.ShowDialog(Me)
                ' bug 31578: even though changes in the pipe global edit form force a reinit
                ' of the workspace objects, switching the input screen causes FormInputFillData to be called
                If FORMInput.WindowState <> FormWindowState.Minimized Then
                    FormInputFillData()
                    SizeAllInputGrids()
                End If
        End Select
    End Sub


    Friend Sub MNU_ArrangeLock()
        'When locked, it means that one cannot select or move any objects on the screen
        'Toggle Workspace_Mod.LockedFlag either on or off here

        If PrimaryWindowTools.GetLockState() = 0 Then
            PrimaryWindowTools.SetLockState(1)
        Else
            PrimaryWindowTools.SetLockState(0)
        End If

        ' CheckLock runs after the state change so it sees the new value.
        CheckLock(False)

    End Sub


    Friend Sub MNU_ArrangeNoSnap()
        'This just looks at all the selected pipes. If they're all already snapped
        'the result selection will be unsnapped.  If any are unsnapped, the result selection will be snapped.
        Dim TempSnapSelection As Boolean
        ' Any selected pipe with NoSnap False makes every selected pipe NoSnap True; only when all
        ' selected pipes already have NoSnap True do they all become False. With no pipes selected
        ' nothing changes.
        TempSnapSelection = False

        For Each p As Integer In SelectedObjs.GetSelectedPipes
            If Not PipeObj(p).NoSnap Then TempSnapSelection = True
        Next p

        'Changes to snapping status 
        For Each i As Integer In New System.Collections.Generic.List(Of Integer)(SelectedObjs.GetSelectedPipes)
            PipeObj(i).NoSnap = TempSnapSelection
            PipeObj(i).GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetSnapToGrid)
        Next i
    End Sub

    ''' <summary>
    ''' Unless the clipboard text equals the clipstring of the existing prepaste object, the
    ''' clipboard is pasted into the diagram and cut again before the prepaste object is shown.
    ''' </summary>
    Public Sub PrePaste(ByVal offset As ProcessClipStrOffsetEnum)

        Dim ClipboardTextDupCheck As String
        ClipboardTextDupCheck = My.Computer.Clipboard.GetText

        ' With no prepaste object yet, the clipboard text is not compared.
        If WorkspacePrePasteObject Is Nothing Then
            WorkspacePasteCopy(FORMWorkspace.DiagramWS, ProcessClipStrOffsetEnum.GridSize, 0)
            FORMWorkspace.DiagramWS.AFTBoundsCompute(True) 'bug # 34265 -- since did not change selection, need to force update of selected bounds from current soon-to-be-reverted selection
            LastCopySelectionBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Copy()
            WorkspaceCut(False, False) 'Clipboard our text was lost in the cut, a new copy must be in the clipboard
        ElseIf (ClipboardTextDupCheck = WorkspacePrePasteObject.clipstring) Then
            'we are probably paste command that issued the call so do nothing
        Else
            WorkspacePasteCopy(FORMWorkspace.DiagramWS, ProcessClipStrOffsetEnum.GridSize, 0)
            FORMWorkspace.DiagramWS.AFTBoundsCompute(True) 'bug # 34265 -- since did not change selection, need to force update of selected bounds from current soon-to-be-reverted selection
            LastCopySelectionBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Copy()
            WorkspaceCut(False, False) 'Clipboard our text was lost in the cut, a new copy must be in the clipboard
        End If

        SetForPrePaste(True)

        ' Removing first keeps the document from holding the same prepaste object twice.
        If FORMWorkspace.DiagramWS.Document.Contains(WorkspacePrePasteObject) Then
            'bug # 34397 -- have ghost paste object so remove and re add it
            FORMWorkspace.DiagramWS.Document.Remove(WorkspacePrePasteObject)
        End If
        FORMWorkspace.DiagramWS.Document.Add(WorkspacePrePasteObject) 'This is needed to handle tab switching while the paste is still happening. Without it, the Prepaste ActivePrePasteObject Null Errors happen.
        ' Offset is assigned before SetPosition and TryPaste run.
        WorkspacePrePasteObject.Offset = offset
        WorkspacePrePasteObject.SetPosition()  'This reposition the icons between cut and pre-paste
        WorkspacePrePasteObject.TryPaste()
    End Sub

    Friend Sub MNU_EditPaste(ByVal offset As ProcessClipStrOffsetEnum)

        Dim AFTError As String
        If SelectedObjs.NumSelectedPipes > 0 Or SelectedObjs.NumSelectedJcts > 0 Then
            If Graphics.UserCancelCheck(False, False) Then Exit Sub
        End If

        If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
            AFTError = "Cannot paste in a read-only scenario."
            ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                PrePaste(offset)
        End Select
    End Sub

    Friend Sub MNU_EditRenumber()

        ' At least one selected pipe or junction is required.
        If SelectedObjs.NumSelectedPipes + SelectedObjs.NumSelectedJcts = 0 Then
            Dim AFTError As String

            AFTError = "No pipes or junctions are selected. Cannot renumber."
            ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        ' The warning is shown only when ScenarioMgr.CurrentNumber exceeds 1; a False result
        ' abandons the renumber.
        If ScenarioMgr.CurrentNumber > 1 Then
            If Not RenumberWarning() Then Exit Sub
        End If

        Dim AFTForm2 As Renumber_Form
        AFTForm2 = New Renumber_Form
        AFTForm2.ShowDialog(Me)
        ' Labels are refreshed for both object types after the dialog, whatever its result.
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
    End Sub

    Friend Sub MNU_ArrangeReverse()
        'reverse all pipes

        Dim UserCancel As Boolean

        UserCancel = False

        'Do any CheckForGoCanceled needed.
        If Graphics.UserCancelCheck(UserCancel, False) Then Exit Sub

        Workspace_Mod.ReverseFlow(False)


    End Sub

    Friend Sub MNU_EditSelectAll()
        'Select all objects in the workspace.

        Select Case PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                FORMWorkspace.DiagramWS.Selection.Clear()
                FORMWorkspace.DiagramWS.AFTSelectAll()
                FORMWorkspace.UpdateSelectionCount(True, True)
        End Select
    End Sub


    Friend Sub MNU_EditSelectJcts()
        'Select all the junctions in the model.

        SelectLegItems(2)

    End Sub

    Friend Sub MNU_EditSelectObjects()
        'Select all the objects in the model
        SelectLegItems(0)
    End Sub

    Friend Sub MNU_EditSelectObjEnds()
        'Select all the rip and continue objects
        SelectLegItems(3)
    End Sub

    Friend Sub MNU_EditSelectPipes()
        'Select all pipes
        SelectLegItems(1)

    End Sub

    Friend Sub MNU_EditSelectShortestPath(ByVal SrcJctTag As Integer, ByVal DestJctTag As Integer)
        'use actual DirectionOfTravel to select shortest path from source to dest
        ' bug # 32168
        WorkspaceComparer.SelectShortestPathPipesFromSourceToDest(SrcJctTag, DestJctTag, False)

        ' No selected pipes after the search is taken as no path in the direction of flow; the
        ' user may retry with source and destination swapped.
        If SelectedObjs.NumSelectedPipes = 0 Then
            Dim Response As DialogResult
            Response = ShowMessage("Junction " & DestJctTag & " is not reachable via junction " &
                                   SrcJctTag & " in the direction of flow, so no path can be selected." & vbNewLine &
        "Would you like to try the opposite direction " & AddParen("J" & DestJctTag & " to J" & SrcJctTag, False) & "?", MessageBoxButtons.YesNo, MessageBoxIcon.Information, Nothing)

            If Response = Windows.Forms.DialogResult.Yes Then
                WorkspaceComparer.SelectShortestPathPipesFromSourceToDest(DestJctTag, SrcJctTag, False)
                ' The swapped search is checked the same way; a second failure only shows a
                ' message.
                If SelectedObjs.NumSelectedPipes = 0 Then
                    Dim AFTError As String = "Junction " & SrcJctTag & " is not reachable via junction " & DestJctTag & " in the direction of flow, " &
                        "so no path can be selected."
                    ShowMessage(AFTError, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing)
                End If
            End If

        End If
    End Sub

End Class
