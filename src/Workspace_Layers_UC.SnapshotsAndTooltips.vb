' Keeps the layer tree and the layer-preset tree of the workspace layers control in step with
' their data. It sorts nested layer nodes and counts or tests standard layers. It loads and saves
' the layers dataset, and it creates, renames, duplicates and deletes presets. It also supplies
' tooltips for both trees and sets state icons on color map, scenario comparison and design alert
' layers. Presets live both in LayerSnapshotList and in TreeList_LayerSet nodes, where each node
' holds its LayerSnapshot object in the cl_LayerSnapshotObj column, so every preset edit touches
' both. SetLayerUndefinedIcon writes node image indexes, and the layer tooltip handler reads them
' back: it explains a layer only when SelectImageIndex is not -1.
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports ParametricDataDotNetStandard

Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "SORT Code"
    ''' <summary>
    ''' Sorts depth-first: it recurses into a node's children before sorting that node's own
    ''' children by cl_LayerSort ascending, so the deepest levels are ordered first. Leaf nodes are
    ''' never sorted, and the collection passed in is not sorted itself, only the child lists below
    ''' it. The sort goes through the TreeList_Layer of FORMMDI.WorkspaceLayers rather than through
    ''' Me.
    ''' </summary>
    Public Sub SortNodesRecursive(ByVal Nodes As TreeListNodes)
        ' If we have sub-items in this level, do children first so
        ' they can be sorted as well.
        Dim ANode As TreeListNode
        For Each ANode In Nodes
            If ANode.HasChildren Then
                SortNodesRecursive((ANode.Nodes))
                FORMMDI.WorkspaceLayers.TreeList_Layer.Sort(ANode, FORMMDI.WorkspaceLayers.cl_LayerSort, SortOrder.Ascending, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the flat node list and counts nodes below the root level whose LayerRow has
    ''' LayerCategory 0. Top-level nodes and nodes with no LayerRow in Tag are not counted, so an
    ''' empty tree gives 0.
    ''' </summary>
    Private Function GetNumStandardLayers() As Integer
        Dim Nodes As List(Of TreeListNode)
        Dim Node As TreeListNode

        Nodes = TreeList_Layer.GetNodeList
        GetNumStandardLayers = 0

        For Each Node In Nodes
            If Node.Level > 0 Then
                ' Layer nodes carry their dataset row in Tag; nodes without one are skipped
                ' instead of failing on the category test.
                Dim LayerRow As Workspace_Layers_DS.LayerRow = Node.Tag
                If LayerRow Is Nothing Then Continue For
                If LayerRow.LayerCategory = 0 Then
                    GetNumStandardLayers += 1
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Uses the same filter as GetNumStandardLayers but stops at the first category-0 layer that is
    ''' visible. It returns False when no such layer exists or the tree is empty.
    ''' </summary>
    Private Function IsAnyStandardLayerVisible() As Boolean
        Dim Nodes As List(Of TreeListNode)
        Dim Node As TreeListNode

        Nodes = TreeList_Layer.GetNodeList
        IsAnyStandardLayerVisible = False

        For Each Node In Nodes
            If Node.Level > 0 Then
                Dim LayerRow As Workspace_Layers_DS.LayerRow = Node.Tag
                If LayerRow Is Nothing Then Continue For
                If LayerRow.LayerCategory = 0 Then
                    If LayerRow.LayerVisible Then
                        IsAnyStandardLayerVisible = True
                        Exit For
                    End If
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Uses the same filter as IsAnyStandardLayerVisible but tests LayerEditable. It also skips any
    ''' node whose clLayerName column reads "1".
    ''' </summary>
    Private Function IsAnyStandardLayerEditable() As Boolean
        Dim Nodes As List(Of TreeListNode)
        Dim Node As TreeListNode

        Nodes = TreeList_Layer.GetNodeList
        IsAnyStandardLayerEditable = False

        For Each Node In Nodes
            If Node.Level > 0 And CStr(Node.GetValue(clLayerName)) <> "1" Then
                Dim LayerRow As Workspace_Layers_DS.LayerRow = Node.Tag
                If LayerRow Is Nothing Then Continue For
                If LayerRow.LayerCategory = 0 Then
                    If LayerRow.LayerEditable Then
                        IsAnyStandardLayerEditable = True
                        Exit For
                    End If
                End If
            End If
        Next
    End Function

