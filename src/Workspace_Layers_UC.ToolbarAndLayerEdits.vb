' Keeps the layer tree's toolbar and the underlying layer rows in step with what the user does in
' the tree. EnableToolbarItems recomputes button states and icons from the focused node, the layer
' visibility and editability flags, and the read-only lock. It is called again after the
' visibility checkbox posts its value. Cell edits write straight into the Layer table and call
' AcceptChanges, which makes each new value the committed one. The recursive helpers walk a node's
' subtree and keep every layer-set snapshot consistent when layers are deleted or duplicated.
Imports System.Data.SqlClient
Imports System.Drawing.Design
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports Northwoods.Go

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Rebuilds toolbar state from scratch on every call: everything is disabled, then commands are
    ''' re-enabled by the focused node's depth and position, and finally the read-only lock
    ''' overrides the result.
    ''' </summary>
    Public Sub EnableToolbarItems()

        'Disable all commands first
        bbl_CollapseExpandLayers.Enabled = False
        bbl_CollapseTree.Enabled = False
        bbl_DeleteLayer.Enabled = False
        bbl_DuplicateLayer.Enabled = False
        bbl_EditLayer.Enabled = False
        bbl_MoveLayerDown.Enabled = False
        bbl_MoveLayerUp.Enabled = False
        bbl_NewLayer.Enabled = False
        bbl_RenameLayer.Enabled = False
        bbl_Settings.Enabled = False
        bbl_ShowAllPipesAndJunctions.Enabled = False
        bbl_ShowHideLayer.Enabled = False


        ' enable anything at in this state....
        bbl_NewLayer.Enabled = True

        'Expand Collapse
        bbl_CollapseExpandLayers.Enabled = True
        bbl_CollapseTree.Enabled = True

        ' With no focused node the level is -1. Like level 0 (the category headings), it leaves
        ' only New Layer and the expand/collapse commands enabled.
        Select Case If(TreeList_Layer.FocusedNode Is Nothing, -1, TreeList_Layer.FocusedNode.Level)

            Case Is > 0     'Layers: the category headings are the level-0 rows (Initialize)
                ' Layers under the first category can always be deleted or edited. Under any other
                ' category, these are refused when GetNumStandardLayers reports one or fewer, so
                ' the last standard layer cannot be removed.
                bbl_RenameLayer.Enabled = True

                'We don't allow deleting the last standard layer
                If TreeList_Layer.FocusedNode.ParentNode Is TreeList_Layer.Nodes.Item(0) Then
                    bbl_DeleteLayer.Enabled = True
                    bbl_EditLayer.Enabled = True
                Else
                    If GetNumStandardLayers() > 1 Then
                        bbl_DeleteLayer.Enabled = True
                        bbl_EditLayer.Enabled = True
                    Else
                        bbl_DeleteLayer.Enabled = False
                        bbl_EditLayer.Enabled = False
                    End If
                End If


                bbl_DuplicateLayer.Enabled = True
                bbl_Settings.Enabled = True

                bbl_MoveLayerDown.Enabled = True
                bbl_MoveLayerUp.Enabled = True

                ' Moving is limited to the node's own siblings. The first child cannot move up and
                ' the last cannot move down; an only child can do neither.
                If TreeList_Layer.FocusedNode Is TreeList_Layer.FocusedNode.ParentNode.Nodes.FirstNode Then
                    bbl_MoveLayerUp.Enabled = False
                End If

                If TreeList_Layer.FocusedNode Is TreeList_Layer.FocusedNode.ParentNode.Nodes.LastNode Then
                    bbl_MoveLayerDown.Enabled = False
                End If

                ''Edge case;
                If (TreeList_Layer.FocusedNode Is TreeList_Layer.FocusedNode.ParentNode.Nodes.LastNode) And (TreeList_Layer.FocusedNode.ParentNode Is TreeList_Layer.Nodes(1)) Then
                End If

                If (TreeList_Layer.FocusedNode.NextNode Is TreeList_Layer.FocusedNode.ParentNode.Nodes.LastNode) And (TreeList_Layer.FocusedNode.ParentNode Is TreeList_Layer.Nodes(1)) Then
                End If

                bbl_ShowHideLayer.Enabled = True

            Case 1          'Top-level folders

            Case 2          'Sub-folders and standard layers

        End Select

        ' Icons are swapped only when the image collection is loaded. While NodesLoading is set,
        ' the "none" images (8 and 10) are always chosen.
        If Not ImageCollection1 Is Nothing Then
            If ImageCollection1.Images.Count > 0 Then
                If Not NodesLoading AndAlso IsAnyStandardLayerVisible() Then
                    bbl_ShowHideLayer.ImageOptions.Image = ImageCollection1.Images.Item(7)
                Else
                    bbl_ShowHideLayer.ImageOptions.Image = ImageCollection1.Images.Item(8)
                End If
                If Not NodesLoading AndAlso IsAnyStandardLayerEditable() Then
                    bbl_EditLayer.ImageOptions.Image = ImageCollection1.Images.Item(9)
                Else
                    bbl_EditLayer.ImageOptions.Image = ImageCollection1.Images.Item(10)
                End If

            End If
        End If

        ' Visibility and editability toggles and tree expand/collapse are not touched here, so
        ' they stay available even when the model is read-only.
        If ComponentData.Lock.GetIsReadOnly Then
            bbl_NewStandardLayer.Enabled = False
            bbl_NewLayer.Enabled = False
            bbl_NewQuickLayer.Enabled = False
            bbl_LoadLayers.Enabled = False
            bbl_SaveLayers.Enabled = False
            bbl_DeleteLayer.Enabled = False
            bbl_RenameLayer.Enabled = False
            bbl_GlobalLayerSettings.Enabled = False
            bbl_MoveLayerDown.Enabled = False
            bbl_MoveLayerUp.Enabled = False
            bbl_Settings.Enabled = False
            bbl_DuplicateLayer.Enabled = False

        Else
            bbl_LoadLayers.Enabled = True
            bbl_SaveLayers.Enabled = True
            bbl_GlobalLayerSettings.Enabled = True
        End If
    End Sub

    ' Layer node has been modified
    Private Sub TreeListLayer_CellValueChanged(sender As Object, e As XtraTreeList.CellValueChangedEventArgs) Handles TreeList_Layer.CellValueChanged


        ' Edits that happen while nodes are being loaded are ignored here, and they also skip the
        ' saved-flag update at the end. The row is looked up by the ID stored in the node's
        ' LayerID cell.
        If Not NodesLoading Then
            Dim newLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(e.Node.GetValue(cl_LayerID)))

            'Editing node values is not allowed.  Values are set here, and not saved until the user clicks save.
            Select Case e.Column.Name

                Case cl_Layer.Name

                Case cl_LayerCategory.Name


                Case cl_LayerEditable.Name
                    ' Only standard layers and folders carry an editable flag; for any other
                    ' category the change is dropped with no row update and no saved-flag change.
                    If newLayerRow.LayerCategory <> LayerCategoryEnum.Standard And newLayerRow.LayerCategory <> LayerCategoryEnum.Folder Then
                        Return
                    End If


                    ' Pencil icon 1 marks an editable node and icon 3 a locked one. The same icon
                    ' 3 is used when a layer is hidden.
                    If e.Value = True Then
                        newLayerRow.LayerEditable = True
                        SetNodePencilIcon(e.Node, 1)
                    ElseIf e.Value = False Then
                        newLayerRow.LayerEditable = False
                        SetNodePencilIcon(e.Node, 3)
                    End If

                    ' A folder pushes its editable flag only to its direct children. This differs
                    ' from visibility, which recurses through the whole subtree.
                    If newLayerRow.LayerCategory = LayerCategoryEnum.Folder Then
                        For Each item As TreeListNode In e.Node.Nodes
                            Dim tempLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(item.GetValue(cl_LayerID)))
                            item.SetValue(cl_LayerEditable, newLayerRow.LayerEditable)

                            tempLayerRow.LayerEditable = newLayerRow.LayerEditable
                            tempLayerRow.AcceptChanges()     'store this new value as the last value commited
                        Next
                    End If


                    ' AcceptChanges stores the value as the row's original value, so the row no
                    ' longer reads as modified.
                    newLayerRow.AcceptChanges()     'store this new value as the last value commited

                    If frmWorkspaceLayersSetup IsNot Nothing Then

                    End If


                Case cl_LayerID.Name


                Case cl_LayerSort.Name


                Case cl_LayerVisible.Name
                    ' Any running workspace animation is cancelled before visibility changes.
                    ' Cancelling is only a request; the worker must check CancellationPending to
                    ' stop.
                    If FORMWorkspace.WSAnimationWorker.IsBusy Then
                        FORMWorkspace.WSAnimationWorker.CancelAsync()
                    End If

                    Dim MisMatchIndex As Integer = -1
                    If e.Value = True Then

                        ' A colour-results layer whose colour map belongs to the slurry output
                        ' group cannot be shown unless SSLEnabled is set. The checkbox is forced
                        ' back to unchecked.
                        If ColorMapInfoByLayer.ContainsKey(newLayerRow.LayerID) AndAlso newLayerRow.LayerCategory = LayerCategoryEnum.ColorResultsAnimations Then
                            Dim cmi As Graphics.ColorMapInfo = ColorMapInfoByLayer.Item(newLayerRow.LayerID)
                            If cmi.Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry AndAlso Not GlobalDeclarations.SSLEnabled Then
                                newLayerRow.LayerVisible = False
                                e.Node.SetValue(cl_LayerVisible, False)
                                newLayerRow.AcceptChanges()
                                ' Leaving here also skips the workspace refresh and the
                                ' model-saved flag update below.
                                Exit Sub
                            End If
                        End If
                        'If the color-mapped layer has a conflicting output set, don't let it be shown unless a new output set is selected 

                        If Not (newLayerRow.LayerCategory <> LayerCategoryEnum.ColorResultsAnimations AndAlso newLayerRow.LayerCategory <> LayerCategoryEnum.ScenarioComparison) OrElse newLayerRow.LayerCategory = LayerCategoryEnum.DesignAlert Then
                            ' The combined condition is true for colour-results,
                            ' scenario-comparison and design-alert layers. Only those go through
                            ' AdvancedLayerVisibilityCheck before being marked visible.
                            AdvancedLayerVisibilityCheck(newLayerRow)
                        End If

                        newLayerRow.LayerVisible = True

                    ElseIf e.Value = False Then
                        ' Hiding a layer also locks it for editing, so a hidden layer can never
                        ' stay editable.
                        newLayerRow.LayerVisible = False
                        newLayerRow.LayerEditable = False
                        e.Node.SetValue(cl_LayerEditable, newLayerRow.LayerEditable)
                        SetNodePencilIcon(e.Node, 3)
                    End If

                    newLayerRow.AcceptChanges()     'store this new value as the last value commited



                    ' Folder visibility cascades through every nested level, using the row and
                    ' node for each descendant.
                    If newLayerRow.LayerCategory = LayerCategoryEnum.Folder Then
                        SetVisibleStateForAllLayersInFolderRecursive(e.Node.Nodes, newLayerRow.LayerVisible)
                    End If

                    ' When no standard layer is left visible, every direct child of the first
                    ' category node is hidden as well. Nodes whose Tag holds no row are skipped.
                    If Not IsAnyStandardLayerVisible() Then
                        For Each item As TreeListNode In TreeList_Layer.Nodes.FirstNode.Nodes
                            Dim tempLayerRow As Workspace_Layers_DS.LayerRow = CType(item.Tag, Workspace_Layers_DS.LayerRow)
                            If tempLayerRow Is Nothing Then Continue For
                            tempLayerRow.LayerVisible = False
                            item.SetValue(cl_LayerVisible, tempLayerRow.LayerVisible)
                            tempLayerRow.AcceptChanges()
                        Next
                    End If

                    ' During a preset load the workspace is not redrawn for each individual cell
                    ' change.
                    If Not PresetLoadInProgress Then
                        ApplyCurrentLayersToWorkspace()
                    End If

                Case cl_Options.Name

            End Select
        End If

        ' Only a fully saved model is downgraded to the "not saved, keep output" state. Any other
        ' save state is left as it is.
        If ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelIsSaved And Not NodesLoading Then
            ModelSavedFlag = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If

    End Sub

    ''' <summary>
    ''' Depth-first walk that sets the same visibility on each node and its row, and commits each
    ''' row immediately.
    ''' </summary>
    Private Sub SetVisibleStateForAllLayersInFolderRecursive(ByVal nodes As TreeListNodes, state As Boolean)

        For Each node As TreeListNode In nodes
            Dim currentLayerRow As Workspace_Layers_DS.LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(node.GetValue(cl_LayerID)))
            node.SetValue(cl_LayerVisible, state)
            currentLayerRow.LayerVisible = state
            currentLayerRow.AcceptChanges()
            If node.HasChildren Then
                SetVisibleStateForAllLayersInFolderRecursive(node.Nodes, state)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes a set of nodes and everything below them, both from the Layer table (through
    ''' LayerDelete) and from the tree.
    ''' </summary>
    Private Sub DeleteLayersRecursive(ByVal nodes As TreeListNodes)
        Dim NodesToDelete As New List(Of TreeListNode)
        For Each Node As TreeListNode In nodes
            Dim currentLayerRow As Workspace_Layers_DS.LayerRow = CType(Node.Tag, Workspace_Layers_DS.LayerRow)
            'Remove rows from layer sets
            For Each LType As TreeListNode In TreeList_LayerSet.Nodes
                Dim Snapshot As LayerSnapshot = CType(LType.GetValue(cl_LayerSnapshotObj), LayerSnapshot)
                ' Each snapshot must already be in LayerSnapshotList; IndexOf would otherwise
                ' return -1 and the write-back would fail. The snapshot is written back to both
                ' the node and the list so they hold the same object.
                Dim index As Integer = LayerSnapshotList.IndexOf(Snapshot)
                Snapshot.LayerStatesDict.Remove(currentLayerRow.LayerID)
                LType.SetValue(cl_LayerSnapshotObj, Snapshot)
                LayerSnapshotList(index) = Snapshot
                UpdateSnapshotIcon(LType)
            Next

            ' Children are deleted before their parent's row is deleted.
            If Node.HasChildren Then DeleteLayersRecursive(Node.Nodes)
            LayerDelete(currentLayerRow)
            NodesToDelete.Add(Node)
        Next

        ' Nodes are removed only after the For Each has finished, because removing them inside it
        ' would change the collection being enumerated. Removal runs from last to first.
        For intCounter = NodesToDelete.Count - 1 To 0 Step -1
            NodesToDelete(intCounter).Remove()
            NodesToDelete.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub DuplicateLayersRecursive(ByVal nodes As TreeListNodes, ByVal TopNode As TreeListNode)
        ' Copies each node and its whole subtree under TopNode, taking siblings in reverse order.
        ' Each copied row's LayerID becomes the key for its snapshot entries and its folder
        ' records.
        For Each Node In nodes.Reverse
            'Copy Layer
            Dim CopySource As Workspace_Layers_DS.LayerRow = CType(Node.Tag, Workspace_Layers_DS.LayerRow)
            ' The copy keeps the source's name. Visibility and editable state are taken from the
            ' source row when the node is created.
            Dim currentLayerRow As Workspace_Layers_DS.LayerRow = LayerCopy(CopySource, CopySource.LayerName)

            Dim LNode As TreeListNode
            If currentLayerRow IsNot Nothing Then
                ' The new node gets the copied row as its Tag. The delete helper and the
                ' visibility code read rows back from this Tag.
                LNode = AddLayerNode(currentLayerRow.LayerID, currentLayerRow.LayerSort, currentLayerRow.LayerCategory, currentLayerRow.LayerName, CopySource.LayerVisible, CopySource.LayerEditable, TopNode)
                LNode.Tag = currentLayerRow
            End If

            'Add to all layer sets
            For Each LType As TreeListNode In TreeList_LayerSet.Nodes
                Dim Snapshot As LayerSnapshot = CType(LType.GetValue(cl_LayerSnapshotObj), LayerSnapshot)
                Dim index As Integer = LayerSnapshotList.IndexOf(Snapshot)
                ' Each layer set receives the new ID as hidden and not editable (False, False).
                ' Dictionary.Add throws if that ID is already a key.
                Snapshot.LayerStatesDict.Add(currentLayerRow.LayerID, Tuple.Create(Of Boolean, Boolean)(False, False))
                LType.SetValue(cl_LayerSnapshotObj, Snapshot)
                LayerSnapshotList(index) = Snapshot
            Next

            'Check if new layer is a folder
            If currentLayerRow.LayerCategory = LayerCategoryEnum.Folder Then
                'Get the folder to crwate
                Dim tSourceFolder As LayersFolder = GetFolderByID(CopySource.LayerID)
                'Create the new folder
                Dim tNewFolder As New LayersFolder(currentLayerRow.LayerID)
                ' A FolderID of -1 marks a source folder with no stored settings; in that case the
                ' new folder keeps its defaults.
                If tSourceFolder.FolderID <> -1 Then
                    'If the source folder has been saved already
                    'This next line will only execute when duplicating a layer saved in a model previously opened,
                    tNewFolder.FolderCollapsed = tSourceFolder.FolderCollapsed
                    tNewFolder.FolderIconIndex = tSourceFolder.FolderIconIndex
                Else
                    'If the source folder hasn't been saved yet
                End If
                'Add this folder to collection
                FolderCollection.Add(tNewFolder)
            End If

            'Add Folder link for copied layer
            Dim FolderToAdd As LayersFolder = GetFolderByID(CType(TopNode.GetValue(cl_LayerID), Integer))
            ' The copy is linked only when TopNode maps to a real folder, meaning its FolderID is
            ' not -1.
            If Not FolderToAdd.FolderID = -1 Then
                FolderToAdd.AddLayerToFolder(currentLayerRow.LayerID)
            End If


            ' Children are copied under the newly created node, so the copy mirrors the source
            ' hierarchy.
            If Node.HasChildren Then
                'Recurse Down
                DuplicateLayersRecursive(Node.Nodes, LNode)
            End If
        Next

    End Sub

    Private Sub chkLayerVisible_EditValueChanged(sender As Object, e As EventArgs) Handles chkLayerVisible.EditValueChanged
        ' Posting commits the checkbox value to the node at once. The toolbar refresh that follows
        ' therefore sees the new visibility instead of the previous value.
        TreeList_Layer.PostEditor()
        EnableToolbarItems()
    End Sub

    Private Sub chkLayerSet_EditValueChanged(sender As Object, e As EventArgs) Handles treelistLayerSet_LinkScenario.EditValueChanged
        ' Commits the layer-set checkbox as soon as it changes, without waiting for the editor to
        ' close.
        TreeList_LayerSet.PostEditor()
    End Sub

    Private Sub TreeListLayer_GetPreviewText(sender As Object, e As XtraTreeList.GetPreviewTextEventArgs) Handles TreeList_Layer.GetPreviewText
    End Sub

    ''' <summary>
    ''' Returns the first visible colour-results layer in table row order, or -1 if there is none.
    ''' </summary>
    Friend Function CurrentColorMapLayerID() As Integer

        For Each currentLayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            If currentLayerRow.LayerCategory = LayerCategoryEnum.ColorResultsAnimations AndAlso currentLayerRow.LayerVisible Then
                Return currentLayerRow.LayerID
            End If
        Next
        Return -1

    End Function
    ''' <summary>
    ''' A visible scenario-comparison layer counts only if its spec exists and is Defined; otherwise
    ''' the search continues, and -1 means no match.
    ''' </summary>
    Friend Function CurrentScenarioComparisonLayerID() As Integer

        For Each currentLayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            If currentLayerRow.LayerCategory = LayerCategoryEnum.ScenarioComparison AndAlso currentLayerRow.LayerVisible Then
                If ScenarioComparisonSpecByLayer.ContainsKey(currentLayerRow.LayerID) AndAlso ScenarioComparisonSpecByLayer(currentLayerRow.LayerID).Defined Then
                    Return currentLayerRow.LayerID
                End If
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Same rule as scenario comparison, applied to design-alert layers and their specs.
    ''' </summary>
    Friend Function CurrentDesignAlertLayerID() As Integer

        For Each currentLayerRow As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Rows
            If currentLayerRow.LayerCategory = LayerCategoryEnum.DesignAlert AndAlso currentLayerRow.LayerVisible Then
                If DesignAlertSpecByLayer.ContainsKey(currentLayerRow.LayerID) AndAlso DesignAlertSpecByLayer(currentLayerRow.LayerID).Defined Then
                    Return currentLayerRow.LayerID
                End If
            End If
        Next
        Return -1

    End Function


    ''' <summary>
    ''' Adds a display-text entry to CurrentLayerRow's applied pipe tags for each pipe output
    ''' parameter with a positive DisplayStatus, then switches output style to show everything.
    ''' </summary>
    Private Sub tempLayerInsertFromOutputControl()
        For Each outputparam In ComponentData.PipeOutputParams
            If (outputparam IsNot Nothing) AndAlso (outputparam.DisplayStatus > 0) Then
                ' Entries are keyed by the parameter ID. The selected text parameters are resynced
                ' after each addition rather than once at the end.
                DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedPipeTags.Add(outputparam.ID, New ObjectDisplayText(True, outputparam.ID))
                LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentAppliedObjects, -999, False, False)
            End If
        Next
        ' The output style is set even when no parameter was added.
        With ComponentData.OutputData
            .OutputStyle = ComponentData.OutputStyleEnum.outputAll
        End With

    End Sub

End Class
