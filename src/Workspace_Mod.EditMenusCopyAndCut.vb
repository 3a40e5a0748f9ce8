' Keeps the workspace Edit, Arrange and context toolbar items enabled or disabled to match the
' selection, clipboard text, workspace window state, demo type and read-only scenario, and
' rebuilds the undo/redo dropdowns from the undo manager's stored action sets. It also inserts or
' removes vertices on the selected pipes, recording each change with UndoRedoManager unless the
' call is an undo replay. Copy and cut turn the selection into text with BuildClipString, put it
' on the system clipboard and stage a pre-paste object. Shared state is the module-level selection
' (SelectedObjs), PipeObj, UndoRedoManager and WorkspacePrePasteObject; cut must build its clip
' string before WorkspaceDelete removes the objects.
Imports DevExpress.XtraBars

Partial Module Workspace_Mod
#Region "Methods"
    ''' <summary>
    ''' The selection-based enabling comes first and the demo/read-only block comes last, so the
    ''' later block always wins; keep that order when adding items.
    ''' </summary>
    Friend Sub UpdateEditMenus()
        ' In EXE_Mode a failing statement is skipped and the remaining menu assignments still run;
        ' outside it errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        With FORMMDI
            Select Case FORMMDI.PrimaryWindowActive
                Case PrimaryWindowEnum.WORKSPACE_WINDOW
                    ' The caption is reset to the localized Duplicate string in all three
                    ' branches, so it never keeps text left by another state.
                    If FORMWorkspace.RedoFlag And FORMWorkspace.UndoFlag = editEnum.EditDuplicate Or Not SelectedObjs.AnySelected Then
                        FORMMenus.tb_Edit_Duplicate.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Dupl&icate")
                        FORMMenus.tb_Edit_Duplicate.Enabled = False
                        FORMMenus.tb_P_Duplicate.Enabled = False
                        FORMMenus.tb_Workspace_Duplicate.Enabled = False
                        FORMMenus.tb_Edit_DuplicateSpecial.Enabled = False
                    Else
                        ' Reached only when the first test fails; nothing selected still leaves
                        ' all four duplicate items disabled.
                        If SelectedObjs.AnySelected Then
                            FORMMenus.tb_Edit_Duplicate.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Dupl&icate")
                            FORMMenus.tb_Edit_Duplicate.Enabled = True
                            FORMMenus.tb_P_Duplicate.Enabled = True
                            FORMMenus.tb_Workspace_Duplicate.Enabled = True
                            FORMMenus.tb_Edit_DuplicateSpecial.Enabled = True
                        Else
                            FORMMenus.tb_Edit_Duplicate.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Dupl&icate")
                            FORMMenus.tb_Edit_Duplicate.Enabled = False
                            FORMMenus.tb_P_Duplicate.Enabled = False
                            FORMMenus.tb_Workspace_Duplicate.Enabled = False
                            FORMMenus.tb_Edit_DuplicateSpecial.Enabled = False
                        End If
                    End If
                    ' DemoType 3 or 4, or an active scenario whose ReadOnlyScenarioFlag is
                    ' nonzero, disables duplication regardless of selection; the Nothing checks
                    ' cover a missing manager or no active scenario.
                    If DemoType = 3 Or DemoType = 4 Or (ScenarioMgr Is Nothing = False AndAlso ScenarioMgr.ActiveScenario Is Nothing = False AndAlso ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag <> 0) Then
                        FORMMenus.tb_Edit_Duplicate.Enabled = False
                        FORMMenus.tb_P_Duplicate.Enabled = False
                        FORMMenus.tb_Workspace_Duplicate.Enabled = False
                        FORMMenus.tb_Edit_DuplicateSpecial.Enabled = False
                    End If
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                    ' In the model data window Copy follows the last active input control:
                    ' disabled when none is recorded, enabled for a grid, a list box or any other
                    ' control.
                    If FORMInput.ActiveControlLast Is Nothing Then
                        FORMMenus.tb_Edit_Copy.Enabled = False
                    Else
                        If TypeOf (FORMInput.ActiveControlLast) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                            FORMMenus.tb_Edit_Copy.Enabled = True
                        Else
                            If TypeOf (FORMInput.ActiveControlLast) Is RENVEVIAListBox Or TypeOf (FORMInput.ActiveControlLast) Is RENVEVIACheckedListBox Then
                                FORMMenus.tb_Edit_Copy.Enabled = True
                            Else
                                FORMMenus.tb_Edit_Copy.Enabled = True
                            End If
                        End If
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds one undo and one redo dropdown for a stack archetype, one button per stored action
    ''' set. Each button's UserData is its 1-based position, e.g. three undo sets named A, B, C give
    ''' buttons A=1, B=2, C=3. Sizing stacks route clicks to FORMSizingPanel, workspace stacks to
    ''' MDI_Form; any other archetype gets buttons with no click handler.
    ''' </summary>
    Friend Sub LoadUndoRedoMenus(ByVal UndoButton As AFTBarButtonItem,
                                          ByVal UndoMenu As PopupMenu,
                                          ByVal RedoButton As AFTBarButtonItem,
                                          ByVal RedoMenu As PopupMenu,
                                          ByVal StackArchetype As UndoRedoMgr.actionListArchetypeEnum)

        Dim Count As Integer
        Dim Names As List(Of String)
        Dim Button As AFTBarButtonItem

        If UndoRedoManager.NumUndoSets(StackArchetype) > 0 Then
            UndoButton.Enabled = True
            With UndoMenu
                ' Both possible handlers are detached from the old buttons before ClearLinks;
                ' RemoveHandler for a handler that was never attached does nothing in VB, so
                ' trying both is harmless.
                For Count = 0 To UndoMenu.ItemLinks.Count - 1
                    RemoveHandler UndoMenu.ItemLinks.Item(Count).Item.ItemClick, AddressOf FORMSizingPanel.MNU_Undo_SubItemClick
                    RemoveHandler UndoMenu.ItemLinks.Item(Count).Item.ItemClick, AddressOf MDI_Form.MNU_EditUndo_SubItemClick
                Next

                .ClearLinks()
                ' Names is zero-based while the loop counts from 1, hence Names.Item(Count - 1)
                ' below.
                Names = UndoRedoManager.GetAllActionSetsText(StackArchetype, UndoRedoMgr.actionListEnum.actionListUndo)
                For Count = 1 To UndoRedoManager.NumUndoSets(StackArchetype)
                    Button = New AFTBarButtonItem
                    Button.Text = Names.Item(Count - 1)
                    ' UserData gives the click handler the button's position in the list.
                    Button.UserData = Count
                    If StackArchetype = UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing Then AddHandler Button.ItemClick, AddressOf FORMSizingPanel.MNU_Undo_SubItemClick
                    If StackArchetype = UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace Then AddHandler Button.ItemClick, AddressOf MDI_Form.MNU_EditUndo_SubItemClick
                    .AddItem(Button)
                Next
            End With
        Else
            UndoButton.Enabled = False
            UndoMenu.ClearLinks()
        End If

        ' Redo mirrors the undo block using the redo count and actionListRedo names.
        If UndoRedoManager.NumRedoSets(StackArchetype) > 0 Then
            RedoButton.Enabled = True
            With RedoMenu
                For Count = 0 To RedoMenu.ItemLinks.Count - 1
                    RemoveHandler RedoMenu.ItemLinks.Item(Count).Item.ItemClick, AddressOf FORMSizingPanel.MNU_Redo_SubItemClick
                    RemoveHandler RedoMenu.ItemLinks.Item(Count).Item.ItemClick, AddressOf MDI_Form.MNU_EditRedo_SubItemClick
                Next
                .ClearLinks()
                Names = UndoRedoManager.GetAllActionSetsText(StackArchetype, UndoRedoMgr.actionListEnum.actionListRedo)
                For Count = 1 To UndoRedoManager.NumRedoSets(StackArchetype)
                    Button = New AFTBarButtonItem
                    Button.Text = Names.Item(Count - 1)
                    Button.UserData = Count
                    If StackArchetype = UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing Then AddHandler Button.ItemClick, AddressOf FORMSizingPanel.MNU_Redo_SubItemClick
                    If StackArchetype = UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace Then AddHandler Button.ItemClick, AddressOf MDI_Form.MNU_EditRedo_SubItemClick
                    .AddItem(Button)
                Next
            End With
        Else
            RedoButton.Enabled = False
            RedoMenu.ClearLinks()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes paste, cut, copy, delete, reverse, lock, special-condition and segment items from
    ''' selection and clipboard, then applies items common to both windows and finally the Lock
    ''' read-only state, which runs last and overrides earlier settings.
    ''' </summary>
    Friend Sub UpdateStaticEditMenus()
        If EXE_Mode Then On Error Resume Next
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                ' A minimized workspace or a clipboard without text disables paste outright.
                If My.Computer.Clipboard.ContainsText = False Or FORMWorkspace.WindowState = FormWindowState.Minimized Then
                    FORMMenus.tb_Edit_Paste.Enabled = False
                    FORMMenus.tb_Workspace_Paste.Enabled = False
                Else
                    ' Only clipboard text beginning with "NumberOfPipes" enables paste; any other
                    ' text leaves paste off.
                    If Clipboard.GetText.StartsWith("NumberOfPipes") Then
                        FORMMenus.tb_Edit_Paste.Enabled = True
                        FORMMenus.tb_Workspace_Paste.Enabled = True
                    Else
                        FORMMenus.tb_Edit_Paste.Enabled = False
                        FORMMenus.tb_Workspace_Paste.Enabled = False
                    End If
                End If
                If SelectedObjs.AnySelected = False Or FORMWorkspace.WindowState = FormWindowState.Minimized Then
                    FORMMenus.tb_Edit_Cut.Enabled = False
                    FORMMenus.tb_Workspace_Cut.Enabled = False
                    FORMMenus.tb_Edit_Copy.Enabled = False
                    FORMMenus.tb_Workspace_Copy.Enabled = False
                    FORMMenus.tb_Edit_Delete.Enabled = False
                    FORMMenus.tb_Workspace_Delete.Enabled = False
                Else
                    FORMMenus.tb_Edit_Cut.Enabled = True
                    FORMMenus.tb_Workspace_Cut.Enabled = True
                    FORMMenus.tb_Edit_Copy.Enabled = True
                    FORMMenus.tb_Workspace_Copy.Enabled = True
                    FORMMenus.tb_Edit_Delete.Enabled = True
                    FORMMenus.tb_Workspace_Delete.Enabled = True
                End If
                ' Reverse direction needs at least one selected pipe; junctions or annotations
                ' alone do not count.
                If SelectedObjs.NumSelectedPipes() > 0 And FORMWorkspace.WindowState <> FormWindowState.Minimized Then
                    FORMMenus.tb_Arrange_ReverseDirection.Enabled = True
                    FORMMenus.tb_Workspace_Reverse.Enabled = True
                Else
                    FORMMenus.tb_Arrange_ReverseDirection.Enabled = False
                    FORMMenus.tb_Workspace_Reverse.Enabled = False
                End If
                ' With a selection GenerateSpecialConditionMenuItems sets these items; the lock
                ' items it may touch are decided again by the next block.
                If SelectedObjs.AnySelected() = True And FORMWorkspace.WindowState <> FormWindowState.Minimized Then
                    FORMMDI.GenerateSpecialConditionMenuItems()
                Else
                    FORMMenus.tb_Arrange_lock.Enabled = False
                    FORMMenus.tb_Workspace_lock.Enabled = False
                    FORMMenus.TB_Button_SpecialConditions.Enabled = False
                End If
                ' Lock items need a selection, a visible workspace and an active scenario that is
                ' not read-only; no active scenario disables them.
                If SelectedObjs.AnySelected() = True And FORMWorkspace.WindowState <> FormWindowState.Minimized And (ScenarioMgr.ActiveScenario IsNot Nothing AndAlso Not ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag) Then
                    FORMMenus.tb_Arrange_lock.Enabled = True
                    FORMMenus.tb_Workspace_lock.Enabled = True
                Else
                    FORMMenus.tb_Arrange_lock.Enabled = False
                    FORMMenus.tb_Workspace_lock.Enabled = False
                End If
                ' The segments submenu requires a pipe-only selection: at least one pipe, no
                ' junctions and no annotations; window state is not checked here.
                If SelectedObjs.NumSelectedPipes >= 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then
                    FORMMenus.ts_sm_Arrange_Segments.Enabled = True
                Else
                    FORMMenus.ts_sm_Arrange_Segments.Enabled = False
                End If
                ' Demo or read-only override runs after the selection logic so it disables items
                ' enabled above; a read-only scenario additionally disables global edits, joining,
                ' renumbering, splitting and the workspace cut, paste and delete items.
                If DemoType = 3 Or DemoType = 4 Or (ScenarioMgr.ActiveScenario IsNot Nothing AndAlso ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag <> 0) Then
                    FORMMenus.tb_Edit_Cut.Enabled = False
                    FORMMenus.tb_Edit_Copy.Enabled = False
                    FORMMenus.tb_Edit_Paste.Enabled = False
                    FORMMenus.tb_Edit_Delete.Enabled = False
                    FORMMenus.tb_Edit_Duplicate.Enabled = False
                    FORMMenus.tb_P_Duplicate.Enabled = False
                    FORMMenus.tb_Edit_DuplicateSpecial.Enabled = False
                    If ScenarioMgr.ActiveScenario IsNot Nothing AndAlso ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag <> 0 Then
                        FORMMenus.tb_Edit_GlobalPipeEdit.Enabled = False
                        FORMMenus.ts_sm_Edit_Global_Junction.Enabled = False
                        FORMMenus.TB_Edit_JoinSelectedPipes.Enabled = False
                        FORMMenus.ts_sm_Renumber.Enabled = False
                        FORMMenus.BTN_SplitPipeIntermediateElev.Enabled = False
                        FORMMenus.ts_Edit_Global.Enabled = False
                        FORMMenus.tb_Workspace_Cut.Enabled = False
                        FORMMenus.tb_Workspace_Paste.Enabled = False
                        FORMMenus.tb_Workspace_Delete.Enabled = False
                    End If
                End If

            ' The model data window changes nothing here and only gets the common settings below.
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
        End Select
        ' Segment-pipe manager items are enabled unconditionally for either window.
        FORMMenus.TB_ARRANGE_SEGMENTPIPE_MANAGER.Enabled = True
        FORMMenus.TB_ARRANGE_SEGMENTPIPE_ADD.Enabled = True
        FORMMenus.TB_ARRANGE_SEGMENTPIPE_REMOVE.Enabled = True
        FORMMenus.TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Enabled = True
        ' A read-only Lock disables arrangement and view tools, overriding the segments submenu
        ' and workspace lock set earlier; only AutoRotateIcon is re-enabled otherwise, the rest
        ' keep their prior state.
        If Lock.GetIsReadOnly = True Then
            FORMMenus.tb_Workspace_lock.Enabled = False
            FORMMenus.tb_Arrange_RotateIconLeft.Enabled = False
            FORMMenus.tb_Arrange_RotateIconRight.Enabled = False
            FORMMenus.ts_sm_Arrange_Segments.Enabled = False
            FORMMenus.ts_sm_Edit_Flow_Path.Enabled = False
            FORMMenus.ts_Align.Enabled = False
            FORMMenus.tb_Ws_FontDecrease.Enabled = False
            FORMMenus.tb_Ws_FontIncrease.Enabled = False
            FORMMenus.tb_Workspace_LastView.Enabled = False
            FORMMenus.tb_P_CustomIcon.Enabled = False
            FORMMenus.tb_P_AutoRotateIcon.Enabled = False
            FORMMenus.ts_P_Arrange_Segments.Enabled = False
            FORMMenus.ts_P_Arrange_Objects.Enabled = False
        Else
            FORMMenus.tb_P_AutoRotateIcon.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Action's sign picks the edit: positive inserts at index Action, or a corner point when
    ''' corner is not None; zero removes all intermediate segments; negative removes segment
    ''' Abs(Action), e.g. -2 removes segment 2. OriginalActionSetType lets another operation own the
    ''' undo set.
    ''' </summary>
    Friend Sub SegmentPipes(ByRef Action As Integer,
                                    ByVal vw As Northwoods.Go.GoView,
                                    ByVal corner As SegmentCornerEnum,
                                    Optional ByVal FromUndo As Boolean = False,
                                    Optional ByVal OriginalActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex)

        Dim count As Integer
        Dim i As Integer
        Dim numsegs As Integer
        ' A snapshot array is used because the loop removes and re-adds each pipe in the
        ' selection, which would disturb the collection while it is being walked.
        Dim PipeIndexes(SelectedObjs.NumSelectedPipes - 1) As Integer 'get array of selected pipes
        SelectedObjs.GetSelectedPipes.CopyTo(PipeIndexes)
        For count = 0 To PipeIndexes.Length - 1
            i = PipeIndexes(count)
            ' Removal on a pipe with only its two end vertices is skipped; insertion still
            ' proceeds.
            If Action <= 0 And PipeObj(i).NumVerticies <= 2 Then Continue For

            ' Captured before the edit so the undo record holds the prior count, e.g. a pipe with
            ' 4 vertices records 2.
            numsegs = PipeObj(i).NumVerticies - 2
            If Action = 0 Then
                PipeObj(i).GoPipe.RemoveSegmentsAll(vw)
            End If
            If Action > 0 Then
                If corner = SegmentCornerEnum.None Then
                    PipeObj(i).GoPipe.InsertPoint(Action, vw)
                Else
                    PipeObj(i).GoPipe.InsertCornerPoint(vw, corner, SegmentCornerOpposite.SameAsCorner)
                End If
            End If
            If Action < 0 Then
                PipeObj(i).GoPipe.RemoveSegment(Math.Abs(Action), vw)
            End If
            ' After the geometry change, the pipe is snapped to the grid, selection handles are
            ' rebuilt for the new vertices and the label is returned to its default place and
            ' redrawn.
            PipeObj(i).GoPipe.AFTSnapToGrid(vw, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
            PipeObj(i).GoPipe.RealLink.AddSelectionHandles(vw.Selection, PipeObj(i).GoPipe)
            PipeObj(i).WSLabelDefaultLocation = True
            PipeObj(i).UpdateLabel(True)

            ' Undo replays skip recording so replaying does not push new actions.
            If FromUndo = False Then
                UndoRedoManager.AddAction_PipeSegmentsChanged(PipeObj(i).Number, Action, corner, numsegs, OriginalActionSetType, OriginalActionSetType = UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex) 'finalize actionset only if called from Insert/Remove vertex
                ' A foreign operation keeps its own set type; otherwise the set is labelled by
                ' Action's sign, with zero counting as a removal.
                If OriginalActionSetType <> UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex Then
                    UndoRedoManager.SetActionSetType(OriginalActionSetType)
                Else
                    UndoRedoManager.SetActionSetType(If(Action > 0, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeRemoveVertex))
                End If
            End If
            ' Removing and re-adding refreshes the pipe's selection entry after its vertices
            ' changed.
            SelectedObjs.RemoveSelectedPipe(i)
            SelectedObjs.AddSelectedPipe(i)
        Next
        ' The set is finalized once after all pipes only for a vertex-edit origin; other origins
        ' leave the set open here.
        If FromUndo = False And OriginalActionSetType = UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex Then
            UndoRedoManager.FinalizeUndoSet(False)
        End If
    End Sub

    ''' <summary>
    ''' Any earlier pre-paste object is taken out of the diagram first, then a new one is built from
    ''' the current diagram selection and given the clip string.
    ''' </summary>
    Public Sub SetupPrePaste(ByVal clipstring As String)

        If WorkspacePrePasteObject Is Nothing = False Then
            If FORMWorkspace.DiagramWS.Document.Contains(WorkspacePrePasteObject) Then
                FORMWorkspace.DiagramWS.Document.Remove(WorkspacePrePasteObject)
                WorkspacePrePasteObject = Nothing
            End If
        End If
        WorkspacePrePasteObject = New RENVEVIAView_PrePaste(FORMWorkspace.DiagramWS.Selection)
        WorkspacePrePasteObject.clipstring = clipstring
    End Sub

    ''' <summary>
    ''' BuildClipString fills ClipString and Action; a nonzero Action aborts with the cursor
    ''' restored and nothing written to the clipboard.
    ''' </summary>
    Friend Sub WorkspaceCopy()
        Dim ClipString As String
        Dim Action As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call BuildClipString(ClipString, Action)
        If Action <> 0 Then
            ClipString = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' Error skipping in EXE_Mode covers only the clipboard and state updates, not
        ' BuildClipString.
        If EXE_Mode Then On Error Resume Next
        SetupPrePaste(clipstring:=ClipString)
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(ClipString)
        FORMWorkspace.UndoString = ClipString
        ' UndoFlag marks the last edit as a copy; UpdateEditMenus reads UndoFlag when deciding on
        ' Duplicate.
        FORMWorkspace.UndoFlag = editEnum.EditCopy
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Same serialization as copy, but the clipboard is written before the pre-paste object is
    ''' staged, and the selection is then deleted under actionSetCut so the removal is undone as a
    ''' cut.
    ''' </summary>
    Public Sub WorkspaceCut(Optional prompt As Boolean = True, Optional DupeSpcl As Boolean = False)
        Dim ClipString As String
        Dim Action As Integer
        Dim uaa As String
        Dim DeleteHiddenObjects As Boolean = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Call BuildClipString(ClipString, Action)
        If Action <> 0 Then
            ClipString = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(ClipString)
        SetupPrePaste(clipstring:=ClipString)
        FORMWorkspace.UndoString = ClipString
        ' The clip string and pre-paste object must exist before this call removes the selected
        ' objects; prompt and DupeSpcl are passed through and hidden objects are deleted too.
        WorkspaceDelete(prompt, False, UndoRedoMgr.ActionSetTypeEnum.actionSetCut, DupeSpcl, True, DeleteHiddenObjects)
        FORMWorkspace.UndoFlag = editEnum.EditCut
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region
End Module