#End Region

    ''' <summary>
    ''' Reloads the layers dataset and, only when the load reports success, rebuilds the tree nodes
    ''' and then reapplies the pipe and junction layers, in that order.
    ''' </summary>
    Private Sub BarButtonItem7_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        If WorkspaceLayersDSLoad() Then
            LoadNodes()
            ApplyPipeAndJunctionLayers()
        End If
    End Sub

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem8.ItemClick

        ' The save result is not acted on; nothing happens after either outcome.
        If WorkspaceLayersDSSave() Then
        End If

    End Sub


    Private Sub chkLayerEditable_EditValueChanged(sender As Object, e As EventArgs) Handles chkLayerEditable.EditValueChanged
        ' PostEditor writes the checkbox value into the node before CloseEditor ends editing, so
        ' the toggled state is in place when EnableToolbarItems runs.
        TreeList_Layer.PostEditor()
        TreeList_Layer.CloseEditor()
        EnableToolbarItems()
    End Sub

    Private Sub BarButtonItem10_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        ' Shows the whole layers dataset as CSV text in a plain message box.
        MsgBox(DatasetToCSV(WorkspaceLayersDS), MsgBoxStyle.OkOnly, Title:=Nothing)
    End Sub

    Private Sub BarButtonItem13_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem13.ItemClick
        ' Builds a non-modal window that shows every table of WorkspaceLayersDS as a splitter, a
        ' name label and a 150-pixel grid.
        Dim DebugForm As New Form
        DebugForm.StartPosition = FormStartPosition.CenterScreen
        DebugForm.Width = 1200
        DebugForm.Height = 800
        DebugForm.AutoScroll = True

        Dim T As System.Data.DataTable
        For Each T In WorkspaceLayersDS.Tables

            Dim TableSplitter As New Splitter
            TableSplitter.Dock = DockStyle.Top
            DebugForm.Controls.Add(TableSplitter)
            ' Every control is docked Top and brought to the front, and WinForms docks front-most
            ' controls last. Each new control therefore lands below the earlier ones, and tables
            ' appear in dataset order, each headed by its name.
            TableSplitter.BringToFront()

            Dim TableLabel As New Label()
            TableLabel.Text = T.TableName
            TableLabel.Dock = DockStyle.Top
            DebugForm.Controls.Add(TableLabel)
            TableLabel.BringToFront()

            Dim dataGridView As New System.Windows.Forms.DataGridView()
            dataGridView.Height = 150
            ' The grid is bound straight to the live DataTable, so edits made in this window go
            ' into the dataset itself.
            dataGridView.DataSource = T
            dataGridView.Dock = DockStyle.Top

            DebugForm.Controls.Add(dataGridView)
            dataGridView.BringToFront()
        Next

        DebugForm.Show()

    End Sub

