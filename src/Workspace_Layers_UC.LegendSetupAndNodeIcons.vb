' Looks up layers in the Layers tree and opens their options when the plot legend is
' double-clicked, keeps the preset link checkboxes so that at most one preset is linked, and
' toggles standard layer visibility in bulk. It also sets pencil and folder icons from
' ImageCollection1 indices, records folder collapse state and tracks the import flyout. Several
' handlers share form-level flags: PresetLinkClickedFlag ties BeforeFocusNode to CellValueChanged,
' PresetLoadInProgress brackets bulk visibility edits, and CanShowLayersImportFlyout gates the
' import flyout.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    '*******************************************************************************
    'Purpose:   Sets color ramp or sensitivity group for current adhoc color set to
    '           program default.  Taken from double-click on layer legend.
    '
    'Called by: FORMWorkspace.frmPlot
    '*******************************************************************************
    Friend Sub OpenColorMapSetupFromLegendDoubleClick()

        ' Walks every node in tree order and skips root nodes (Level 0) before reading the Tag
        ' row. Only the first visible color results layer opens its options, and if none is
        ' visible the double-click does nothing.
        For Each inNode As TreeListNode In TreeList_Layer.GetNodeList()
            If inNode.Level > 0 Then
                Dim inRow As Workspace_Layers_DS.LayerRow = inNode.Tag
                If inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.ColorResultsAnimations Then
                    If inRow.LayerVisible Then
                        ShowOptions(inNode)
                        Exit For
                    End If
                End If
            End If
        Next

    End Sub

    '*******************************************************************************
    'Purpose:   Sets the specific calculation workcase to program default. 
    '           Taken from double-click on layer legend.
    '
    'Called by: FORMWorkspace.frmPlot
    '*******************************************************************************
    Friend Sub OpenSCSetupFromLegendDoubleClick()

        For Each inNode As TreeListNode In TreeList_Layer.GetNodeList()
            If inNode.Level > 0 Then
                Dim inRow As Workspace_Layers_DS.LayerRow = inNode.Tag
                ' This is the same first-visible-match search as the color map version, here for
                ' the Sensitivity category.
                If inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Sensitivity Then
                    If inRow.LayerVisible Then
                        ShowOptions(inNode)
                        Exit For
                    End If
                End If
            End If
        Next

    End Sub

    '*******************************************************************************
    'Purpose:   Selects the Data Area node on the Layers tree.  Taken from double-click on layer legend.
    '
    'Called by: FORMWorkspace.frmPlot
    '*******************************************************************************
    Friend Sub OpenDASetupFromLegendDoubleClick()

        For Each inNode As TreeListNode In TreeList_Layer.GetNodeList()
            If inNode.Level > 0 Then
                Dim inRow As Workspace_Layers_DS.LayerRow = inNode.Tag
                ' This is the same search for the visible Data Area layer; hidden Data Area layers
                ' are ignored.
                If inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.DataArea Then
                    If inRow.LayerVisible Then
                        ShowOptions(inNode)
                        Exit For
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub TreeList_LayerSet_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles TreeList_LayerSet.CellValueChanged

        ' Edits in any column other than the link-scenario checkbox are ignored.
        If e.Column.Name Is cl_LinkScenario.Name Then
            If e.Value = True Then
                Dim inSnap As Workspace_Layers_Module.LayerSnapshot = e.Node.GetValue(cl_LayerSnapshotObj)
                Dim inID As Integer = inSnap.LayerPresetID
                ' Only top-level preset nodes are walked. Every node whose preset ID differs from
                ' the checked one is cleared, so at most one preset stays linked. For example,
                ' checking preset 3 while preset 1 is linked unchecks 1 and then links 3.
                For Each inNode As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_LayerSet.Nodes
                    Dim inSnap2 As Workspace_Layers_Module.LayerSnapshot = inNode.GetValue(cl_LayerSnapshotObj)
                    If inSnap2.LayerPresetID <> inID Then
                        inNode.SetValue(cl_LinkScenario, False)
                    End If
                Next

                LinkPresetToActiveScenario(inID)
            Else
                ' Unchecking unlinks whatever preset is linked to the active scenario, with no ID
                ' check.
                UnlinkPresetFromActiveScenario()
            End If

            'If the checkbox was clicked then the editor has focus.  Close it.
            TreeList_LayerSet.CloseEditor()
            ' Clearing the flag here stops the next focus change from being treated as a checkbox
            ' click.
            PresetLinkClickedFlag = False
        End If

    End Sub

    ''' <summary>
    ''' While PresetLinkClickedFlag is set, the focus change is cancelled and the clicked node's
    ''' link checkbox is inverted instead. The click toggles the link without moving the selection.
    ''' </summary>
    Private Sub TreeList_LayerSet_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles TreeList_LayerSet.BeforeFocusNode
        If PresetLinkClickedFlag Then
            e.CanFocus = False
            e.Node.SetValue(cl_LinkScenario, Not e.Node.GetValue(cl_LinkScenario))
            PresetLinkClickedFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Enablement is recomputed each time the menu is pressed, so the new-standard-from-workspace
    ''' item is usable only while the workspace diagram has a selection.
    ''' </summary>
    Private Sub bbl_NewLayer_ItemPress(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbl_NewLayer.ItemPress
        If FORMWorkspace.DiagramWS.Selection.Count > 0 Then
            bbNewStandardFromWS.Enabled = True
        Else
            bbNewStandardFromWS.Enabled = False
        End If
    End Sub

    Private Sub ToolTipController1_HyperlinkClick(sender As Object, e As HyperlinkClickEventArgs) Handles ToolTipController1.HyperlinkClick
        ' The "quick" link opens a modeless info form, and any other hyperlink opens the Layers
        ' help file.
        If e.Link = "quick" Then
            Dim quickInfoForm = New General_DropdownInfo_Form(General_DropdownInfo_Form.formUsageEnum.formUsageFromLayers)
            quickInfoForm.BringToFront()
            quickInfoForm.Show()
        Else
            HelpSource.HelpLinks(HelpSource.HelpEnum.Layers).OpenHelpFile()
        End If
    End Sub

    Public Sub ShowImportInfoFlyout()
        ' The flyout shows only while CanShowLayersImportFlyout is True. HideImportInfoFlyout
        ' clears it, so after a hide this method does nothing until the flag is set True again.
        If CanShowLayersImportFlyout = True Then
            Flyout_LayersImport.ShowPopup()
            IsLayersImportFlyoutShown = True
        End If

    End Sub

    Public Sub HideImportInfoFlyout()
        Flyout_LayersImport.HidePopup()
        CanShowLayersImportFlyout = False
        IsLayersImportFlyoutShown = False
    End Sub

    ''' <summary>
    ''' Returns the flag kept by Show and Hide, not the popup's own visibility.
    ''' </summary>
    Public Function GetImportInfoFlyoutState() As Boolean
        Return IsLayersImportFlyoutShown
    End Function

    Private Sub BTN_OpenImportAssistant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OpenImportAssistant.Click
        ' The dialog is modal and owned by FORMMDI. A form shown with ShowDialog is not disposed
        ' on close, so it is disposed here.
        Dim ImportData As New WorkspaceLayers_Import_Form()
        ImportData.ShowDialog(FORMMDI)
        ImportData.Dispose()
    End Sub

    ''' <summary>
    ''' Location to show all Layers only on the workspace
    ''' </summary>
    ''' <remarks>
    ''' Should be for only Workspace layers.
    ''' </remarks>
    Friend Sub ShowAllObjsLayerOnly()

        ' Passing True leaves the All Objects layer untouched. Despite the name this toggles: it
        ' hides all standard layers if any is visible, otherwise it shows them all.
        HideAllLayers(True)

    End Sub

    ''' <summary>
    ''' Toggles standard layers, plus All Objects unless KeepAllObjsShown, then writes the values
    ''' back to the grid and pushes them to the workspace.
    ''' </summary>
    Private Sub HideAllLayers(Optional ByVal KeepAllObjsShown As Boolean = False)

        Dim inLayerNodes As List(Of TreeListNode) = TreeList_Layer.GetNodeList()

        ' True when at least one standard layer is visible, which makes this call hide every
        ' standard layer, and the All Objects layer unless KeepAllObjsShown is set. Otherwise it
        ' shows them all, so each call toggles.
        Dim AllLayersHidden As Boolean = IsAnyStandardLayerVisible()

        'Set changed property flag so that it doesn't trigger anything in change layer visibility.
        PresetLoadInProgress = True

        ' Example: with one standard layer visible, AllLayersHidden is True, so every standard
        ' layer becomes hidden and non-editable. On the next call none is visible, so all are
        ' shown again but their editable state is left as it was.
        For Each inNode As TreeListNode In inLayerNodes
            If inNode.Level > 0 Then
                Dim inRow As Workspace_Layers_DS.LayerRow = inNode.Tag
                If inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Standard Or (inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.AllObjects AndAlso Not KeepAllObjsShown) Then
                    inRow.LayerVisible = Not AllLayersHidden
                    If AllLayersHidden Then
                        inRow.LayerEditable = Not AllLayersHidden
                    End If
                End If
                ' The visibility cell is rewritten for every non-root node, including untouched
                ' ones, so the grid matches its row. The editable cell is written only for
                ' standard layers.
                inNode.SetValue(cl_LayerVisible, inRow.LayerVisible)
                If inRow.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Standard Then
                    inNode.SetValue(cl_LayerEditable, inRow.LayerEditable)
                End If
            End If
        Next

        ' Commits the row edits so the dataset no longer reports them as pending changes.
        WorkspaceLayersDS.AcceptChanges()

        ' The flag is cleared only after all rows are set, and then the layers are applied to the
        ' workspace in a single pass.
        PresetLoadInProgress = False
        ApplyCurrentLayersToWorkspace()

    End Sub
    ''' <summary>
    ''' Type 1 gives the green pencil (17), type 2 the gray one (11), and type 3 the red-x pencil
    ''' (9), which falls back to gray when the layer is hidden. A read-only lock forces gray for
    ''' every type. Any other type leaves iconToSet at 0, so image 0 is used.
    ''' </summary>
    Private Sub SetNodePencilIcon(node As TreeListNode, type As Integer)

        'User object does not exist anymore, get out of here.
        If (CType(node.Tag, Workspace_Layers_DS.LayerRow)) Is Nothing Then Exit Sub

        Dim iconToSet As Integer
        If ComponentData.Lock.GetIsReadOnly() = True Then
            iconToSet = 11 ' If read only set all pencils to not editable
        Else
            Select Case type
                Case 1
                    iconToSet = 17 'green icon image
                Case 2
                    iconToSet = 11 'gray out icon image
                Case 3
                    iconToSet = 9 ' white pencil with red x icon image
                    If Not (CType(node.Tag, Workspace_Layers_DS.LayerRow)).LayerVisible Then
                        iconToSet = 11
                    End If
            End Select


        End If

        ' Closing and then posting the editor makes the new icon show at once, even if that cell
        ' was being edited.
        node.SetValue(cl_EditIcon, ImageCollection1.Images.Item(iconToSet))
        TreeList_Layer.CloseEditor()
        TreeList_Layer.PostEditor()
    End Sub
    Private Sub SetAllNodePencilIcons()
        'This sub sets the node pencil icons based on whether the layer is editable

        TreeList_Layer.BeginUpdate()
        ' Only non-root standard layer nodes get a pencil. They get type 1 when editable and type
        ' 2 otherwise, so type 3 is never passed from here. BeginUpdate and EndUpdate batch the
        ' repaint.
        Dim inLayerNodes As List(Of TreeListNode) = TreeList_Layer.GetNodeList()

        Dim type As Integer = 2
        For Each inNode As TreeListNode In inLayerNodes
            type = 2

            If inNode.Level > 0 AndAlso inNode.GetValue(cl_LayerCategory) = LayerCategoryEnum.Standard Then
                If inNode.GetValue(cl_LayerEditable) Then type = 1
                SetNodePencilIcon(inNode, type)
            End If
        Next

        TreeList_Layer.EndUpdate()
    End Sub
    Private Sub TreeList_Layer_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TreeList_Layer.ShowingEditor

        ' Rows with a negative LayerID skip every check below and can always be edited.
        Dim inNode As TreeListNode = TreeList_Layer.FocusedNode
        Dim inRow As Workspace_Layers_DS.LayerRow = inNode.Tag

        'bypass check for "new project" item
        If inRow.LayerID < 0 Then Exit Sub

        ' The visibility checkbox of a slurry-group color map layer cannot be toggled unless
        ' SSLEnabled is True. The map info is looked up by the row's LayerID.
        If TreeList_Layer.FocusedColumn Is cl_LayerVisible AndAlso inRow.LayerCategory = LayerCategoryEnum.ColorResultsAnimations Then
            Dim infoObj As Graphics.ColorMapInfo = Workspace_Layers_Module.ColorMapInfoByLayer.Item(inRow.LayerID)
            If infoObj.Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                If SSLEnabled = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' The options cell of the All Objects layer can never be opened for editing.
        If TreeList_Layer.FocusedColumn Is cl_Options AndAlso inRow.LayerCategory = LayerCategoryEnum.AllObjects Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Public Sub MoveLayerToFolder(LayerID As Integer, OldFolderID As Integer, NewFolderID As Integer)
        Dim CurrentFolder As LayersFolder = GetFolderByID(OldFolderID)
        Dim NewFolder As LayersFolder = GetFolderByID(NewFolderID)
        ' Nothing changes if the source folder has ID -1 or the target ID is -1.
        If CurrentFolder.FolderID = -1 OrElse NewFolderID = -1 Then
            'etiher you tried to move a folder or drop it outside the top level
            Return
        End If
        ' The move happens only if the layer is listed in the old folder. It is removed before it
        ' is added, so it never sits in both folders.
        If CurrentFolder.GetLayerIDsInFolder.Contains(LayerID) = True Then
            'remove layer from current folder and add to new folder
            CurrentFolder.RemoveLayerIDFromFolder(LayerID)
            NewFolder.AddLayerToFolder(LayerID)
        End If
    End Sub

    Private Sub mLayerInsert_Popup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mLayer.BeforePopup
        ' Captions and item visibility switch on whether the focused node is a folder. Folders get
        ' the color dropdown, and layers get the settings item.
        If TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder Then
            bbl_RenameLayer.Caption = "Rename Folder"
            bbl_DeleteLayer.Caption = "Delete Folder"
            bbl_DuplicateLayer.Caption = "Duplicate Folder"
            bbl_Settings.Visibility = BarItemVisibility.Never
            bbl_FolderColorDropdown.Visibility = BarItemVisibility.Always
        Else
            bbl_RenameLayer.Caption = "Rename Layer"
            bbl_DeleteLayer.Caption = "Delete Layer"
            bbl_DuplicateLayer.Caption = "Duplicate Layer"
            bbl_Settings.Visibility = BarItemVisibility.Always
            bbl_FolderColorDropdown.Visibility = BarItemVisibility.Never
        End If
    End Sub

    Private Sub bbl_FolderColorDropdown_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbl_FolderColorBlue.ItemClick, bbl_FolderColorTeal.ItemClick, bbl_FolderColorGreen.ItemClick, bbl_FolderColorYellow.ItemClick, bbl_FolderColorBrown.ItemClick, bbl_FolderColorRed.ItemClick, bbl_FolderColorPurple.ItemClick, bbl_FolderColorPink.ItemClick
        'update folder object
        Dim CurrentFolder As LayersFolder = GetFolderByID(TreeList_Layer.FocusedNode.GetValue(cl_LayerID))

        'assign the new index
        Dim NewFolderIconIndex As Integer = CurrentFolder.FolderIconIndex
        ' The value starts from the folder's current index, so an item name not matched below
        ' keeps the existing color. Each color item maps to a fixed index in the tree's state
        ' image list.
        Select Case e.Item.Name
            Case "bbl_FolderColorBlue"
                NewFolderIconIndex = 20
            Case "bbl_FolderColorTeal"
                NewFolderIconIndex = 27
            Case "bbl_FolderColorGreen"
                NewFolderIconIndex = 23
            Case "bbl_FolderColorYellow"
                NewFolderIconIndex = 28
            Case "bbl_FolderColorBrown"
                NewFolderIconIndex = 22
            Case "bbl_FolderColorRed"
                NewFolderIconIndex = 26
            Case "bbl_FolderColorPurple"
                NewFolderIconIndex = 25
            Case "bbl_FolderColorPink"
                NewFolderIconIndex = 24
        End Select
        CurrentFolder.FolderIconIndex = NewFolderIconIndex

        'reset node image
        TreeList_Layer.FocusedNode.StateImageIndex = CurrentFolder.FolderIconIndex
        TreeList_Layer.CloseEditor()
        TreeList_Layer.PostEditor()
    End Sub

    ''' <summary>
    ''' Recursively sets all the folder nodes' image to the user object's value
    ''' </summary>
    ''' <param name="Nodes">the nodes to iterate through</param>
    Friend Sub SetAllFolderIconsRecursive(Nodes As TreeListNodes)

        For Each node As TreeListNode In Nodes
            ' Non-folder nodes are skipped along with their children, so the recursion only
            ' descends through folder nodes.
            If node.GetValue(cl_LayerCategory) <> LayerCategoryEnum.Folder Then Continue For
            Dim CurrentFolder As LayersFolder = GetFolderByID(node.GetValue(cl_LayerID))
            node.StateImageIndex = CurrentFolder.FolderIconIndex
            If node.HasChildren Then
                SetAllFolderIconsRecursive(node.Nodes)
            End If
        Next
        TreeList_Layer.CloseEditor()
        TreeList_Layer.PostEditor()
    End Sub

    ''' <summary>
    ''' Handles both collapse and expand. It stores Not Expanded, so the folder keeps its collapsed
    ''' state for later use.
    ''' </summary>
    Private Sub TreeList_Layer_AfterCollapse(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles TreeList_Layer.AfterCollapse, TreeList_Layer.AfterExpand
        Dim CurrentNode As TreeListNode = e.Node
        ' Root-level nodes and the top-level folder (ID -1) are never recorded.
        If CurrentNode.Level <= 0 Then Exit Sub
        If CurrentNode.GetValue(cl_LayerCategory) = LayerCategoryEnum.Folder Then
            Dim CurrentFolder As LayersFolder = GetFolderByID(CurrentNode.GetValue(cl_LayerID))
            If Not CurrentFolder.FolderID = -1 Then 'ignore the top level folder
                CurrentFolder.FolderCollapsed = Not CurrentNode.Expanded
            End If
        End If
    End Sub

    Private Sub Workspace_Layers_UC_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeList_Layer.KeyDown
        ' ShiftKeyDown tracks whether Shift is held while the Layers tree has focus. KeyUp clears
        ' it, so a release outside the tree leaves it set.
        If e.KeyCode = Keys.ShiftKey Then ShiftKeyDown = True
    End Sub

    Private Sub Workspace_Layers_UC_KeyUp(sender As Object, e As KeyEventArgs) Handles TreeList_Layer.KeyUp
        If e.KeyCode = Keys.ShiftKey Then ShiftKeyDown = False
    End Sub
End Class
