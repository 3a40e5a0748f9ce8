' Sets up the layers panel when it loads and builds the two fixed category roots of the layer
' tree. It also handles the tree's visible and editable check boxes, drag and drop, custom cell
' drawing, and double-clicks on the snapshot list. Each node carries its
' Workspace_Layers_DS.LayerRow in Tag, and the handlers keep the node cells and those rows in
' step. The drop handler and SetOtherLayersNotEditable reach the roots as Nodes(0) and Nodes(1),
' so Initialize must add Advanced first and Standard second. After a drop, sort values are
' renumbered into the rows, the data set accepts its changes, and the layers are reapplied to the
' workspace.
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend Property CurrentLayerRow As Workspace_Layers_DS.LayerRow

#Region "Form Events"
    Private Sub Workspace_Layers_UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadFlag = True

        ' Copies the focused-row look into the hide-selection appearance, so the selected layer
        ' keeps the same highlight after the tree loses focus.
        TreeList_Layer.Appearance.HideSelectionRow.Assign(TreeList_Layer.ViewInfo.PaintAppearance.FocusedRow)
        DevExpress.XtraEditors.WindowsFormsSettings.AllowHoverAnimation = DevExpress.Utils.DefaultBoolean.False

        SetFonts(Me)

        If GetAppNumber("") = enumApplicationName.WaterGEMS Or GetAppNumber("") = enumApplicationName.OpenFlowsFlood Then
            bbNewColorMapAnimation.Caption = "Color Map/Animation"
        End If

        ' With the tab header hidden, the user cannot switch pages, so only code picks the page;
        ' the panel starts on the second page (index 1).
        TabTop.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        TabTop.SelectedTabPageIndex = 1

        If CanShowLayersImportFlyout Then
            ShowImportInfoFlyout()
        End If
        LoadFlag = False

    End Sub

    ''' <summary>
    ''' Clears the tree and rebuilds the two category roots. Advanced gets ID -1 and sort 0, and
    ''' Standard gets ID -2 and sort 1. Each root gets a LayerRow made with NewLayerRow as its Tag,
    ''' so code that casts Tag to LayerRow also works on roots. Negative IDs keep the roots apart
    ''' from real layers.
    ''' </summary>
    Friend Sub Initialize()
        TreeList_Layer.Nodes.Clear()


        Dim standardLayerCategory = TreeList_Layer.Nodes.Add()

        standardLayerCategory.SetValue(cl_LayerID, -1)
        standardLayerCategory.SetValue(cl_Layer, "Advanced Layers")
        standardLayerCategory.SetValue(cl_LayerCategory, CInt(LayerCategoryEnum.Advanced))
        standardLayerCategory.SetValue(cl_LayerSort, 0)
        standardLayerCategory.ImageIndex = -1
        standardLayerCategory.SelectImageIndex = -1
        standardLayerCategory.StateImageIndex = 19


        ' This row is only attached to the root node as its Tag here; its name can differ from the
        ' node's "Advanced Layers" caption.
        Dim AdvancedLayerRow = WorkspaceLayersDSTemp.Layer.NewLayerRow
        AdvancedLayerRow.LayerID = -1
        AdvancedLayerRow.LayerName = "Color Maps"
        If GetAppNumber("") = enumApplicationName.WaterGEMS Or GetAppNumber("") = enumApplicationName.OpenFlowsFlood Then
            AdvancedLayerRow.LayerName = "Color Maps/Animations"
        End If
        AdvancedLayerRow.LayerCategory = CInt(LayerCategoryEnum.Advanced)
        standardLayerCategory.Tag = AdvancedLayerRow

        standardLayerCategory = TreeList_Layer.Nodes.Add()
        standardLayerCategory.SetValue(cl_LayerID, -2)
        standardLayerCategory.SetValue(cl_Layer, "Standard")
        standardLayerCategory.SetValue(cl_LayerCategory, LayerCategoryEnum.Standard)
        standardLayerCategory.SetValue(cl_LayerSort, 1)
        standardLayerCategory.ImageIndex = -1
        standardLayerCategory.SelectImageIndex = -1
        standardLayerCategory.StateImageIndex = 0


        Dim standardLayerRow = WorkspaceLayersDSTemp.Layer.NewLayerRow
        standardLayerRow.LayerID = -2
        standardLayerRow.LayerName = "Standard"
        standardLayerRow.LayerCategory = CInt(LayerCategoryEnum.Standard)
        standardLayerCategory.Tag = standardLayerRow


        InitializeJunctionSizes()

    End Sub


    ''' <summary>
    ''' Builds an HTML-formatted SuperTip entry with a bold, underlined title and appends it to the
    ''' help picture's tooltip, so each call adds one more item.
    ''' </summary>
    Private Sub SetColorMapHelpTooltipContentItem()
        Dim tooltipText = "Layers are mutually exclusive with other layers of this category – as only one can be shown at a time. These layers are always the top-most and apply their settings to all pipes and junctions shown on the Workspace."
        Dim tooltipTitle = "Advanced Layers"
        tooltipText = "Advanced Layers" + " " + tooltipText
        tooltipTitle = "<b><u><size=10>" + tooltipTitle + "</size></u></b>"

        Dim toolTipItem1 As New DevExpress.Utils.ToolTipItem()
        toolTipItem1.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        toolTipItem1.Text = vbNewLine + tooltipTitle + vbNewLine + tooltipText
        PIC_LayersHelp.SuperTip.Items.Add(toolTipItem1)
    End Sub