#Region "Snapshot Code"

    ''' <summary>
    ''' Asks for a preset name. A cancelled dialog or an empty name creates nothing.
    ''' </summary>
    Private Sub bbNewLayerSet_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbNewLayerSet.ItemClick
        Dim NewLayerSetForm As New General_Textbox_Form
        NewLayerSetForm.Text = "New Preset"
        NewLayerSetForm.TXT_Name.Text = ""
        NewLayerSetForm.LBL_Header.Text = "New Preset Name:"

        If NewLayerSetForm.ShowDialog(Me) = DialogResult.OK Then
            ' Save a reference to the thing the user chose.
            Dim Name As String = NewLayerSetForm.TXT_Name.Text
            If Name > "" Then
                Dim LayerSnapshotClass As New LayerSnapshot(False)
                LayerSnapshotClass.LayerSnapshotName = Name
                ' Captures the current layer states from TreeList_Layer into the new snapshot,
                ' before it is listed and shown.
                LayerSnapshotClass.CaptureSnapshot(TreeList_Layer)
                LayerSnapshotList.Add(LayerSnapshotClass)
                ' The node values follow the column order used by every preset node: name, two
                ' empty cells, the snapshot object, its UseWorkspaceLocation flag, and an empty
                ' cell. Duplicating and FillSnapshotTreeList use the same layout.
                Dim Node As TreeListNode = TreeList_LayerSet.AppendNode(New Object() {LayerSnapshotClass.LayerSnapshotName, Nothing, Nothing, LayerSnapshotClass, LayerSnapshotClass.UseWorkspaceLocation, Nothing}, TreeList_LayerSet_RootNode)
                UpdateSnapshotIcon(Node)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the snapshot object from the focused node and removes it from LayerSnapshotList before
    ''' deleting the node, because the node is the only place the reference is taken from. Focus is
    ''' then cleared so later commands see no selection.
    ''' </summary>
    Private Sub bbDeleteLayerSet_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbDeleteLayerSet.ItemClick
        If TreeList_LayerSet.FocusedNode IsNot Nothing Then
            LayerSnapshotList.Remove(TreeList_LayerSet.FocusedNode.GetValue(Me.cl_LayerSnapshotObj))
            TreeList_LayerSet.Nodes.Remove(TreeList_LayerSet.FocusedNode) 'Delete
            TreeList_LayerSet.FocusedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the rename dialog prefilled with the focused preset's current name. An empty result or
    ''' a cancel leaves the preset unchanged.
    ''' </summary>
    Private Sub bbRenameLayerSet_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbRenameLayerSet.ItemClick
        If TreeList_LayerSet.FocusedNode IsNot Nothing Then
            Dim RenameLayerSetForm As New General_Textbox_Form
            RenameLayerSetForm.Text = "Rename Preset"
            RenameLayerSetForm.TXT_Name.Text = CStr(TreeList_LayerSet.FocusedNode.GetValue(Me.clLayerName))
            RenameLayerSetForm.LBL_Header.Text = "New Name:"

            If RenameLayerSetForm.ShowDialog(Me) = DialogResult.OK Then
                ' Save a reference to the thing the user chose.
                Dim Name As String = RenameLayerSetForm.TXT_Name.Text
                If Name > "" Then
                    ' The new name goes to three places: the node's name cell, the snapshot object
                    ' held in the node, and the list entry found at that object's index.
                    TreeList_LayerSet.FocusedNode.SetValue(Me.clLayerName, Name)
                    'Change the name of the actual snapshot also
                    Dim LayerSnapshotClass As LayerSnapshot = TreeList_LayerSet.FocusedNode.GetValue(Me.cl_LayerSnapshotObj)
                    LayerSnapshotClass.LayerSnapshotName = Name
                    Dim IDX As Integer = LayerSnapshotList.IndexOf(LayerSnapshotClass)
                    LayerSnapshotList(IDX).LayerSnapshotName = Name
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the focused preset through CopyTo into a fresh snapshot and appends " (Copy)" to the
    ''' name, so "Valves" becomes "Valves (Copy)". The copy is added to the end of LayerSnapshotList
    ''' and appended under the root node.
    ''' </summary>
    Private Sub bbDuplicateLayerSet_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbDuplicateLayerSet.ItemClick
        If TreeList_LayerSet.FocusedNode IsNot Nothing Then
            Dim LayerSnapshotClass As LayerSnapshot = TreeList_LayerSet.FocusedNode.GetValue(Me.cl_LayerSnapshotObj)
            Dim NewSnapshot As New LayerSnapshot(False)
            LayerSnapshotClass.CopyTo(NewSnapshot)
            NewSnapshot.LayerSnapshotName = NewSnapshot.LayerSnapshotName + " (Copy)"
            LayerSnapshotList.Add(NewSnapshot)
            TreeList_LayerSet.AppendNode(New Object() {NewSnapshot.LayerSnapshotName, Nothing, Nothing, NewSnapshot, NewSnapshot.UseWorkspaceLocation, Nothing}, TreeList_LayerSet_RootNode)
        End If
    End Sub

#End Region

#Region "TreeList_Layer Tooltip"
    ''' <summary>
    ''' Builds the tooltip for the layer tree. It ignores other controls and positions with no node,
    ''' then looks up the LayerRow by the cl_LayerID column. Flagged nodes of categories 1, 2 and 4
    ''' (SelectImageIndex not -1) get a message explaining why the layer cannot apply. Any other
    ''' node gets a hint chosen by the column under the mouse.
    ''' </summary>
    Private Sub TreeList_Layer_ToolTipController_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles TreeList_Layer_ToolTipControler.GetActiveObjectInfo
        Dim info As DevExpress.Utils.ToolTipControlInfo = Nothing
        ' Make sure the tooltip belongs to a View. 
        If Not e.SelectedControl Is Me.TreeList_Layer Then Return
        Dim ttString As String
        ' Retrieve information about the view's element, which resides at the current mouse position.
        Dim hi As DevExpress.XtraTreeList.TreeListHitInfo = TreeList_Layer.CalcHitInfo(e.ControlMousePosition)
        Dim ShowConflictString As Boolean = False

        If hi.Node Is Nothing Then
            Return
        End If

        Dim LayerRow As Workspace_Layers_DS.LayerRow
        LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(hi.Node.GetValue(Me.cl_LayerID)))

        If LayerRow Is Nothing Then Return

        ' Messages for a flagged category 1 layer, in order of priority: a missing ColorMapInfo,
        ' then a heat parameter without heat transfer, then reasons for a color map, then reasons
        ' for an animation layer.
        If hi.Node.SelectImageIndex <> -1 AndAlso LayerRow.LayerCategory = 1 Then
            Dim ColorMapInfo As ColorMapInfo

            If ColorMapInfoByLayer.Keys.Contains(CInt(hi.Node.GetValue(Me.cl_LayerID))) Then
                ColorMapInfo = ColorMapInfoByLayer(CInt(hi.Node.GetValue(Me.cl_LayerID)))
            End If

            If ColorMapInfo Is Nothing Then
                ttString = "This Color Map has not yet been defined."
            Else
                Dim ParameterGroup As OutputParamGroupEnum = ColorMapInfo.Group
                Dim OP As OutputParameter

                If ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
                    OP = PipeOutputParams(ColorMapInfo.ParamID)
                ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
                    ' Transient parameter IDs are looked up by absolute value, so an ID of -5 or 5
                    ' reads the same PipeTransOutputParams entry.
                    OP = PipeTransOutputParams(System.Math.Abs(ColorMapInfo.ParamID))
                ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                    OP = SlurryOutputParams(ColorMapInfo.ParamID)
                End If

                ' The check for "Heat" is case-sensitive and looks at the English header text. It
                ' runs before the analysis-type checks, so a heat parameter always reports heat
                ' transfer first.
                If OP.HeaderTextENGLISH.Contains("Heat") And Not IsHeatTransferModeled() Then
                    ttString = "Heat transfer must be modeled for the Color Map to be applied."
                ElseIf Not ColorMapInfo.IsAnimLayer Then
                    If ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        ttString = "Transient Output is required for the Color Map to be applied."
                    ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupSlurry And Not SSLEnabled Then
                        ttString = "The Settling Slurry (SSL) Module must be active for the Color Map to be applied." + vbCrLf + vbCrLf +
                        "Currently selected parameter: " & OP.OutputCtrlName
                    Else
                        ttString = "Output is required for the Color Map to be applied."
                    End If
                Else
                    ' This is the same condition that gives image index 18 in
                    ' SetLayerUndefinedIcon. In that case the plain text is replaced by the list
                    ' of pipes that cannot animate.
                    If OutputData.IsThereOutput <> 0 AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH AndAlso PipesUnableToAnimate.Count > 0 Then
                        ShowConflictString = True
                    ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                        ttString = "Output is required for the Animation to be applied."
                    Else
                        ttString = "The Animation can only be applied in a Transient Analysis Mode."
                    End If
                End If
            End If

        ElseIf hi.Node.SelectImageIndex <> -1 AndAlso LayerRow.LayerCategory = 2 Then
            Dim ScenarioSpec As LayerScenarioComparisonSpec

            ' Presence is checked with LayerRow.LayerID and the spec is read with the node's
            ' cl_LayerID. Both hold the same ID, because the row was found by that ID.
            If ScenarioComparisonSpecByLayer.ContainsKey(LayerRow.LayerID) Then
                ScenarioSpec = ScenarioComparisonSpecByLayer(CInt(hi.Node.GetValue(Me.cl_LayerID)))
            End If

            ' A missing spec and a spec whose Defined is False get different texts. A flagged node
            ' whose spec is defined gets an empty text.
            If ScenarioSpec Is Nothing Then
                ttString = "This Scenario Comparison has not yet been defined."
            ElseIf Not ScenarioSpec.Defined Then
                ttString = "The Scenario Comparison is not defined."
            End If
        ElseIf hi.Node.SelectImageIndex <> -1 AndAlso LayerRow.LayerCategory = 4 Then
            Dim DASpec As LayerDesignAlertSpec

            If DesignAlertSpecByLayer.ContainsKey(LayerRow.LayerID) Then
                DASpec = DesignAlertSpecByLayer(CInt(hi.Node.GetValue(Me.cl_LayerID)))
            End If

            If DASpec Is Nothing Then
                ttString = "This Design Alert layer has not yet been defined."
            ElseIf Not DASpec.Defined Then
                ttString = "The Design Alert layer is not defined."
            End If
        ElseIf hi.Column Is Me.cl_LayerVisible Then
            ttString = "Show/Hide Layer"

        ElseIf hi.Column Is Me.cl_Options Then
            ttString = "Layer Settings"

        ElseIf hi.Column Is Me.cl_EditIcon AndAlso LayerRow.LayerCategory = 0 Then
            If LayerRow.LayerVisible Then
                ttString = "When the pencil icon is enabled, newly created objects will be made visible on the layer."
            End If
        End If

        Dim superTip As New SuperToolTip()
        If ShowConflictString Then
            ' In the conflict case a separate SuperToolTip from GetPipesCannotAnimateToolTip
            ' replaces the one just created.
            superTip = GetPipesCannotAnimateToolTip()
        Else
            ' Create the tooltip item.
            Dim toolTipItem1 As New ToolTipItem()
            toolTipItem1.Text = ttString
            superTip.Items.Add(toolTipItem1)
        End If

        ' Set after the conflict tooltip may have been swapped in, so the 400 width overrides the
        ' 300 that GetPipesCannotAnimateToolTip sets.
        superTip.MaxWidth = 400
        ' The tooltip object is built from the hovered node and column, which ties the tooltip to
        ' that cell.
        info = New ToolTipControlInfo(New DevExpress.XtraTreeList.ViewInfo.TreeListCellToolTipInfo(hi.Node, hi.Column, Nothing), "")
        info.SuperTip = superTip

        info.ToolTipType = ToolTipType.SuperTip

        ' Pass info to the ToolTipController.

        e.Info = info

    End Sub

    ''' <summary>
    ''' Lists PipesUnableToAnimate in one tooltip item. A list of 3 and 7 gives "Pipes 3, 7" and a
    ''' list of 3 gives "Pipe 3", followed by a hint on where output stations are set.
    ''' </summary>
    Friend Function GetPipesCannotAnimateToolTip() As SuperToolTip
        Dim conflictString As String
        If PipesUnableToAnimate.Count > 0 Then
            ' When the list is empty, conflictString stays Nothing, and VB concatenation treats it
            ' as empty text.
            conflictString = "user-specified Output Stations:"
        End If

        Dim superTip As New SuperToolTip
        Dim toolTipItem1 As New ToolTipItem
        toolTipItem1.Text = "The following pipes cannot be animated due to " & conflictString & vbCrLf & vbCrLf

        If PipesUnableToAnimate.Count > 0 Then
            toolTipItem1.Text &= "Pipe"
            If PipesUnableToAnimate.Count > 1 Then
                toolTipItem1.Text &= "s"
            End If
            toolTipItem1.Text &= " "
            For Each P As Integer In PipesUnableToAnimate
                ' Str puts a leading space before positive numbers, which Trim removes.
                toolTipItem1.Text &= Str(P).Trim
                ' A comma follows each value except one equal to the last list value.
                If P <> PipesUnableToAnimate(PipesUnableToAnimate.Count - 1) Then
                    toolTipItem1.Text &= ", "
                End If
            Next
            toolTipItem1.Text &= vbCrLf & vbCrLf & "To change the Output Stations for these pipes, go to Analysis Setup -> Pipe Sectioning and Output -> Output Pipe Stations."
        End If

        superTip.Items.Add(toolTipItem1)
        superTip.MaxWidth = 300

        Return superTip

    End Function
#End Region

#Region "TreeList_LayerSet Tooltip"
    ''' <summary>
    ''' Builds the preset tree tooltip from the hovered column. The location and link columns show
    ''' the state they would toggle, as read from the cell. Capture and load show fixed texts, and
    ''' any other column gives an empty text.
    ''' </summary>
    Private Sub TreeList_LayerSet_ToolTipController_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles TreeList_LayerSet_TooltipController.GetActiveObjectInfo
        Dim info As DevExpress.Utils.ToolTipControlInfo = Nothing
        ' Make sure the tooltip belongs to a View. 
        If Not e.SelectedControl Is Me.TreeList_LayerSet Then Return
        Dim ttString As String
        ' Retrieve information about the view's element, which resides at the current mouse position.
        Dim hi As DevExpress.XtraTreeList.TreeListHitInfo = TreeList_LayerSet.CalcHitInfo(e.ControlMousePosition)

        ' Declared As Object, so Node is resolved late. The handler returns when no node is under
        ' the mouse.
        Dim objInfo As Object = New DevExpress.XtraTreeList.ViewInfo.TreeListCellToolTipInfo(hi.Node, hi.Column, Nothing)
        If objInfo.Node Is Nothing Then Return

        Select Case hi.Column.Name
            Case cl_WSLocation.Name
                ' The cell value is used directly as the Boolean condition.
                If hi.Node.GetValue(Me.cl_WSLocation) Then
                    ttString = "Workspace View Movement Enabled"
                Else
                    ttString = "Workspace View Movement Disabled"
                End If
            Case clCapture.Name
                ttString = "Update Layer Preset"
            Case cl_LinkScenario.Name
                If hi.Node.GetValue(Me.cl_LinkScenario) Then
                    ttString = "Unlink Preset From Active Scenario"
                Else
                    ttString = "Link Preset to Active Scenario"
                End If
            Case cl_LoadPreset.Name
                ttString = "Load Layer Preset"
        End Select

        Dim superTip As New SuperToolTip()
        ' Create the tooltip item.
        Dim toolTipItem1 As New ToolTipItem()
        toolTipItem1.Text = ttString
        superTip.Items.Add(toolTipItem1)
        superTip.MaxWidth = 450

        info = New ToolTipControlInfo(objInfo, "")
        info.SuperTip = superTip
        info.ToolTipType = ToolTipType.SuperTip
        ' Pass info to the ToolTipController.
        e.Info = info
    End Sub
