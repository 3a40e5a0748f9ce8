' Handles mouse, focus and load events for two tree lists: the layer tree (TreeList_Layer) and the
' preset tree (TreeList_LayerSet). Clicks on checkbox-like columns do not edit directly; they set
' LayerVisibleClickedFlag, LayerEditableClickedFlag or PresetLinkClickedFlag, and the
' BeforeFocusNode handler or a change handler consumes the flag. LoadNodes rebuilds the layer tree
' from the Layer table of WorkspaceLayersDS, and each node's Tag keeps its LayerRow so the other
' handlers can cast it back. Standard and folder layers sit under root node 1 and every other
' category under root node 0. A single options form is created when first needed and reused;
' ShowOptions and the focus handler reload it for the current node.
Imports System.ComponentModel

Imports DevExpress.XtraCharts

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Clicks below the last row are ignored. A right click focuses the node and opens the preset
    ''' menu. A left click acts by column: capture stores the current layer tree state into the
    ''' row's snapshot, load applies it, and the link column only raises a flag for the change
    ''' handler.
    ''' </summary>
    Private Sub TreeListLayerSet_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeList_LayerSet.MouseDown
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = Me.TreeList_LayerSet.CalcHitInfo(e.Location)
        If hitInfo.Node Is Nothing Then
            Exit Sub
        End If
        If e.Button = MouseButtons.Right Then
            TreeList_LayerSet.FocusedNode = hitInfo.Node
            mLayerSets.ShowPopup(Cursor.Position)
        Else
            ' Each preset row carries its LayerSnapshot object in the cl_LayerSnapshotObj column.
            Dim tempsnapshot As LayerSnapshot = DirectCast(hitInfo.Node.GetValue(Me.cl_LayerSnapshotObj), LayerSnapshot)
            If hitInfo.Column Is clCapture Then
                ' The snapshot reads the layer states from TreeList_Layer as they are at the
                ' moment of the click.
                tempsnapshot.CaptureSnapshot(TreeList_Layer)
                UpdateSnapshotIcon(hitInfo.Node)
                ' Ends the in-place editing that a click on this cell would otherwise begin.
                TreeList_LayerSet.CloseEditor()
            ElseIf hitInfo.Column Is cl_WSLocation Then
            ElseIf hitInfo.Column Is Me.cl_LoadPreset Then
                ActivateSnapshot(tempsnapshot)
                Me.TreeList_LayerSet.CloseEditor()
            ElseIf hitInfo.Column Is Me.cl_LinkScenario Then
                'the OnChanged event handles the current flag.
                Me.PresetLinkClickedFlag = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies stored visibility and editability into both the LayerRow and the tree cell of every
    ''' layer node, so the data and the display agree. PresetLoadInProgress is True for the whole
    ''' update. Layers that the snapshot does not know become hidden and, where editability applies,
    ''' non-editable.
    ''' </summary>
    Private Sub ActivateSnapshot(Snapshot As LayerSnapshot)
        PresetLoadInProgress = True
        Dim tempnodelist = TreeList_Layer.GetNodeList
        For Each node In tempnodelist
            ' Level 0 nodes are the category roots and carry no layer row.
            If node.Level > 0 Then
                Dim RowSet = DirectCast(node.Tag, Workspace_Layers_DS.LayerRow)
                ' The stored value is a pair: Item1 is visibility and Item2 is editability.
                If Snapshot.LayerStatesDict.Keys.Contains(RowSet.LayerID) Then
                    'if layer ID is present
                    'apply the stored values
                    RowSet.LayerVisible = Snapshot.LayerStatesDict.Item(RowSet.LayerID).Item1
                    node.SetValue(Me.cl_LayerVisible, RowSet.LayerVisible)
                    ' Categories 1 and 2 keep their current editable value. For example, a
                    ' category 2 layer stored as (True, True) only becomes visible.
                    If Not RowSet.LayerCategory = 2 And Not RowSet.LayerCategory = 1 Then
                        RowSet.LayerEditable = Snapshot.LayerStatesDict.Item(RowSet.LayerID).Item2
                        node.SetValue(Me.cl_LayerEditable, RowSet.LayerEditable)
                    End If
                    RowSet.AcceptChanges()
                Else
                    'not present, default is hidden/non editable
                    RowSet.LayerVisible = False
                    node.SetValue(Me.cl_LayerVisible, False)
                    If Not RowSet.LayerCategory = 2 And Not RowSet.LayerCategory = 1 Then
                        RowSet.LayerEditable = False
                        node.SetValue(Me.cl_LayerEditable, False)
                    End If
                End If
            End If
        Next

        ' Commits every row at once, including the rows changed in the not-present branch, which
        ' had no per-row AcceptChanges.
        WorkspaceLayersDS.AcceptChanges()
        ' The workspace is updated only after all rows are set, and then the pencil icons are
        ' redrawn to match the new editable values.
        ApplyCurrentLayersToWorkspace()
        SetAllNodePencilIcons()
        PresetLoadInProgress = False
    End Sub
    ''' <summary>
    ''' With a positive ID, the first preset whose LayerPresetID matches is applied and the method
    ''' returns early, skipping CloseEditor. If nothing matches, nothing changes. With an ID of 0 or
    ''' less, no preset is applied and the link checkbox is cleared on every preset node.
    ''' </summary>
    Public Sub ActivatePresetByID(PresetID As Integer, Optional SetLinkIconState As Boolean = False)
        'For public use if necessary.
        Dim TempNodeList = TreeList_LayerSet.GetNodeList
        'Get the target preset object.
        Dim TempSnapshot As LayerSnapshot
        For Each node In TempNodeList
            TempSnapshot = DirectCast(node.GetValue(Me.cl_LayerSnapshotObj), LayerSnapshot)
            If PresetID > 0 Then
                If TempSnapshot.LayerPresetID = PresetID Then
                    ActivateSnapshot(TempSnapshot)
                    If SetLinkIconState Then
                        ' Only the matched node's link box is set; link boxes on other presets are
                        ' left as they are.
                        node.SetValue(Me.cl_LinkScenario, True)
                    End If
                    Exit Sub
                End If
            Else
                ' For example, ActivatePresetByID(0) unchecks the link column on all presets.
                node.SetValue(Me.cl_LinkScenario, False)
            End If
        Next
        TreeList_LayerSet.CloseEditor()
    End Sub
    Private Sub LinkPresetToActiveScenario(PresetID As Integer)
        ComponentData.ScenarioMgr.ActiveScenario.ScenarioLayerPresetID = PresetID
    End Sub
    Private Sub UnlinkPresetFromActiveScenario()
        ' If ScenarioLayerPresetID is numeric, assigning Nothing stores 0, which
        ' ActivatePresetByID treats as no preset.
        ComponentData.ScenarioMgr.ActiveScenario.ScenarioLayerPresetID = Nothing
    End Sub

    ''' <summary>
    ''' A right click prepares the layer menu for the node's category before showing it. A left
    ''' click dispatches by column. The visibility and editable columns only raise flags here, and
    ''' TreeListLayer_BeforeFocusNode carries out the toggle while cancelling the focus move.
    ''' </summary>
    Private Sub TreeListLayer_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeList_Layer.MouseDown
        Dim counter As Integer = 0
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = TreeList_Layer.CalcHitInfo(e.Location)
        Dim selnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim selcol As DevExpress.XtraTreeList.Columns.TreeListColumn
        If hitInfo.Node Is Nothing Then
            Exit Sub
        Else
            selnode = hitInfo.Node
            Dim LayerRow As Workspace_Layers_DS.LayerRow = DirectCast(selnode.Tag, Workspace_Layers_DS.LayerRow)
            selcol = hitInfo.Column
            If e.Button = MouseButtons.Right Then
                TreeList_Layer.FocusedNode = selnode
                ' Category 1 nodes offer only the color map item; every other category offers the
                ' standard layer items instead.
                If LayerRow.LayerCategory = 1 Then
                    Me.bbl_ShowHideLayer.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbl_NewStandardLayer.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbl_NewStandardFromWS.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbl_NewColorMap.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    Me.bbl_ShowHideLayer.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    Me.bbl_NewStandardLayer.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    Me.bbl_NewStandardFromWS.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' Creating a standard layer from the workspace needs at least one selected
                    ' item in the diagram.
                    If FORMWorkspace.DiagramWS.Selection.Count > 0 Then
                        Me.bbl_NewStandardFromWS.Enabled = True
                    Else
                        Me.bbl_NewStandardFromWS.Enabled = False
                    End If
                    Me.bbl_NewColorMap.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                Me.mLayer.ShowPopup(Cursor.Position)
            Else
                If selcol Is cl_Options Then
                    ' Category roots and folders have no options page.
                    If selnode.Level = 0 OrElse selnode.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder Then
                        'do not launch options form for category node or folder nodes
                        Exit Sub
                    Else
                        ShowOptions(selnode)
                    End If
                ElseIf selcol Is cl_LayerVisible Then
                    ' A click on the already focused node moves no focus, so BeforeFocusNode would
                    ' not run to consume the flag; the flag is raised only for other nodes.
                    If Not selnode Is Me.TreeList_Layer.FocusedNode Then
                        'toggle change
                        LayerVisibleClickedFlag = True
                    End If
                ElseIf selcol Is cl_LayerEditable Then
                    ' Category 3 rows, which the focus handler labels as folders, and root nodes
                    ' have no editable toggle.
                    If LayerRow.LayerCategory = 3 Or selnode.Level = 0 Then
                        Exit Sub
                    Else
                        LayerEditableClickedFlag = True
                    End If
                ElseIf selcol Is cl_EditIcon Then
                    'check if editing untoggled and layer visible check.
                    If LayerRow.LayerCategory = 3 OrElse selnode.Level = 0 OrElse Not LayerRow.LayerVisible Then
                        'no edit toggle
                    Else
                        ' The pencil toggles the editable cell itself, and the flag makes
                        ' BeforeFocusNode keep focus where it is.
                        LayerEditableClickedFlag = True
                        selnode.SetValue(cl_LayerEditable, (Not selnode.GetValue(cl_LayerEditable)))
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Double-clicks are ignored while the options form is visible. Otherwise a double-click on a
    ''' layer row opens its options, except on the visibility, editable and pencil columns, whose
    ''' single clicks already toggle values.
    ''' </summary>
    Private Sub TreeListLayer_NodeDoubleClick(sender As Object, e As MouseEventArgs) Handles TreeList_Layer.DoubleClick
        If frmWorkspaceLayersSetup Is Nothing OrElse Not frmWorkspaceLayersSetup.Visible Then
            Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = Me.TreeList_Layer.CalcHitInfo(e.Location)
            If hitInfo.Node Is Nothing Then
                Exit Sub
            Else
                If hitInfo.Node.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder Then Exit Sub
                If hitInfo.Node.Level = 0 Then
                    Exit Sub
                ElseIf Not (hitInfo.Column Is cl_LayerEditable) And Not (hitInfo.Column Is cl_LayerVisible) And Not (hitInfo.Column Is cl_EditIcon) Then
                    ShowOptions(hitInfo.Node)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stops any running workspace animation and does nothing if the form is already open.
    ''' Otherwise it builds a new form placed just left of this control, with its top edge level
    ''' with pnlLayerGroup. Its Width is read before Show, so the designed width sets the offset.
    ''' </summary>
    Private Sub LaunchGlobalSettings()
        If FORMWorkspace.WSAnimationWorker.IsBusy Then FORMWorkspace.WSAnimationWorker.CancelAsync()
        If GlobalSettingsForm IsNot Nothing AndAlso GlobalSettingsForm.Visible Then Exit Sub
        GlobalSettingsForm = New WorkspaceLayers_GlobalSettings_Form
        GlobalSettingsForm.StartPosition = FormStartPosition.Manual
        GlobalSettingsForm.Top = Me.pnlLayerGroup.PointToScreen(New Point(0, 0)).Y
        GlobalSettingsForm.Left = Me.PointToScreen(New Point(0, 0)).X - GlobalSettingsForm.Width
        GlobalSettingsForm.Show(Me)
    End Sub
    ''' <summary>
    ''' Read-only mode blocks the form entirely. For a layer node, the shared form is created on
    ''' first use, sized by category, placed only when not yet visible so a window the user moved
    ''' stays put, and then reloaded with the node. For a root node, the form is hidden.
    ''' </summary>
    Public Sub ShowOptions(Node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        If ComponentData.Lock.GetIsReadOnly Then
            ShowMessage("Cannot edit layer settings in read-only mode.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        If FORMWorkspace.WSAnimationWorker.IsBusy Then FORMWorkspace.WSAnimationWorker.CancelAsync()
        If Node.Level > 0 Then
            'instantiates the options form for specific layer types
            If frmWorkspaceLayersSetup Is Nothing Then frmWorkspaceLayersSetup = New Workspace_Layers_Setup_Form
            frmWorkspaceLayersSetup.FormBorderStyle = FormBorderStyle.SizableToolWindow
            frmWorkspaceLayersSetup.MinimizeBox = False
            frmWorkspaceLayersSetup.MaximizeBox = False
            frmWorkspaceLayersSetup.ControlBox = False
            frmWorkspaceLayersSetup.StartPosition = FormStartPosition.Manual
            frmWorkspaceLayersSetup.TopMost = False
            frmWorkspaceLayersSetup.ShowInTaskbar = False
            Dim RowSet = DirectCast(Node.Tag, Workspace_Layers_DS.LayerRow)
            ' Category 1 layers get a shorter window: 400 pixels against 668.
            If RowSet.LayerCategory = 1 Then
                frmWorkspaceLayersSetup.Height = 400
            Else
                frmWorkspaceLayersSetup.Height = 668
            End If
            If Not frmWorkspaceLayersSetup.Visible Then
                'Change the location of the options window.
                If RowSet.LayerCategory = 1 Then
                    frmWorkspaceLayersSetup.Top = Me.PointToScreen(New Point(0, Me.pnlLayerGroup.Top)).Y + 50
                Else
                    ' Places the form's bottom edge at the screen y of this control's Bottom
                    ' value, and the line below puts its right edge at this control's left edge.
                    frmWorkspaceLayersSetup.Top = Me.PointToScreen(New Point(0, Me.Bottom)).Y - frmWorkspaceLayersSetup.Height
                End If
                frmWorkspaceLayersSetup.Left = Me.PointToScreen(New Point(0, 0)).X - frmWorkspaceLayersSetup.Width
                frmWorkspaceLayersSetup.Show(Me)
            End If
            ' Runs for every call, so an open form switches to the new node without moving.
            frmWorkspaceLayersSetup.SettingsLoad(Node)
        Else
            ' A form that was never created has nothing to hide.
            If frmWorkspaceLayersSetup Is Nothing Then Exit Sub
            'hides the options for the category nodes.
            frmWorkspaceLayersSetup.Hide()
        End If
    End Sub
    'UpdateSimResults, called in Workspace_Layers_Selection.
    Friend Sub ShowLayerOptionsFromVR(ShowMode As Integer)
        ' Picks the node to open. Mode 1 takes the node of LayerID 1 and stops. In other modes the
        ' LayerID 1 node is remembered as a fallback, and mode 2 looks for the node named
        ' "[Imported Visual Report Parameters]". For example, mode 2 with no such node falls back
        ' to the LayerID 1 node.
        Dim SelectNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim FileImportNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each node In TreeList_Layer.GetNodeList
            'show mode 1 is force opening of visual report parameters / file importer for the absolute first time.
            'show mode 2 is to force open the file importer only.
            If node.Level > 0 Then
                Dim RowSet As Workspace_Layers_DS.LayerRow = DirectCast(node.Tag, Workspace_Layers_DS.LayerRow)
                If ShowMode = 1 And RowSet.LayerID = 1 Then
                    SelectNode = node
                    FileImportNode = node
                    Exit For
                ElseIf RowSet.LayerID = 1 Then
                    FileImportNode = node
                ElseIf ShowMode = 2 And RowSet.LayerName = "[Imported Visual Report Parameters]" Then
                    SelectNode = node
                    Exit For
                End If
            End If
        Next
        If SelectNode Is Nothing Then SelectNode = FileImportNode
        ' The import info flyout, when allowed, appears before the options form opens.
        If CanShowLayersImportFlyout Then ShowImportInfoFlyout()
        Me.TreeList_Layer.FocusedNode = SelectNode
        ShowOptions(SelectNode)
    End Sub

    ''' <summary>
    ''' Clearing both hover references and redrawing the pencils removes the hover pencil once the
    ''' mouse leaves the tree.
    ''' </summary>
    Private Sub TreeListLayer_MouseLeave(sender As Object, e As EventArgs) Handles TreeList_Layer.MouseLeave
        hovernode = Nothing
        PreviousHoverNode = Nothing
        SetAllNodePencilIcons()
        Me.TreeList_Layer.PerformLayout()
    End Sub
    ''' <summary>
    ''' Tracks the hovered node, sets a hand cursor over clickable cells, and gives a hovered,
    ''' non-editable standard layer the hovering pencil. All pencils are reset first so only one
    ''' node shows the hover state.
    ''' </summary>
    Private Sub TreeListLayer_MouseMove(sender As Object, e As MouseEventArgs) Handles TreeList_Layer.MouseMove
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = Me.TreeList_Layer.CalcHitInfo(e.Location)
        If hitInfo.Node Is Nothing Then
            hovernode = Nothing
            PreviousHoverNode = Nothing
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            hovernode = hitInfo.Node

            If hitInfo.Column Is Me.cl_Options And hitInfo.Node.Level > 0 Then
                Me.Cursor = Cursors.Hand
            ElseIf (CStr(hitInfo.Node.GetValue(Me.clLayerName)) = "1" OrElse Not hitInfo.Node.GetValue(Me.cl_LayerVisible)) And hitInfo.Column Is cl_LayerEditable Then
                Me.Cursor = Cursors.Default
            ElseIf (hitInfo.Column Is Me.cl_LayerEditable Or hitInfo.Column Is Me.cl_LayerVisible) And hitInfo.Node.GetValue(hitInfo.Column) IsNot Nothing Then
                Me.Cursor = Cursors.Hand
            Else
                Me.Cursor = Cursors.Default
            End If
            SetAllNodePencilIcons()
            Dim layerrow As Workspace_Layers_DS.LayerRow = DirectCast(hovernode.Tag, Workspace_Layers_DS.LayerRow)
            ' AndAlso tests Level first, so the layer row of a root node, which has none, is never
            ' read.
            If hovernode.Level > 0 AndAlso layerrow.LayerCategory = LayerCategoryEnum.Standard AndAlso Not hovernode.GetValue(cl_LayerEditable) Then
                SetNodePencilIcon(hovernode, PencilIconState.Hovering)
            End If
            ' Repaints only when the hovered node changes, not on every mouse move.
            If Not hovernode Is PreviousHoverNode Then
                'node has changed,
                Me.TreeList_Layer.Invalidate()
            End If
            PreviousHoverNode = hitInfo.Node
        End If
    End Sub
    Private Sub BarButtonItem6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        LoadNodes()
    End Sub
    ''' <summary>
    ''' Standard and folder layers go under ParentNode, or under root 1 when none is given. Other
    ''' categories go under root 0, where their state icon index equals the category value, except
    ''' DesignAlert, which uses 21. Only standard layers get an editable value; the others store
    ''' Nothing so the cell stays empty.
    ''' </summary>
    Friend Function AddLayerNode(ID As Integer, Sort As Integer, Category As LayerCategoryEnum, Name As String, Visible As Boolean, Editable As Boolean, Optional ByVal ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim TAddNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        If Category = LayerCategoryEnum.Standard Or Category = LayerCategoryEnum.Folder Then
            'user layers are added to the default layer set.
            If ParentNode Is Nothing Then
                TAddNode = TreeList_Layer.Nodes.Item(1).Nodes.Add
            Else
                TAddNode = ParentNode.Nodes.Add
            End If
            TAddNode.ImageIndex = -1
            TAddNode.SelectImageIndex = -1
            ' Folders take their icon from the folder record that has the same ID.
            TAddNode.StateImageIndex = If(Category = LayerCategoryEnum.Standard, -1, Workspace_Layers_Module.GetFolderByID(ID).FolderIconIndex)
        Else
            TAddNode = TreeList_Layer.Nodes.Item(0).Nodes.Add
            TAddNode.ImageIndex = -1
            TAddNode.SelectImageIndex = -1
            TAddNode.StateImageIndex = Category
            If Category = LayerCategoryEnum.DesignAlert Then TAddNode.StateImageIndex = 21
        End If
        TAddNode.SetValue(cl_LayerID, ID)
        TAddNode.SetValue(cl_Layer, Name)
        TAddNode.SetValue(cl_LayerCategory, Category)
        Select Case Category
            Case LayerCategoryEnum.Standard
                TAddNode.SetValue(Me.cl_LayerEditable, Editable)
            Case Else
                TAddNode.SetValue(Me.cl_LayerEditable, Nothing)
        End Select
        TAddNode.SetValue(Me.cl_LayerSort, Sort)
        TAddNode.SetValue(cl_LayerVisible, Visible)
        TAddNode.SetValue(cl_Options, "")
        ' Index 0 puts each new node first among its siblings. Because LoadNodes adds rows in
        ' ascending layersort, the highest sort value ends up at the top.
        Me.TreeList_Layer.MoveNode(TAddNode, TAddNode.ParentNode, False, 0)
        ' Root 1 is expanded so a newly added user layer is visible.
        If Not TreeList_Layer.Nodes.Item(1).Expanded Then TreeList_Layer.Nodes.Item(1).Expand(False)
        SetNodePencilIcon(TAddNode, PencilIconState.Normal)
        Return TAddNode

    End Function
    ''' <summary>
    ''' Rebuilds the layer tree from the dataset. The options form is closed and dropped first,
    ''' because it could refer to nodes that are about to be cleared. NodesLoading is True while the
    ''' rebuild runs.
    ''' </summary>
    Public Sub LoadNodes()
        If frmWorkspaceLayersSetup Is Nothing Then
        Else
            frmWorkspaceLayersSetup.Close()
            frmWorkspaceLayersSetup = Nothing
        End If
        NodesLoading = True

        ' Only the children are cleared; the two category roots stay, since AddLayerNode relies on
        ' root indexes 0 and 1.
        For Each item As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Layer.Nodes
            item.Nodes.Clear()
        Next
        Dim LayersShown As Boolean = False
        ' An empty filter returns all rows, sorted ascending by layersort.
        For Each RowSet As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Select("", "layersort asc")
            'add the nodes which are present.
            Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode = AddLayerNode(RowSet.LayerID, RowSet.LayerSort, DirectCast(RowSet.LayerCategory, LayerCategoryEnum), RowSet.LayerName, RowSet.LayerVisible, RowSet.LayerEditable)
            NewNode.Tag = RowSet
            LayersShown = True
        Next
        ' Ensures the tree is never empty: with no rows, a standard "Layer 1" is created and
        ' shown.
        If LayersShown = False Then
            'add a layer node if none are present in the set.
            Dim newlayer As Workspace_Layers_DS.LayerRow = LayerInsert("Layer 1", LayerCategoryEnum.Standard, True, False, False, False, False, False)
            Dim newnode As DevExpress.XtraTreeList.Nodes.TreeListNode = AddLayerNode(newlayer.LayerID, newlayer.LayerSort, DirectCast(newlayer.LayerCategory, LayerCategoryEnum), newlayer.LayerName, newlayer.LayerVisible, newlayer.LayerEditable)
            newnode.Tag = newlayer
        End If
        'shift nodes around.
        For Each folderobj In FolderCollection
            ' Folder IDs are looked up in the LayerId column, the same column that holds layer
            ' IDs. A folder or layer without a node is skipped.
            Dim FolderNode = TreeList_Layer.FindNodeByFieldValue("LayerId", folderobj.FolderID)
            If FolderNode Is Nothing Then
                'error
            Else
                'move layers into the folder.
                For Each layerid In folderobj.GetLayerIDsInFolder
                    Dim LayerNode = TreeList_Layer.FindNodeByFieldValue("LayerId", layerid)
                    If LayerNode Is Nothing Then
                        'error
                    Else
                        Me.TreeList_Layer.MoveNode(LayerNode, FolderNode)
                    End If
                Next
                ' Restores each folder's saved collapsed state after its layers are moved in.
                If folderobj.FolderCollapsed Then
                    FolderNode.Collapse(False)
                Else
                    FolderNode.Expand(False)
                End If
            End If
        Next

        'set the layeraddeditems
        LayerAddOrRemoveItems(True, -1)
        SetLayerUndefinedIcon(False)
        SetAllNodePencilIcons()
        ' Only the user layer branch under root 1 can hold folders, so folder icons are refreshed
        ' there only.
        SetAllFolderIconsRecursive(TreeList_Layer.Nodes.Item(1).Nodes)
        TreeList_Layer.Nodes.Item(0).Expand(False)
        ' Commits any open cell editor before loading finishes.
        TreeList_Layer.PostEditor()
        ' Snapshot icons are refreshed against the rebuilt layer tree.
        For Each Node As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_LayerSet.Nodes
            If Node IsNot Nothing Then
                UpdateSnapshotIcon(Node)
            End If
        Next
        NodesLoading = False
    End Sub

    ''' <summary>
    ''' Walks the tree depth first, so each folder's layers follow their folder in the grid. The
    ''' outline level is the tree level minus 1; for example, a layer inside a folder at tree level
    ''' 2 gets outline level 1.
    ''' </summary>
    Friend Sub LoadLayersIntoGridRecursive(LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes)
        For Each LayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode In Nodes
            Dim layername As String = LayerNode.GetValue(cl_Layer)
            Dim LayerID As Integer = LayerNode.GetValue(cl_LayerID)
            Dim outlinelevel = LayerNode.Level - 1
            AddGridRow(LocalGrid, layername, LayerID, outlinelevel)
            If LayerNode.HasChildren Then
                LoadLayersIntoGridRecursive(LocalGrid, LayerNode.Nodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends a subtotal row so the grid can show the outline. The tab indents the name, and
    ''' RowData keeps the LayerID so the row can be mapped back. A row added at index 0 starts
    ''' unchecked; every later row starts checked.
    ''' </summary>
    Private Sub AddGridRow(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef LayerName As String, ByRef LayerID As Integer, ByRef OutlineLevel As Integer)
        With LocalGrid
            .AddItem(Chr(9) + LayerName)
            .IsSubtotal(.Rows - 1) = True
            .RowOutlineLevel(.Rows - 1) = OutlineLevel
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter

            If .Rows - 1 > 0 Then
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
            Else
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
            End If
            .RowData(.Rows - 1) = LayerID
        End With
    End Sub
    ''' <summary>
    ''' Root nodes carry no LayerRow and are ignored. If the options form is visible, it is resized
    ''' and reloaded for the new node without moving. The move captions then follow whether the node
    ''' is a folder, category 3.
    ''' </summary>
    Private Sub TreeListLayer_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles TreeList_Layer.FocusedNodeChanged
        'load the from control selected item.
        If e.Node Is Nothing Then Exit Sub
        Dim RowSet = DirectCast(e.Node.Tag, Workspace_Layers_DS.LayerRow)
        If RowSet Is Nothing Then Exit Sub
        If frmWorkspaceLayersSetup Is Nothing Then
        Else
            If frmWorkspaceLayersSetup.Visible Then
                If RowSet.LayerCategory = 1 Then
                    frmWorkspaceLayersSetup.Height = 400
                Else
                    frmWorkspaceLayersSetup.Height = 668
                End If
                frmWorkspaceLayersSetup.SettingsLoad(e.Node)
            End If
        End If
        If RowSet.LayerCategory = 3 Then
            Me.bbl_MoveLayerUp.Caption = "Move Folder Up"
            Me.bbl_MoveLayerDown.Caption = "Move Folder Down"
        Else
            Me.bbl_MoveLayerUp.Caption = "Move Layer Up"
            Me.bbl_MoveLayerDown.Caption = "Move Layer Down"
        End If
        EnableToolbarItems()
    End Sub
    ''' <summary>
    ''' Consumes the click flags from TreeListLayer_MouseDown. A visibility click on a layer node
    ''' cancels the focus change and toggles visibility in both the row and the cell. An editable
    ''' click only cancels the focus change, because the value is already set elsewhere. Each flag
    ''' is reset even on a root node, so it never carries over to a later click.
    ''' </summary>
    Private Sub TreeListLayer_BeforeFocusNode(sender As Object, e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles TreeList_Layer.BeforeFocusNode
        'Toggle layer visibility.
        If LayerVisibleClickedFlag Then
            If e.Node.Level > 0 Then
                e.CanFocus = False
                Dim layer As Workspace_Layers_DS.LayerRow = DirectCast(e.Node.Tag, Workspace_Layers_DS.LayerRow)
                layer.LayerVisible = Not layer.LayerVisible
                e.Node.SetValue(Me.cl_LayerVisible, layer.LayerVisible)
                WorkspaceLayersDS.AcceptChanges()
            End If
            LayerVisibleClickedFlag = False
        ElseIf LayerEditableClickedFlag Then
            If e.Node.Level > 0 Then
                e.CanFocus = False 'disable selection
            End If
            LayerEditableClickedFlag = False
        End If
    End Sub
    ''' <summary>
    ''' Categories 1, 2 and 4 under the first root exclude one another: every visible one except
    ''' layerrow is hidden. For example, if a category 1 layer is visible when a category 2 layer is
    ''' passed in, the category 1 layer is hidden. Only direct children of that root are checked.
    ''' </summary>
    Private Sub AdvancedLayerVisibilityCheck(layerrow As Workspace_Layers_DS.LayerRow)
        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Layer.Nodes.FirstNode.Nodes
            Dim checklayer = DirectCast(node.Tag, Workspace_Layers_DS.LayerRow)
            If checklayer Is Nothing Then Continue For
            If checklayer.LayerCategory = 1 Or checklayer.LayerCategory = 2 Or checklayer.LayerCategory = 4 Then
                If checklayer.LayerVisible Then
                    If Not checklayer Is layerrow Then
                        'force hide.
                        checklayer.LayerVisible = False
                        node.SetValue(Me.cl_LayerVisible, checklayer.LayerVisible)
                    End If
                End If
            End If
        Next
        WorkspaceLayersDS.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Shows the animation bar as soon as one visible layer under the first root has color map info
    ''' marked as animated, output exists, and the analysis type is transient; in any other case the
    ''' bar is hidden.
    ''' </summary>
    Friend Sub AnimLayerVisibleCheck()
        Dim TempInfo As Graphics.ColorMapInfo
        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Layer.Nodes.FirstNode.Nodes
            Dim checklayer = DirectCast(node.Tag, Workspace_Layers_DS.LayerRow)
            If checklayer Is Nothing Then Continue For
            If checklayer.LayerVisible Then
                ' Color map info is keyed by the LayerID read from the node's cell.
                If ColorMapInfoByLayer.Keys.Contains(CInt(node.GetValue(cl_LayerID))) Then
                    TempInfo = ColorMapInfoByLayer(CInt(node.GetValue(cl_LayerID)))
                    If TempInfo.IsAnimLayer And ComponentData.OutputData.IsThereOutput AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                        FORMWorkspace.BAR_Animation.Visible = True
                        Exit Sub
                    End If
                End If
            End If
        Next
        FORMWorkspace.BAR_Animation.Visible = False
    End Sub
End Class
