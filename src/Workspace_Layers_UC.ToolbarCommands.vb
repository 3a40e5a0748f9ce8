' Handles every click on the layers panel's toolbar and shortcut menus in one handler that
' branches on the clicked item's name: creating, renaming, deleting, reordering, copying, showing
' and editing layers and folders, and saving or loading layer files. Each layer is a row in the
' workspace layers dataset, shown as a node in TreeList_Layer that carries the row in its Tag.
' Every snapshot node in TreeList_LayerSet holds a per-layer state dictionary that must gain or
' lose an entry whenever a layer is added, copied or deleted. After whichever branch runs, the
' handler renumbers sort values under both root nodes, commits the dataset and reapplies the
' active layer display to the workspace.
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Management
Imports System.Net.NetworkInformation

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub BarManager1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        ' An open setup form is closed and released before any action runs, except when the
        ' clicked item is the preset help item, which leaves it open.
        If (frmWorkspaceLayersSetup Is Nothing) Or (e.Item.Name Is PIC_PresetHelp.Name) Then
        Else
            frmWorkspaceLayersSetup.Close()
            frmWorkspaceLayersSetup = Nothing
        End If

        Dim LayerCategory As Workspace_Layers_Module.LayerCategoryEnum
        ' True for every item that creates something new, whether a layer of any category or a
        ' folder. Both the toolbar button and its list-menu twin are included so that either one
        ' takes the same creation path below.
        Dim ShortcutMenuItems As Boolean = (e.Item.Name = bbNewColorMapAnimation.Name OrElse
                                            e.Item.Name = bbNewStandard.Name OrElse
                                            e.Item.Name = bbNewScenarioComparison.Name OrElse
                                            e.Item.Name = bbl_NewStandardLayer.Name OrElse
                                            e.Item.Name = bbl_NewColorMap.Name OrElse
                                            e.Item.Name = bbNewStandardFromWS.Name OrElse
                                            e.Item.Name = bbl_NewStandardFromWS.Name OrElse
                                            e.Item.Name = bbNewScenarioComparison.Name OrElse
                                            e.Item.Name = bbl_CreateFolder.Name OrElse
                                            e.Item.Name = bbNewDesignAlert.Name OrElse
                                            e.Item.Name = bbNewStandardFromOutputControl.Name OrElse
                                            e.Item.Name = bbl_NewStandardFromOutputControl.Name)

        If ShortcutMenuItems = True Then
            Dim itemType As String = e.Item.Name
            ' Maps the clicked item to a category. The colour-map pair gives
            ' ColorResultsAnimations, and the folder item gives Folder. Any other creation item
            ' falls through to Standard, including the plain, from-WS and from-output-control
            ' variants.
            If itemType = bbNewColorMapAnimation.Name OrElse
                itemType = bbl_NewColorMap.Name Then
                LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.ColorResultsAnimations
            ElseIf itemType = bbNewScenarioComparison.Name Then
                LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.ScenarioComparison
            ElseIf itemType = bbNewDesignAlert.Name Then
                LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.DesignAlert
            ElseIf itemType = bbl_CreateFolder.Name Then
                LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Folder
            Else
                LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Standard
            End If
        End If

        If ShortcutMenuItems = True Then
            Dim newLayerTextBox As New General_Textbox_Form
            ' One text-entry form serves both folders and layers; only its title and header
            ' wording change with the clicked item.
            newLayerTextBox.Text = If(e.Item.Name = bbl_CreateFolder.Name, "New Folder", "New Layer")
            newLayerTextBox.TXT_Name.Text = ""
            newLayerTextBox.LBL_Header.Text = If(e.Item.Name = bbl_CreateFolder.Name, "New Folder Name:", "New Layer Name:")
            If newLayerTextBox.ShowDialog(Me) = DialogResult.OK Then
                Dim newLayerText As String = newLayerTextBox.TXT_Name.Text
                ' An empty name, or a cancelled dialog, ends the creation branch without inserting
                ' anything.
                If newLayerText > "" Then
                    Dim newLayer As Workspace_Layers_DS.LayerRow

                    ' Each creation item passes a different set of optional flags to LayerInsert.
                    ' The toolbar and list-menu versions of the same action share one call.
                    Select Case e.Item.Name
                        Case bbNewStandardFromOutputControl.Name, bbl_NewStandardFromOutputControl.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, False, , True, , , True)
                        Case bbNewStandard.Name, bbl_NewStandardLayer.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, , , True)
                        Case bbNewStandardFromWS.Name, bbl_NewStandardFromWS.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, , , , True)
                        Case bbNewColorMapAnimation.Name, bbl_NewColorMap.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, True)
                        Case bbNewScenarioComparison.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, True)
                        Case bbNewDesignAlert.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory, True)
                            ' A design-alert layer gets a default spec entry keyed by its new ID,
                            ' added only if none exists yet, so later ApplyColors lookups find it.
                            If Not Workspace_Layers_Module.DesignAlertSpecByLayer.ContainsKey(newLayer.LayerID) Then
                                Workspace_Layers_Module.DesignAlertSpecByLayer.Add(newLayer.LayerID, New Workspace_Layers_Module.LayerDesignAlertSpec)
                            End If
                        Case bbl_CreateFolder.Name
                            newLayer = Workspace_Layers_Module.LayerInsert(newLayerText, LayerCategory)
                            ' A folder is also registered in the workspace's FolderCollection
                            ' under the same ID as its layer row. Deleting and copying later look
                            ' it up there.
                            Dim tmpFolder As New LayersFolder(newLayer.LayerID)
                            FORMMDI.WorkspaceLayers.FolderCollection.Add(tmpFolder)
                    End Select

                    If newLayer Is Nothing Then
                    Else
                        Dim newNode As TreeListNode
                        ' The new node is added with no parent node. The layer row is stored in
                        ' Tag so other branches can read it back from the focused node.
                        newNode = AddLayerNode(newLayer.LayerID, newLayer.LayerSort, newLayer.LayerCategory, newLayer.LayerName, newLayer.LayerVisible, newLayer.LayerEditable, Nothing)
                        newNode.Tag = newLayer

                        TreeList_Layer.FocusedNode = newNode
                        ' Standard layers get pencil icon 1 and every other category gets icon 2.
                        ' SetAllNodePencilIcons at the end of this branch then refreshes all
                        ' nodes.
                        If newLayer.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Standard Then
                            SetNodePencilIcon(newNode, 1)
                        Else
                            SetNodePencilIcon(newNode, 2)
                        End If
                    End If

                    ' When a new Layer is added, add a setting for the active state to the snapshot
                    For Each tmpSnapshotNode As TreeListNode In TreeList_LayerSet.Nodes
                        ' The snapshot object is read from the node, given an entry for the new
                        ' layer with both flags False, and written back to the node and to its
                        ' slot in LayerSnapshotList. This keeps the tree and the shared list
                        ' pointing at the same updated state.
                        Dim tmpSnapshotObj As Workspace_Layers_Module.LayerSnapshot = tmpSnapshotNode.GetValue(cl_LayerSnapshotObj)

                        Dim tmpIndex As Integer = Workspace_Layers_Module.LayerSnapshotList.IndexOf(tmpSnapshotObj)

                        tmpSnapshotObj.LayerStatesDict.Add(newLayer.LayerID, Tuple.Create(Of Boolean, Boolean)(False, False))
                        tmpSnapshotNode.SetValue(cl_LayerSnapshotObj, tmpSnapshotObj)
                        Workspace_Layers_Module.LayerSnapshotList(tmpIndex) = tmpSnapshotObj
                    Next

                    ' After the tree changes, the displayed text parameters, the undefined-layer
                    ' icon and every node's pencil icon are refreshed.
                    LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentSelectedParameters, -999, False, False)
                    SetLayerUndefinedIcon(True)
                    SetAllNodePencilIcons()
                End If
            End If

        ElseIf e.Item.Name = bbl_RenameLayer.Name Then
            Dim renameLayer As New General_Textbox_Form
            ' Rename works on the focused node's layer row. The category column decides whether
            ' the dialog says Folder or Layer, and the current name is pre-filled.
            Dim tmpLayer As Workspace_Layers_DS.LayerRow = TreeList_Layer.FocusedNode.Tag
            renameLayer.Text = If(TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder, "Rename Folder", "Rename Layer")
            renameLayer.TXT_Name.Text = tmpLayer.LayerName
            renameLayer.LBL_Header.Text = If(TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder, "Folder Name:", "Layer Name:")
            If renameLayer.ShowDialog(Me) = DialogResult.OK Then
                Dim newLayerName As String = renameLayer.TXT_Name.Text
                If newLayerName > "" Then
                    ' The new name goes both into the dataset row and into the node's display
                    ' column. AcceptChanges then commits the row so it is no longer marked as
                    ' modified.
                    tmpLayer.LayerName = newLayerName
                    TreeList_Layer.FocusedNode.SetValue(cl_Layer, newLayerName)
                    Workspace_Layers_Module.WorkspaceLayersDS.AcceptChanges()
                End If
            End If

        ElseIf e.Item.Name = bbl_DeleteLayer.Name Then
            Dim deleteLayerText As String = "Are you sure you want to delete this layer? "

            ' Folders get a stronger warning because the delete below also removes everything
            ' under them.
            If TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder Then
                deleteLayerText = "Deleting a folder will also delete all of its contents. Are you sure you want to delete this folder? "
            End If

            ' The confirmation shows the warning text followed by the focused node's layer name on
            ' its own line.
            Dim answer = MsgBox(deleteLayerText & vbCrLf & vbCrLf & TreeList_Layer.FocusedNode.GetValue(cl_Layer), MsgBoxStyle.YesNo, AFTAppName)
            If answer = MsgBoxResult.Yes Then
                ' Only nodes below the top level are deleted. The top-level nodes are the two
                ' roots that the sort renumbering at the end walks as Nodes(0) and Nodes(1).
                If TreeList_Layer.FocusedNode.Level >= 1 Then
                    Dim tmpLayer As Workspace_Layers_DS.LayerRow = TreeList_Layer.FocusedNode.Tag
                    ' When a Layer is deleted, remove from all snapshots
                    For Each tmpSnapshotNode As TreeListNode In TreeList_LayerSet.Nodes
                        ' Each snapshot drops its entry for the deleted layer. The object is
                        ' written back to the node and to the list, and the snapshot icon is
                        ' refreshed to reflect its changed contents.
                        Dim tmpSnapshotObj As Workspace_Layers_Module.LayerSnapshot = tmpSnapshotNode.GetValue(cl_LayerSnapshotObj)

                        Dim tmpIndex As Integer = Workspace_Layers_Module.LayerSnapshotList.IndexOf(tmpSnapshotObj)

                        tmpSnapshotObj.LayerStatesDict.Remove(tmpLayer.LayerID)
                        tmpSnapshotNode.SetValue(cl_LayerSnapshotObj, tmpSnapshotObj)
                        Workspace_Layers_Module.LayerSnapshotList(tmpIndex) = tmpSnapshotObj
                        UpdateSnapshotIcon(tmpSnapshotNode)
                    Next

                    ' For a folder, its FolderCollection entry is removed and its child layers are
                    ' deleted recursively. This happens before the folder's own row and node are
                    ' removed, because the recursion needs the node's Nodes collection.
                    If TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder Then
                        Dim thisFolder = Workspace_Layers_Module.GetFolderByID(CInt(TreeList_Layer.FocusedNode.GetValue(cl_LayerID)))
                        If FolderCollection.Contains(thisFolder) = True Then FolderCollection.Remove(thisFolder)
                        DeleteLayersRecursive(TreeList_Layer.FocusedNode.Nodes)
                    End If

                    ' The row is deleted from the dataset first, then the node is removed from the
                    ' tree.
                    Workspace_Layers_Module.LayerDelete(tmpLayer)
                    TreeList_Layer.FocusedNode.Remove()
                    ' Legends are reloaded from whatever layer is the current colour-map layer
                    ' after the deletion.
                    Workspace_Layers_Module.LoadAnimationLegends(CurrentColorMapLayerID)
                    Workspace_Layers_Module.LoadColorMapLegend(CurrentColorMapLayerID)
                    ' If a current design-alert layer with a spec still exists, its colours are
                    ' reapplied; otherwise the design-alert legend is hidden. The
                    ' scenario-comparison check below follows the same pattern. With And, both
                    ' sides of each test are always evaluated.
                    If CurrentDesignAlertLayerID() > -1 And Workspace_Layers_Module.DesignAlertSpecByLayer.ContainsKey(CurrentDesignAlertLayerID()) Then
                        Workspace_Layers_Module.DesignAlertSpecByLayer(CurrentDesignAlertLayerID()).ApplyColors()
                    Else
                        Workspace_Layers_Module.LBL_DesignAlertLegend.Visible = False
                    End If
                    If CurrentScenarioComparisonLayerID() > -1 And Workspace_Layers_Module.ScenarioComparisonSpecByLayer.ContainsKey(CurrentScenarioComparisonLayerID()) Then
                        Workspace_Layers_Module.ScenarioComparisonSpecByLayer(CurrentScenarioComparisonLayerID()).ApplyColors()
                    Else
                        Workspace_Layers_Module.LBL_ScenarioComparisonLegend.Visible = False
                    End If
                End If
            End If

        ElseIf e.Item.Name = bbl_MoveLayerUp.Name Then
            ' Moves the focused node one position earlier among its siblings; for example, index 3
            ' becomes 2. Its sort value is rewritten by the renumbering at the end of the handler.
            TreeList_Layer.SetNodeIndex(TreeList_Layer.FocusedNode, TreeList_Layer.GetNodeIndex(TreeList_Layer.FocusedNode) - 1)

        ElseIf e.Item.Name = bbl_MoveLayerDown.Name Then
            ' Moves the focused node one position later among its siblings; for example, index 3
            ' becomes 4.
            TreeList_Layer.SetNodeIndex(TreeList_Layer.FocusedNode, TreeList_Layer.GetNodeIndex(TreeList_Layer.FocusedNode) + 1)

        ElseIf e.Item.Name = bbl_DuplicateLayer.Name Then
            Dim duplicateLayerTextBox As New General_Textbox_Form

            ' Get the ID of both the focused node and its parent node so we can insert the duplicate right below the focused node
            Dim tmpNode As TreeListNode = TreeList_Layer.FocusedNode
            ' The focused node's row is the copy source. Its parent is reused below so the copy
            ' lands in the same branch of the tree.
            Dim tmpLayer As Workspace_Layers_DS.LayerRow = tmpNode.Tag

            duplicateLayerTextBox.Text = If(TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder, "Copy Folder", "Copy Layer")
            duplicateLayerTextBox.TXT_Name.Text = tmpLayer.LayerName & " (Copy)"
            duplicateLayerTextBox.LBL_Header.Text = If(TreeList_Layer.FocusedNode.GetValue(cl_LayerCategory) = Workspace_Layers_Module.LayerCategoryEnum.Folder, "Copy Folder Name:", "Copy Layer Name:")
            If duplicateLayerTextBox.ShowDialog(Me) = DialogResult.OK Then
                Dim newLayerName As String = duplicateLayerTextBox.TXT_Name.Text
                If newLayerName > "" Then
                    Dim newLayer As Workspace_Layers_DS.LayerRow
                    ' LayerCopy creates the new row under the entered name. The copy's node then
                    ' takes the source's visible and editable flags and is placed under the source
                    ' node's parent.
                    newLayer = Workspace_Layers_Module.LayerCopy(tmpLayer, newLayerName)

                    Dim dupNode As TreeListNode = Nothing
                    If newLayer Is Nothing Then
                    Else
                        dupNode = AddLayerNode(newLayer.LayerID, newLayer.LayerSort, newLayer.LayerCategory, newLayer.LayerName, tmpLayer.LayerVisible, tmpLayer.LayerEditable, tmpNode.ParentNode)
                        dupNode.Tag = newLayer

                        TreeList_Layer.FocusedNode = dupNode
                    End If

                    ' When a new Layer is added, add a setting for the active state to the snapshot
                    For Each tmpSnapshotNode As TreeListNode In TreeList_LayerSet.Nodes
                        ' As with a new layer, every snapshot gains an entry for the copy with
                        ' both flags False, and the change is written back to both the node and
                        ' LayerSnapshotList.
                        Dim tmpSnapshotObj As Workspace_Layers_Module.LayerSnapshot = tmpSnapshotNode.GetValue(cl_LayerSnapshotObj)

                        Dim tmpIndex As Integer = Workspace_Layers_Module.LayerSnapshotList.IndexOf(tmpSnapshotObj)

                        tmpSnapshotObj.LayerStatesDict.Add(newLayer.LayerID, Tuple.Create(Of Boolean, Boolean)(False, False))
                        tmpSnapshotNode.SetValue(cl_LayerSnapshotObj, tmpSnapshotObj)
                        Workspace_Layers_Module.LayerSnapshotList(tmpIndex) = tmpSnapshotObj
                    Next

                    ' Copying a folder creates a new folder entry under the copy's ID. When the
                    ' source folder's FolderID is not -1, its collapsed state and icon index are
                    ' carried over; otherwise the new folder keeps its defaults. The source's
                    ' children are then copied recursively under the new node.
                    If tmpLayer.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Folder Then
                        Dim oldFolder = Workspace_Layers_Module.GetFolderByID(tmpLayer.LayerID)
                        Dim targetFolder = New LayersFolder(newLayer.LayerID)
                        If oldFolder.FolderID <> -1 Then
                            targetFolder.FolderCollapsed = oldFolder.FolderCollapsed
                            targetFolder.FolderIconIndex = oldFolder.FolderIconIndex
                        End If
                        FolderCollection.Add(targetFolder)
                        DuplicateLayersRecursive(tmpNode.Nodes, dupNode)
                    End If
                    SetAllNodePencilIcons()
                    ' Folder icons are reset from the second root node downward after the copy.
                    SetAllFolderIconsRecursive(TreeList_Layer.Nodes.Item(1).Nodes)
                End If
            End If

        ElseIf e.Item.Name = bbl_ShowHideLayer.Name Then
            ' Toggles layer visibility through HideAllLayers with False.
            HideAllLayers(False)

        ElseIf e.Item.Name = bbl_EditLayer.Name Then
            ' Editability is toggled for all standard layers as a group. If any standard layer is
            ' editable, all of them become non-editable; if none are, all become editable. Root
            ' nodes, nodes whose clLayerName value is "1", and non-standard categories are left
            ' unchanged.
            Dim tmpToggleNodeList = TreeList_Layer.GetNodeList
            Dim tmpAllStandardIsEditable As Boolean = IsAnyStandardLayerEditable()

            For Each tmpNode As TreeListNode In tmpToggleNodeList
                If tmpNode.Level > 0 And CStr(tmpNode.GetValue(clLayerName)) <> "1" Then
                    Dim tmpLayer As Workspace_Layers_DS.LayerRow = tmpNode.Tag
                    If tmpLayer.LayerCategory = Workspace_Layers_Module.LayerCategoryEnum.Standard Then
                        ' The row and the node's editable column are set together so the tree and
                        ' the dataset agree, and AcceptChanges after the loop commits the change.
                        tmpLayer.LayerEditable = Not tmpAllStandardIsEditable
                        tmpNode.SetValue(cl_LayerEditable, tmpLayer.LayerEditable)
                    End If
                End If
            Next
            Workspace_Layers_Module.WorkspaceLayersDS.AcceptChanges()
        ElseIf e.Item.Name = bbl_Settings.Name Then
            ' Opens the options for whichever node is focused.
            ShowOptions(TreeList_Layer.FocusedNode)
        ElseIf e.Item.Name = bbl_SaveLayers.Name Then
            ' The save form supplies the full file name, the IDs of the layers to write and a flag
            ' for including the current settings.
            Dim SaveFileForm As New WorkspaceLayers_Save_Form
            Dim nResult As DialogResult = SaveFileForm.ShowDialog()

            If nResult = DialogResult.OK Then
                ' The writer is closed right after SaveAllLayers to flush the file.
                ' RevertTemporaryAncestryMapping runs only after a completed save.
                Dim tmpStream As New StreamWriter(SaveFileForm.FileNameFull)
                SaveAllLayers(tmpStream, SaveFileForm.LayerIDSToSave, SaveFileForm.SaveCurrentGLS)
                tmpStream.Close()
                RevertTemporaryAncestryMapping()
            End If

            ' The save form is disposed whether the dialog was confirmed or cancelled.
            SaveFileForm.Dispose()

        ElseIf e.Item.Name = bbl_LoadLayers.Name Then
            Dim strOpenTitle As String
            Dim strFilter As String
            Dim strInitialExt As String
            Dim strInitialFileName As String
            Dim istrDialogResult As DialogResult

            strOpenTitle = "Open File"
            ' The filter lists layer template files first, then the model and Visual Report
            ' Control extensions for the current app type, then all files.
            strFilter = "Layer Template File (*.ltf)|*.ltf|" & GetAppTypeModelExtensionFilterString() & "|" & GetAppTypeVRControlExtensionFilterString() & "|All (*.*)|*.*"
            strInitialExt = ".ltf"
            strInitialFileName = "*.ltf"

            istrDialogResult = Common_Mod.DisplayOpenFileDialog(strOpenTitle, strFilter, strInitialExt, strInitialFileName, Nothing, Environment.CurrentDirectory)
            If istrDialogResult = DialogResult.OK Then
                ' The extension is the text after the last dot of the chosen file name.
                ' List.Contains compares it case-sensitively, so only lower-case extensions match
                ' this list; any other file stops with an error message before the file is opened.
                Dim validFileTypes As New List(Of String) From {"ltf", "fvs", "avs", "ivs", "rvs", "fth", "aro", "imp", "xtr"}
                Dim fileExt As String = FORMMDI.CMDialogOpen.FileName.Split(".").Last()
                If Not validFileTypes.Contains(fileExt) Then
                    Dim msg As String = "The selected file is not a valid file type. Please select a Layer Template file, existing model file, or Visual Report Control file."
                    Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Dim tmpFileNum As Integer
                    Dim tmpReturnString As String
                    Dim tmpUpgradeAssumed As Integer

                    tmpFileNum = FreeFile()
                    ' The file is opened for shared input. The Try/Finally below closes it even if
                    ' reading throws.
                    FileOpen(tmpFileNum, FORMMDI.CMDialogOpen.FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    Try

                    ' Layer templates and the four extensions grouped with them are read as layer
                    ' sections headed by "[Layer]". The last ReadAllLayers argument is False only
                    ' for ltf. The remaining extensions are treated as Visual Report Control
                    ' files, whose scenario parameters are turned into a single new layer.
                    If fileExt = "ltf" Or fileExt = "fth" Or fileExt = "aro" Or fileExt = "imp" Or fileExt = "xtr" Then 'I either load all of the layers or all of the folders
                        Dim tmpTestingForVLabeColumn As Boolean
                        Dim tmpTestingForLabelColumn As Boolean

                        'This is the layer header info
                        tmpReturnString = "[Layer]"

                        tmpTestingForVLabeColumn = False
                        tmpTestingForLabelColumn = False
                        ' LoadHeadingData reads from the open file starting at the heading passed
                        ' in tmpReturnString, and also fills the upgrade value and the two
                        ' column-test flags.
                        LoadHeadingData(tmpFileNum, tmpReturnString, tmpUpgradeAssumed, tmpTestingForVLabeColumn, tmpTestingForLabelColumn)

                        If fileExt = "ltf" Then
                            tmpTestingForLabelColumn = False
                            ReadAllLayers(tmpFileNum, Nothing, tmpTestingForLabelColumn, True, False)
                        Else
                            tmpTestingForLabelColumn = False
                            ReadAllLayers(tmpFileNum, Nothing, tmpTestingForLabelColumn, True, True)
                        End If
                    Else
                        Const ScenarioPositionInVRHeaderString As Integer = 10 ' A constant we'll send to the DatabaseObject that will return the scenario portion of the Visual Report Control header string
                        Dim tmpDatabaseObj As DatabaseObject = DatabaseObj(objtypesEnum.objtypeModel)
                        ' The section heading for a Visual Report Control file comes from the
                        ' model database object, not from a fixed string as in the layer branch.
                        tmpReturnString = tmpDatabaseObj.GetDBSectionHeader(ScenarioPositionInVRHeaderString)

                        ' Now read the heading data and extract the VR params
                        Dim tmpTestingForLabelColumn As Boolean = False
                        Dim tmpTestingForVLabeColumn As Boolean = False
                        LoadHeadingData(tmpFileNum, tmpReturnString, tmpUpgradeAssumed, tmpTestingForLabelColumn, tmpTestingForVLabeColumn)

                        ' Now create a dictionary and store the other lines in the heading data section, which contain the VR Params
                        Dim sLines As New Dictionary(Of String, String)
                        ' The remaining lines of the heading section are collected into sLines,
                        ' which the scenario conversion below reads.
                        ReturnLinesStoredAsDictionary(sLines)

                        ' Convert these lines into displaytextlayer params
                        ScenarioMgr.Scenario(1).ConvertScenarioVRParamsToDisplayTextLayerParams(sLines)

                        ' Now create a layer
                        ComponentData.CreateLayerFromConvertedParams(VRParamsConvertedForLayers, False, "", True)

                        ' Re-initialize VRParamsConvertedForLayers
                        VRParamsConvertedForLayers = New List(Of ParameterCombination)

                    End If

                    Finally
                        ' The file number from FreeFile is released on every path through the Try.
                        FileClose(tmpFileNum)
                    End Try
                End If

                ' After a load, the tree is rebuilt from the data and then sorted. This happens
                ' even when the extension check rejected the file.
                FORMMDI.WorkspaceLayers.LoadNodes()
                SortNodes()
            End If

        ElseIf e.Item.Name = bbl_GlobalLayerSettings.Name Then
            ' Opens the global layer settings.
            LaunchGlobalSettings()

        ElseIf e.Item.Name = bbl_LayersHelp.Name Then
            ' The help form is shown without blocking, so the layer panel stays usable while it is
            ' open.
            Dim tmpHelp As New General_DropdownInfo_Form(General_DropdownInfo_Form.formUsageEnum.formUsageFromLayers)
            tmpHelp.BringToFront()
            tmpHelp.Show()

        End If

        ' Everything from here runs after every click, whichever branch handled it.
        EnableToolbarItems()

        ' CurrentSortVal is a shared counter that UpdateSortValuesRecursive advances. It is reset
        ' before each root so the children of both roots are numbered from zero in tree order, and
        ' AcceptChanges then commits the new sort values.
        CurrentSortVal = 0
        UpdateSortValuesRecursive(TreeList_Layer.Nodes(0).Nodes)

        CurrentSortVal = 0
        UpdateSortValuesRecursive(TreeList_Layer.Nodes(1).Nodes)
        Workspace_Layers_Module.WorkspaceLayersDS.AcceptChanges()

        ' The pipe and junction layers and the selected text parameters for both object types are
        ' reapplied to the workspace.
        ApplyPipeAndJunctionLayers()
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
        ' Only one colouring is applied, in order of precedence: a current colour-map layer with
        ' stored info, else a current scenario-comparison layer with a spec, else a current
        ' design-alert layer with a spec. If none qualify, nothing is recoloured here.
        If CurrentColorMapLayerID() > -1 And Workspace_Layers_Module.ColorMapInfoByLayer.Keys.Contains(CurrentColorMapLayerID) Then
            ColorMapInfoByLayer(CurrentColorMapLayerID).ApplyMapOrAnimationToWorkspace(False)
        ElseIf CurrentScenarioComparisonLayerID() > -1 And Workspace_Layers_Module.ScenarioComparisonSpecByLayer.ContainsKey(CurrentScenarioComparisonLayerID()) Then
            Workspace_Layers_Module.ScenarioComparisonSpecByLayer(CurrentScenarioComparisonLayerID()).ApplyColors()
        ElseIf CurrentDesignAlertLayerID() > -1 And Workspace_Layers_Module.DesignAlertSpecByLayer.ContainsKey(CurrentDesignAlertLayerID()) Then
            Workspace_Layers_Module.DesignAlertSpecByLayer(CurrentDesignAlertLayerID()).ApplyColors()
        End If
        ' The animation-layer visibility is checked last, after every other display step above.
        AnimLayerVisibleCheck()
    End Sub

End Class