#End Region

    Private Sub Toggle_WSMovement_EditValueChanged(sender As Object, e As EventArgs) Handles Toggle_WSMovement.EditValueChanged
        ' Commits the toggle to the preset node at once instead of waiting for the editor to lose
        ' focus.
        TreeList_LayerSet.PostEditor()
        TreeList_LayerSet.CloseEditor()
    End Sub

    ''' <summary>
    ''' Rebuilds the preset tree from LayerSnapshotList in list order, using the same column layout
    ''' as new presets. Snapshot icons are not recalculated here.
    ''' </summary>
    Friend Sub FillSnapshotTreeList()
        TreeList_LayerSet.Nodes.Clear()
        For Each Snapshot As LayerSnapshot In LayerSnapshotList
            TreeList_LayerSet.AppendNode(New Object() {Snapshot.LayerSnapshotName, Nothing, Nothing, Snapshot, Snapshot.UseWorkspaceLocation, Nothing}, TreeList_LayerSet_RootNode)
        Next
    End Sub

    ''' <summary>
    ''' Sets image index 13 on a direct child of node 0 when its layer cannot apply yet, 18 on an
    ''' animation layer with pipes that cannot animate, and -1 when the layer is ready. Categories
    ''' other than 1, 2 and 4 keep their icons. With JustCreated, a category 1 node gets 13 with no
    ''' further check. For categories 2 and 4 that 13 is then overwritten by the spec checks below.
    ''' </summary>
    Friend Sub SetLayerUndefinedIcon(Optional JustCreated As Boolean = False)
        Dim HeaderNode As TreeListNode = TreeList_Layer.FindNodeByID(0)

        For Each n As TreeListNode In HeaderNode.Nodes
            Dim LayerRow As Workspace_Layers_DS.LayerRow
            LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(n.GetValue(Me.cl_LayerID)))

            If LayerRow.LayerCategory = 1 Then
                If JustCreated Then
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                Else
                    If Not ColorMapInfoByLayer.ContainsKey(LayerRow.LayerID) Then
                        n.ImageIndex = 13
                        n.SelectImageIndex = 13
                    Else
                        Dim ColorMapInfo As ColorMapInfo = ColorMapInfoByLayer(LayerRow.LayerID)
                        Dim ParameterGroup As OutputParamGroupEnum = ColorMapInfo.Group
                        Dim OP As OutputParameter

                        ' A color map layer is flagged in two cases: a pipe or slurry parameter
                        ' with neither InputType nor output, or a heat parameter without heat
                        ' transfer. Because And binds tighter than Or, the heat clause stands on
                        ' its own.
                        If Not ColorMapInfo.IsAnimLayer Then
                            'Get the output parameter
                            If ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
                                OP = PipeOutputParams(ColorMapInfo.ParamID)
                            ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
                                OP = PipeTransOutputParams(System.Math.Abs(ColorMapInfo.ParamID))
                            ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                                OP = SlurryOutputParams(System.Math.Abs(ColorMapInfo.ParamID))
                            End If
                            If ((ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipe Or ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupSlurry) AndAlso (Not OP.InputType And Not OutputData.IsThereOutput)) Or
                            OP.HeaderTextENGLISH.Contains("Heat") And Not IsHeatTransferModeled() Then
                                n.ImageIndex = 13
                                n.SelectImageIndex = 13

                                ' A flagged slurry layer is also hidden while SSL is off. The row
                                ' and the node's visible cell are both cleared so they stay in
                                ' agreement.
                                If ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupSlurry And Not SSLEnabled Then
                                    LayerRow.LayerVisible = False
                                    n.SetValue(Me.cl_LayerVisible, LayerRow.LayerVisible)
                                End If
                            ElseIf ParameterGroup = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient AndAlso (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or Not OP.InputType And Not OutputData.IsThereOutput) Then
                                n.ImageIndex = 13
                                n.SelectImageIndex = 13
                            Else
                                n.ImageIndex = -1
                                n.SelectImageIndex = -1
                            End If

                        Else 'Animation layer
                            ' Animation layers get 18 when output exists in a TransientWH analysis
                            ' and some pipes cannot animate, and 13 when there is no output or the
                            ' analysis is another type. Otherwise they get -1.
                            If OutputData.IsThereOutput <> 0 AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH AndAlso PipesUnableToAnimate.Count > 0 Then
                                n.ImageIndex = 18
                                n.SelectImageIndex = 18
                            ElseIf Not OutputData.IsThereOutput OrElse FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientWH Then
                                n.ImageIndex = 13
                                n.SelectImageIndex = 13
                            Else
                                n.ImageIndex = -1
                                n.SelectImageIndex = -1
                            End If
                        End If
                        ' Commits any open editor after a color map node's icon and visibility may
                        ' have changed.
                        TreeList_Layer.PostEditor()
                        TreeList_Layer.CloseEditor()
                    End If
                End If
            ElseIf LayerRow.LayerCategory = 2 Then
                If JustCreated Then
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                End If
                If Not ScenarioComparisonSpecByLayer.ContainsKey(LayerRow.LayerID) Then
                    'No object mapped to the layer.
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                ElseIf Not ScenarioComparisonSpecByLayer(LayerRow.LayerID).Defined Then
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                Else
                    n.ImageIndex = -1
                    n.SelectImageIndex = -1
                End If
            ElseIf LayerRow.LayerCategory = 4 Then
                If JustCreated Then
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                End If
                If Not DesignAlertSpecByLayer.ContainsKey(LayerRow.LayerID) Then
                    'No object mapped to the layer.
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                ElseIf Not DesignAlertSpecByLayer(LayerRow.LayerID).Defined Then
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                Else
                    n.ImageIndex = -1
                    n.SelectImageIndex = -1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the icon of the one scenario comparison layer with this ID: Status True clears it to -1
    ''' and False sets 13. The loop stops at the first match, and nothing changes when no category 2
    ''' layer has that ID.
    ''' </summary>
    Friend Sub SetSCLayersDefinedIcon(LayerID As Integer, Status As Boolean)
        Dim HeaderNode As TreeListNode = TreeList_Layer.FindNodeByID(0)

        For Each n As TreeListNode In HeaderNode.Nodes
            Dim LayerRow As Workspace_Layers_DS.LayerRow
            LayerRow = WorkspaceLayersDS.Layer.FindByLayerID(CInt(n.GetValue(Me.cl_LayerID)))
            If LayerRow.LayerCategory = 2 AndAlso LayerRow.LayerID = LayerID Then
                If Status Then
                    n.ImageIndex = -1
                    n.SelectImageIndex = -1
                Else
                    n.ImageIndex = 13
                    n.SelectImageIndex = 13
                End If
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets a preset node's image index to 0 or 1. It becomes 1 as soon as the snapshot holds a
    ''' state for a category 1 layer whose Item1 is True. For example, a snapshot with Item1 True
    ''' for color map layer 12 gives index 1. The category 2 branch leaves the value alone.
    ''' </summary>
    Friend Sub UpdateSnapshotIcon(SnapshotNode As TreeListNode)
        Dim Nodes As List(Of TreeListNode)
        Nodes = TreeList_Layer.GetNodeList
        Dim LayerSnapshot As LayerSnapshot = SnapshotNode.GetValue(Me.cl_LayerSnapshotObj)

        Dim MinorConflict As Integer = 0
        For Each Node As TreeListNode In Nodes
            If Node.Level > 0 Then
                Dim LayerRow As Workspace_Layers_DS.LayerRow = Node.Tag
                If LayerSnapshot.LayerStatesDict.Keys.Contains(LayerRow.LayerID) Then
                    If LayerRow.LayerCategory = 1 Then 'Pipe layer
                        If LayerSnapshot.LayerStatesDict(LayerRow.LayerID).Item1 Then
                            'If the snapshot layer set has them enabled, check the current state of the layer
                            MinorConflict = 1
                            Exit For
                        End If
                    ElseIf LayerRow.LayerCategory = 2 Then 'Scenario Comparison Layer
                        If LayerSnapshot.LayerStatesDict(LayerRow.LayerID).Item1 Then
                        End If
                    End If
                End If
            End If
        Next

        SnapshotNode.ImageIndex = MinorConflict
        SnapshotNode.SelectImageIndex = MinorConflict
    End Sub

    ''' <summary>
    ''' Snaps TabTop's height to the nearest multiple of 25 unless a load is in progress. ResizeFlag
    ''' stops the nested Resize that setting Height raises from running this again.
    ''' </summary>
    Private Sub TabTop_Resize(sender As Object, e As EventArgs) Handles TabTop.Resize
        If ResizeFlag Then Exit Sub
        ResizeFlag = True
        If LoadFlag = False Then
            'Make the height a multiple of 25
            If TabTop.Height Mod 25 <> 0 Then
                ' The remainder is compared with 12.5. A height of 62 (remainder 12) drops to 50,
                ' and 63 (remainder 13) rises by 12 to 75.
                If TabTop.Height Mod 25 < 25 / 2 Then
                    TabTop.Height -= TabTop.Height Mod 25
                Else
                    TabTop.Height += (25 - (TabTop.Height Mod 25))
                End If
            End If
        End If
        ResizeFlag = False
    End Sub

End Class