#End Region

#Region "TreeList Layer Events"


    ''' <summary>
    ''' Toggles the visibility check on the hovered node by hand. A null old value cancels the
    ''' change, and any old value other than True or False becomes True. With no hovered node the
    ''' handler leaves the edit as the editor made it.
    ''' </summary>
    Private Sub chkLayerVisible_EditValueChanging(sender As System.Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkLayerVisible.EditValueChanging

        If hovernode Is Nothing Then Exit Sub
        If e.OldValue Is Nothing Then
            e.Cancel = True
        Else

            If e.OldValue = True Then
                e.NewValue = False
            ElseIf e.OldValue = False Then
                e.NewValue = True
            Else

                e.NewValue = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as the visibility box, but a layer must be visible before its editable flag may
    ''' change; the check is read from the hovered node's LayerRow, not from the cell.
    ''' </summary>
    Private Sub chkLayerEditable_EditValueChanging(sender As System.Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkLayerEditable.EditValueChanging

        If hovernode Is Nothing Then Exit Sub
        Dim layerRow = DirectCast(hovernode.Tag, Workspace_Layers_DS.LayerRow)

        If Not layerRow.LayerVisible Then
            e.Cancel = True
            Exit Sub
        End If

        If e.OldValue Is Nothing Then
            e.Cancel = True
        Else

            If e.OldValue = True Then
                e.NewValue = False
            ElseIf e.OldValue = False Then
                e.NewValue = True
            Else

                e.NewValue = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Hit-tests the current mouse position, not the drag event's point. Dropping on empty space or
    ''' on a category root is refused. Two non-folder layers must share a category, so a Standard
    ''' layer dragged onto an Advanced layer gives None, while any drop where either side is a
    ''' folder gives Move.
    ''' </summary>
    Private Function GetDragDropEffect(tl As DevExpress.XtraTreeList.TreeList, dragNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As System.Windows.Forms.DragDropEffects

        Dim hoveredNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim pp As Point = tl.PointToClient(Control.MousePosition)
        hoveredNode = tl.CalcHitInfo(pp).Node

        If hoveredNode Is Nothing Then Return DragDropEffects.None
        If hoveredNode.Level = 0 Then Return DragDropEffects.None

        If hoveredNode.GetValue(cl_LayerCategory) <> LayerCategoryEnum.Folder AndAlso
            dragNode.GetValue(cl_LayerCategory) <> LayerCategoryEnum.Folder AndAlso
            hoveredNode.GetValue(cl_LayerCategory) <> dragNode.GetValue(cl_LayerCategory) Then
            Return DragDropEffects.None
        End If

        Return DragDropEffects.Move

    End Function

    ''' <summary>
    ''' The dragged node comes from the drag data; the effect shown under the cursor comes from
    ''' GetDragDropEffect.
    ''' </summary>
    Private Sub tvw_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeList_Layer.DragOver
        Dim dragNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        dragNode = TryCast(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)
        e.Effect = GetDragDropEffect(TryCast(sender, DevExpress.XtraTreeList.TreeList), dragNode)
    End Sub

    Private Sub tvw_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeList_Layer.DragDrop
        Dim tl As DevExpress.XtraTreeList.TreeList
        Dim dragNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim hoveredNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        tl = TryCast(sender, DevExpress.XtraTreeList.TreeList)

        Dim pp As Point = tl.PointToClient(New Point(e.X, e.Y))
        dragNode = TryCast(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)
        hoveredNode = tl.CalcHitInfo(pp).Node


        ' KeyState 4 is the Shift bit alone, because the mouse button is already released at drop
        ' time. Shift makes a drop on a folder act like a drop on a plain node.
        Dim copying As Boolean = CBool(e.KeyState = 4)


        ' moving or inserting node before or after hoveredNode
        If hoveredNode.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder AndAlso Not copying Then
            ' MoveNode makes the dragged node a child of the folder node. The folder bookkeeping
            ' then follows: a FolderID of -1 means the layer was in no folder, so it is added to
            ' the target; otherwise it is moved between folders.
            TreeList_Layer.MoveNode(dragNode, hoveredNode)
            Dim folderID As Integer = CInt(hoveredNode.GetValue(cl_LayerID))
            Dim newFolder = GetFolderByID(folderID)
            Dim dragFolder = GetFolderByLayerID(dragNode.GetValue(cl_LayerID))
            If dragFolder.FolderID <> -1 Then
                MoveLayerToFolder(dragNode.GetValue(cl_LayerID), dragFolder.FolderID, newFolder.FolderID)
            Else
                If newFolder.FolderID = -1 And dragFolder.FolderID <> -1 Then
                    dragFolder.RemoveLayerIDFromFolder(dragNode.GetValue(cl_LayerID))
                Else
                    newFolder.AddLayerToFolder(dragNode.GetValue(cl_LayerID))
                End If
            End If

        Else
            ' Without a folder target, the node becomes a sibling of the hovered node.
            ' SetNodeIndex below then puts it at the hovered node's index, ahead of it.
            TreeList_Layer.MoveNode(dragNode, hoveredNode.ParentNode)
            Dim newFolder = GetFolderByLayerID(hoveredNode.GetValue(cl_LayerID))
            Dim dragFolder = GetFolderByLayerID(dragNode.GetValue(cl_LayerID))
            If dragFolder.FolderID <> -1 Then
                MoveLayerToFolder(dragNode.GetValue(cl_LayerID), dragFolder.FolderID, newFolder.FolderID)
            Else
                If newFolder.FolderID = -1 And dragFolder.FolderID <> -1 Then
                    dragFolder.RemoveLayerIDFromFolder(dragNode.GetValue(cl_LayerID))
                Else
                    newFolder.AddLayerToFolder(dragNode.GetValue(cl_LayerID))
                End If
            End If
            tl.SetNodeIndex(dragNode, tl.GetNodeIndex(hoveredNode))
        End If

        ' Clears the effect once the node has been moved by hand, so the tree list does not apply
        ' its own default drop as well.
        e.Effect = DragDropEffects.None
        EnableToolbarItems()


        ' CurrentSortVal restarts for each root, so the two categories are numbered on their own.
        ' For Standard children A, F (holding B and C) and D, the order is A=0, F=1, B=2, C=3,
        ' D=4.
        CurrentSortVal = 0

        UpdateSortValuesRecursive(TreeList_Layer.Nodes(0).Nodes)

        CurrentSortVal = 0
        UpdateSortValuesRecursive(TreeList_Layer.Nodes(1).Nodes)


        WorkspaceLayersDS.AcceptChanges()
        ApplyCurrentLayersToWorkspace()
    End Sub

    ''' <summary>
    ''' Numbers only the direct children of each root by position, so nodes inside folders are not
    ''' renumbered. For A, F and D the values are 0, 1 and 2, whatever F holds.
    ''' </summary>
    Public Sub UpdateSortValues()
        For Each root As TreeListNode In TreeList_Layer.Nodes
            For i = 0 To root.Nodes.Count - 1
                root.Nodes(i).SetValue(cl_LayerSort, i)
                DirectCast(root.Nodes(i).Tag, Workspace_Layers_DS.LayerRow).LayerSort = i
            Next
        Next
        WorkspaceLayersDS.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Writes the shared CurrentSortVal to each node and its row in depth-first pre-order, a parent
    ''' before its children. Callers must reset CurrentSortVal first.
    ''' </summary>
    Public Sub UpdateSortValuesRecursive(Nodes As TreeListNodes)
        For Each node As TreeListNode In Nodes
            node.SetValue(cl_LayerSort, CurrentSortVal)
            DirectCast(node.Tag, Workspace_Layers_DS.LayerRow).LayerSort = CurrentSortVal
            CurrentSortVal += 1
            UpdateSortValuesRecursive(node.Nodes)
        Next
    End Sub

    Private Sub tvw_CalcNodeDragImageIndex(sender As System.Object, e As DevExpress.XtraTreeList.CalcNodeDragImageIndexEventArgs) Handles TreeList_Layer.CalcNodeDragImageIndex
        Dim dropTarget As DevExpress.XtraTreeList.TreeList
        dropTarget = TryCast(sender, DevExpress.XtraTreeList.TreeList)

        ' The focused node stands in for the dragged node; an ImageIndex of -1 shows no drop
        ' indicator.
        If GetDragDropEffect(dropTarget, dropTarget.FocusedNode) = DragDropEffects.None Then
            e.ImageIndex = -1
        Else

            ' KeyState 5 is the left button plus Shift while dragging, the same Shift test the
            ' drop handler makes.
            Dim copying As Boolean = CBool(e.DragArgs.KeyState = 5)
            Dim dropTargetNode = TreeList_Layer.FocusedNode
            Dim nodeToInsertAfter As TreeListNode = TreeList_Layer.CalcHitInfo(e.PtClient).Node

            If nodeToInsertAfter Is Nothing Then
                e.ImageIndex = -1
            End If
            ' Compares sort values to choose the up or down indicator. A dragged sort of 5 over a
            ' target of 2 is moving up, giving image 1. Over a folder without Shift, image 0 marks
            ' a drop into the folder, matching the drop handler.
            Dim movingUp As Boolean = CBool(dropTargetNode.GetValue(cl_LayerSort) > nodeToInsertAfter.GetValue(cl_LayerSort))
            If nodeToInsertAfter.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder Then
                If copying Then
                    If movingUp Then
                        e.ImageIndex = 1
                    Else
                        e.ImageIndex = 2
                    End If
                Else
                    e.ImageIndex = 0
                End If
            Else
                If movingUp Then
                    e.ImageIndex = 1
                Else
                    e.ImageIndex = 2
                End If
            End If
        End If
    End Sub

    Private Sub tvw_CustomDrawNodeCell(sender As System.Object, e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles TreeList_Layer.CustomDrawNodeCell
        Dim optionsBounds As Rectangle = e.Bounds

        Dim layerRow = DirectCast(e.Node.Tag, Workspace_Layers_DS.LayerRow)
        If e.Node.Level = 0 Then
            ' Root rows get a plain control background unless focused or hovered, and bold text,
            ' so they read as category headers.
            If Not e.Node.Focused AndAlso e.Node IsNot hovernode Then e.Appearance.BackColor = SystemColors.Control
            e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
        End If


        optionsBounds.Y += 3


        ' The options icon (image 6) is drawn only in the Options column, and only for the hovered
        ' non-folder child row. The offsets of 3 down and 6 across place it inside the cell.
        If e.Column Is cl_Options AndAlso (e.Node.GetValue(cl_LayerCategory) <> LayerCategoryEnum.Folder) Then
            If e.Node Is hovernode Then
                If e.Node.Level > 0 Then
                    optionsBounds.X += 6

                    e.Cache.DrawImage(ImageCollection1.Images(6), optionsBounds.Location)
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Keeps at most one Standard layer editable. Every other editable row among the direct
    ''' children of the Standard root is switched off, accepted and copied back into its node cell.
    ''' Rows without a LayerRow tag are skipped.
    ''' </summary>
    Private Sub SetOtherLayersNotEditable(layerrow As Workspace_Layers_DS.LayerRow)
        For Each StndLayer As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Layer.Nodes(1).Nodes


            Dim row = DirectCast(StndLayer.Tag, Workspace_Layers_DS.LayerRow)
            If row Is Nothing Then Continue For
            If row.LayerCategory = LayerCategoryEnum.Standard AndAlso row.LayerEditable AndAlso row IsNot layerrow Then
                row.LayerEditable = False
                row.AcceptChanges()
                StndLayer.SetValue(cl_LayerEditable, row.LayerEditable)

            End If


        Next

        WorkspaceLayersDS.AcceptChanges()
    End Sub

    Private Sub TreeListLayerSet_DoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TreeList_LayerSet.DoubleClick
        Dim TLHI As TreeListHitInfo = TreeList_LayerSet.CalcHitInfo(e.Location)

        ' A double-click on a snapshot row outside the capture column activates the LayerSnapshot
        ' stored in that row's cell.
        If Not TLHI.Node Is Nothing And Not TLHI.Column Is clCapture Then
            Dim snapShot As LayerSnapshot
            snapShot = CType(TLHI.Node.GetValue(cl_LayerSnapshotObj), LayerSnapshot)
            ActivateSnapshot(snapShot)
        End If

    End Sub

#End Region



End Class
