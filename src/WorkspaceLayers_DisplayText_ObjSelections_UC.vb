' Lets the user choose which pipe and junction labels a display-text layer shows, using two
' DevExpress tree lists where a node's check mark means its label is shown and the node selection
' is the working set for bulk actions. SettingsLoad binds the control to a layer node and must run
' before the handlers that read CurrentLayerRow; it rebuilds both trees through LoadPipesIntoTree
' and LoadJctsIntoTree from the global pipe and junction arrays plus the tag registers. Every
' check change flows through UpdateSelectedObjects, which refills CurrentDisplayTextApplyPipeTags
' and CurrentDisplayTextApplyJctTags and then calls LayerUpdateSelectedTextParameters. LoadFlag
' and settingCheckBoxState guard the checkbox handlers so that values set by code are not written
' back as user choices.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns

Public Class WorkspaceLayers_DisplayText_ObjSelections_UC


    ''' <summary>
    ''' Set to True for the whole of SettingsLoad. While it is True,
    ''' CHK_MatchConnectedObjects_CheckedChanged returns at once and the header "all" checkboxes do
    ''' not push checks, so restoring a layer's saved state does not write that state back to the
    ''' layer spec or re-check nodes.
    ''' </summary>
    Private LoadFlag As Boolean = True

    ''' <summary>
    ''' Layer being edited, taken from the Tag of the node passed to SettingsLoad; its LayerID keys
    ''' DisplayTextSpecByLayer and the layer-membership lookups. It stays Nothing until the first
    ''' SettingsLoad, so the special-selection, load and match-toggle handlers that read it need
    ''' that call first.
    ''' </summary>
    Friend Property CurrentLayerRow As Workspace_Layers_DS.LayerRow

    ''' <summary>
    ''' Looked up by LayerID in SettingsLoad, and only for enabled display-text layers; on other
    ''' layers it keeps the row from the previous layer.
    ''' </summary>
    Friend Property CurrentLayerSettingRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow

    ''' <summary>
    ''' Kept so chk_ShowOtherScenarioObjects_CheckedChanged can rerun SettingsLoad on the same layer
    ''' node.
    ''' </summary>
    Friend Property CurrentLayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode


    ''' <summary>
    ''' Opens SelectSpecial_Form limited to pipes and pre-checks its list with the rows currently
    ''' selected in the pipe tree. On OK it replaces the tree selection with the pipes the dialog
    ''' leaves checked.
    ''' </summary>
    Private Sub tb_PipesSpecial_Click(eventSender As Object, eventArgs As EventArgs) Handles tb_PipesSpecial.Click
        Dim Filterer As New SelectSpecial_Form(False)

        Filterer.AllowOnlyObjType = objtypes.objtypePipe
        ' The layer ID is handed to the dialog only in match mode, when the tree lists just the
        ' layer's own pipes.
        If CHK_MatchConnectedObjects.Checked Then
            Filterer.LayerID = CurrentLayerRow.LayerID
        End If

        Dim NodeTags As New Dictionary(Of Integer, TreeListNode)
        Dim Tag As Integer
        Dim ListIndex As Integer
        For i = 0 To Me.TreeList_Pipes.Nodes.Count - 1
            ' The index column holds a pipe's 1-based PipeIndex for scenario rows and 0 for
            ' tag-register rows. Subtracting 1 gives the dialog list position used here, and gives
            ' -1 for register rows, which are skipped; for example PipeIndex 5 maps to list item
            ' 4. Dictionary.Add throws if two rows carry the same index.
            ListIndex = Me.TreeList_Pipes.Nodes(i).GetValue(cl_PipeIndex) - 1
            If ListIndex > -1 Then
                NodeTags.Add(ListIndex, Me.TreeList_Pipes.Nodes(i))
                If Me.TreeList_Pipes.Nodes(i).Selected Then
                    Filterer.LST_ShowPipes.SetItemChecked(ListIndex, True)
                Else
                    Filterer.LST_ShowPipes.SetItemChecked(ListIndex, False)
                End If
            End If
        Next


        ' Every row is unhidden before the new selection is built, so rows hidden by the filter
        ' box or a show-checked-only button cannot end up selected but invisible. Cancel leaves
        ' both visibility and selection untouched.
        If Filterer.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
                node.Visible = True
            Next
            Me.TreeList_Pipes.Selection.Clear()
            For x As Integer = 0 To Filterer.LST_ShowPipes.RENVEVIAList.Count - 1
                If Filterer.LST_ShowPipes.GetItemChecked(x) Then
                    ' Each checked dialog item's Name is passed through RENVEVIAListGetValue, and
                    ' the result is matched against the tree's "Index" field to find the row to
                    ' select.
                    Dim p As TreeListNode = Me.TreeList_Pipes.FindNodeByFieldValue("Index", Filterer.LST_ShowPipes.RENVEVIAListGetValue(Filterer.LST_ShowPipes.Items(x).Name))
                    Me.TreeList_Pipes.Selection.Add(p)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Junction counterpart of tb_PipesSpecial_Click, using the junction list of SelectSpecial_Form
    ''' and the junction index column with the same minus-one mapping.
    ''' </summary>
    Private Sub tb_JunctionsSpecial_Click(eventSender As Object, eventArgs As EventArgs) Handles tb_JunctionsSpecial.Click
        Dim Filterer As New SelectSpecial_Form(False)
        Filterer.AllowOnlyObjType = objtypes.objtypeJct
        If CHK_MatchConnectedObjects.Checked Then Filterer.LayerID = CurrentLayerRow.LayerID

        Dim NodeTags As New Dictionary(Of Integer, TreeListNode)
        Dim Tag As Integer
        Dim ListIndex As Integer

        For i = 0 To Me.TreeList_Jcts.Nodes.Count - 1
            ' Register rows carry index 0, which gives -1 here, so only scenario junctions are
            ' pushed into the dialog.
            ListIndex = Me.TreeList_Jcts.Nodes(i).GetValue(cl_JctIndex) - 1
            If ListIndex > -1 Then
                NodeTags.Add(ListIndex, Me.TreeList_Jcts.Nodes(i))
                If Me.TreeList_Jcts.Nodes(i).Selected Then
                    Filterer.LST_ShowJcts.SetItemChecked(ListIndex, True) 'Jcts Whose labels were held on this layer
                Else
                    Filterer.LST_ShowJcts.SetItemChecked(ListIndex, False)
                End If
            End If
        Next


        ' As for pipes, all rows are shown again and the selection is rebuilt from the dialog's
        ' checked items only when the dialog returns OK.
        If Filterer.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
                node.Visible = True
            Next
            Me.TreeList_Jcts.Selection.Clear()
            For x As Integer = 0 To Filterer.LST_ShowJcts.RENVEVIAList.Count - 1
                If Filterer.LST_ShowJcts.GetItemChecked(x) Then
                    Dim p As TreeListNode = Me.TreeList_Jcts.FindNodeByFieldValue("Index", Filterer.LST_ShowJcts.RENVEVIAListGetValue(Filterer.LST_ShowJcts.Items(x).Name))
                    Me.TreeList_Jcts.Selection.Add(p)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' True only while SetHeaderCheckboxState writes the header checkboxes, so their CheckedChanged
    ''' handlers treat the computed state as display only and do not copy it onto the selected
    ''' nodes.
    ''' </summary>
    Private settingCheckBoxState As Boolean = False

    ''' <summary>
    ''' Maps an object number (scenario rows) or a tag (register rows) to its tree node, and is
    ''' cleared and refilled on each tree load. SortedDictionary.Add throws on a key already
    ''' present, so a register tag equal to a number added in the same load would throw.
    ''' </summary>
    Private NodesPipes As New SortedDictionary(Of Integer, TreeListNode)
    Private NodesJcts As New SortedDictionary(Of Integer, TreeListNode)


    ''' <summary>
    ''' LoadFlag is raised only around BringToFront and cleared again, so the control is not left in
    ''' loading state before SettingsLoad runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadFlag = True
        SplitContainer1.BringToFront()
        LoadFlag = False
    End Sub
    ''' <summary>
    ''' Applies the shared font settings to the control's children and clears LoadFlag.
    ''' </summary>
    Private Sub Me_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
        LoadFlag = False
    End Sub
    ''' <summary>
    ''' Binds the control to the layer whose LayerRow sits in LayerNode.Tag; the Tag must hold a
    ''' LayerRow or the cast throws. Layers with an ID below 1, or of a category other than display
    ''' text, disable the control and hide both panels without rebuilding the trees. Otherwise it
    ''' restores the match flag, reloads both trees, sorts them and focuses the first row. Counts
    ''' and header states are refreshed in both cases, all with LoadFlag raised.
    ''' </summary>
    Friend Function SettingsLoad(ByVal LayerNode As TreeListNode)
        If Me.CurrentLayerRow Is Nothing Then
        ElseIf Me.CurrentLayerRow.LayerID <> DirectCast(LayerNode.Tag, Workspace_Layers_DS.LayerRow).LayerID Then
        Else
        End If

        Me.LoadFlag = True

        Me.CurrentLayerRow = CType(LayerNode.Tag, Workspace_Layers_DS.LayerRow)
        Me.CurrentLayerNode = LayerNode

        mPipes_ShownOnLayer.Text = "Pipe Labels Shown On " + Me.CurrentLayerRow.LayerName
        mJcts_ShownOnLayer.Text = "Junction Labels Shown On " + Me.CurrentLayerRow.LayerName

        ' Or evaluates both tests and either one alone disables the control; for example, a
        ' display-text layer with LayerID 0 is still disabled.
        If Me.CurrentLayerRow.LayerID < 1 Or Me.CurrentLayerRow.LayerCategory <> LayerCategories.Cat1_display_textItems Then
            Me.Enabled = False
            Me.pnl_ShowJcts.Visible = False
            Me.pnl_ShowPipes.Visible = False
        Else
            Me.Enabled = True
            Me.pnl_ShowJcts.Visible = True
            Me.pnl_ShowPipes.Visible = True


            ' With no stored spec for the layer, the match checkbox keeps whatever state the
            ' previous layer left.
            If Workspace_Layers_Module.DisplayTextSpecByLayer.ContainsKey(Me.CurrentLayerRow.LayerID) Then
                Me.CHK_MatchConnectedObjects.Checked = Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            End If

            ' The branches differ only in whether the header "all" checkboxes are shown. In match
            ' mode they are hidden because BeforeCheckNode refuses every check change.
            If Me.CHK_MatchConnectedObjects.Checked Then
                Me.TreeList_Jcts.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
                Me.chk_AllJcts.Visible = False

                Me.TreeList_Pipes.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
                Me.chk_AllPipes.Visible = False

            Else
                Me.TreeList_Jcts.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
                Me.chk_AllJcts.Visible = True

                Me.TreeList_Pipes.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
                Me.chk_AllPipes.Visible = True

            End If


            ' The typed FindByLayerID returns Nothing when the layer has no pipe/junction setting
            ' row.
            Me.CurrentLayerSettingRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(Me.CurrentLayerRow.LayerID)


            ' The trees must be rebuilt after the match checkbox is set, because both loaders read
            ' it to decide which objects to list and which to check.
            Me.LoadPipesIntoTree()
            Me.LoadJctsIntoTree()

            ' Sorts the top-level rows of each tree ascending by the name column, whose text
            ' starts with the object number or tag.
            TreeList_Pipes.Sort(CType(Nothing, TreeListNode), cl_PipeName, SortOrder.Ascending, False)
            TreeList_Jcts.Sort(CType(Nothing, TreeListNode), cl_JctName, SortOrder.Ascending, False)

            ' Focus goes to the first row only when the tree has rows, since Nodes(0) on an empty
            ' collection throws.
            If Me.TreeList_Pipes.Nodes.Count <> 0 Then
                Me.TreeList_Pipes.FocusedNode = Me.TreeList_Pipes.Nodes(0)
            End If
            If Me.TreeList_Jcts.Nodes.Count <> 0 Then
                Me.TreeList_Jcts.FocusedNode = Me.TreeList_Jcts.Nodes(0)
            End If
        End If

        ' These also run for disabled layers, so the labels and header states reflect whatever
        ' rows the trees still hold.
        RefreshCountLabels()
        SetHeaderCheckboxState()
        Me.LoadFlag = False
    End Function

    ''' <summary>
    ''' SetSelectedForTreeView acts on All, None and Invert; workspace and special selections are
    ''' made by their own click handlers.
    ''' </summary>
    Friend Enum TreelistSelectionEnum
        None
        All
        Invert
        Workspace
        Special
    End Enum

    Public Sub TreelistSetItemChecked(ByVal Treelist As TreeList, ByVal IDColumn As TreeListColumn, ByVal IDValue As Integer, ByVal Value As Boolean)
    End Sub

    ''' <summary>
    ''' Sets each header checkbox from how many rows are checked against the row count, which
    ''' includes hidden rows. With 10 rows, 10 checked gives Checked, 0 gives Unchecked and 4 gives
    ''' Indeterminate. An empty tree gives Checked, because 0 equals the row count and that test
    ''' comes first.
    ''' </summary>
    Public Sub SetHeaderCheckboxState()
        Me.settingCheckBoxState = True
        Dim CheckedCount As Integer = Me.TreeList_Pipes.GetAllCheckedNodes.Count
        If CheckedCount = Me.TreeList_Pipes.Nodes.Count Then
            chk_AllPipes.CheckState = CheckState.Checked
        ElseIf CheckedCount = 0 Then
            chk_AllPipes.CheckState = CheckState.Unchecked
        Else
            chk_AllPipes.CheckState = CheckState.Indeterminate
        End If

        CheckedCount = Me.TreeList_Jcts.GetAllCheckedNodes.Count
        If CheckedCount = Me.TreeList_Jcts.Nodes.Count Then
            chk_AllJcts.CheckState = CheckState.Checked
        ElseIf CheckedCount = 0 Then
            chk_AllJcts.CheckState = CheckState.Unchecked
        Else
            chk_AllJcts.CheckState = CheckState.Indeterminate
        End If
        Me.settingCheckBoxState = False

    End Sub
    ''' <summary>
    ''' Rebuilds the pipe tree in two passes: first one row per scenario pipe from PipeObj(1) to
    ''' PipeObj(MaxPipeIndex), then one row per key of the pipe tag register. Rows selected before
    ''' the rebuild are reselected by index, and check marks come from match mode or the layer's
    ''' AppliedPipeTags.
    ''' </summary>
    Public Sub LoadPipesIntoTree()

        ' Paired with EndUnboundLoad and EndUpdate at the end, so the tree repaints once after all
        ' rows are added.
        TreeList_Pipes.BeginUpdate()
        TreeList_Pipes.BeginUnboundLoad()

        Dim oldSelectedPipes As New List(Of Integer)
        For i = 0 To Me.TreeList_Pipes.Nodes.Count - 1
            If Me.TreeList_Pipes.Nodes(i).Selected Then
                ' Stores each selected row's index column. Register rows store 0, which never
                ' equals a loop counter starting at 1, so their selection is not carried over.
                oldSelectedPipes.Add(Me.TreeList_Pipes.Nodes(i).GetValue(cl_PipeIndex))
            End If
        Next


        Me.TreeList_Pipes.Nodes.Clear()
        NodesPipes.Clear()

        Dim NewNode As TreeListNode
        For PipeCtr As Integer = 1 To GlobalDeclarations.MaxPipeIndex
            ' OrElse skips the layer lookup when match mode is off, so every scenario pipe is
            ' listed then. In match mode, only the pipes that PipeExistsInLayer reports for this
            ' layer are listed.
            If Me.CHK_MatchConnectedObjects.Checked = False OrElse Workspace_Layers_Module.PipeExistsInLayer(Me.CurrentLayerRow.LayerID, GlobalDeclarations.PipeObj(PipeCtr).Number) Then
                ' Values fill the columns in order: display text, number and PipeIndex. The text
                ' is the number, four spaces and the name; for example, number 12 named "P1" gives
                ' "12    P1". The sort handlers parse the part before the first space.
                NewNode = TreeList_Pipes.Nodes.Add(GlobalDeclarations.PipeObj(PipeCtr).Number & "    " & GlobalDeclarations.PipeObj(PipeCtr).Name, GlobalDeclarations.PipeObj(PipeCtr).Number, GlobalDeclarations.PipeObj(PipeCtr).PipeIndex)
                NodesPipes.Add(GlobalDeclarations.PipeObj(PipeCtr).Number, NewNode)

                ' In match mode every listed pipe is checked, since its label follows the object
                ' shown on the layer.
                If CHK_MatchConnectedObjects.Checked Then
                    NewNode.Checked = True
                Else

                    ' Outside match mode, a pipe is checked only if the layer has a spec whose
                    ' AppliedPipeTags holds the pipe's number. With no spec, every scenario row
                    ' stays unchecked.
                    If Workspace_Layers_Module.DisplayTextSpecByLayer.ContainsKey(Me.CurrentLayerRow.LayerID) AndAlso Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedPipeTags.ContainsKey(GlobalDeclarations.PipeObj(PipeCtr).Number) Then
                        NewNode.Checked = True
                    End If
                End If

                ' A row is reselected when the old index value equals PipeCtr, so carry-over
                ' depends on PipeObj(n).PipeIndex being n.
                If oldSelectedPipes.Contains(PipeCtr) Then NewNode.Selected = True
            End If
        Next


        ' Register rows are added whatever the match mode. Their index column is 0, which makes
        ' CustomDrawNodeCell grey them out and makes the workspace and special handlers skip them.
        Dim PipeTagDictionary As Dictionary(Of Integer, Boolean) = ComponentData.PipeTagRegister.GetTagDictionary(True, True)
        Dim PipeTags As Dictionary(Of Integer, Boolean).KeyCollection = PipeTagDictionary.Keys


        For Each Entry As Integer In PipeTags
            NewNode = Me.TreeList_Pipes.Nodes.Add()
            NewNode.Checked = Workspace_Layers_Module.DisplayTextSpecByLayer.ContainsKey(Me.CurrentLayerRow.LayerID) AndAlso Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedPipeTags.ContainsKey(Entry)
            NewNode.SetValue(cl_PipeName, Entry & "    <Pipe>")
            NewNode.SetValue(cl_PipeTag, Entry)
            NewNode.SetValue(cl_PipeIndex, 0)

            ' Register rows are hidden unless chk_ShowOtherScenarioObjects is checked. Hidden rows
            ' still count in Nodes.Count and can still be checked or selected.
            NewNode.Visible = Me.chk_ShowOtherScenarioObjects.Checked
            NodesPipes.Add(Entry, NewNode)

        Next

        TreeList_Pipes.EndUnboundLoad()
        TreeList_Pipes.EndUpdate()


    End Sub

    ''' <summary>
    ''' Junction counterpart of LoadPipesIntoTree, with the same two passes, selection carry-over
    ''' and check rules, using JctObj, MaxJctIndex, JctExistsInLayer and AppliedJctTags.
    ''' </summary>
    Public Sub LoadJctsIntoTree()
        TreeList_Jcts.BeginUpdate()
        TreeList_Jcts.BeginUnboundLoad()

        Dim oldSelectedJcts As New List(Of Integer)
        For i = 0 To Me.TreeList_Jcts.Nodes.Count - 1
            If Me.TreeList_Jcts.Nodes(i).Selected Then
                oldSelectedJcts.Add(Me.TreeList_Jcts.Nodes(i).GetValue(cl_JctIndex))
            End If
        Next

        Me.TreeList_Jcts.Nodes.Clear()
        NodesJcts.Clear()

        Dim NewNode As TreeListNode

        For JctCtr As Integer = 1 To GlobalDeclarations.MaxJctIndex
            If CHK_MatchConnectedObjects.Checked = False OrElse Workspace_Layers_Module.JctExistsInLayer(Me.CurrentLayerRow.LayerID, GlobalDeclarations.JctObj(JctCtr).Number) Then
                NewNode = Me.TreeList_Jcts.Nodes.Add(GlobalDeclarations.JctObj(JctCtr).Number & "    " & GlobalDeclarations.JctObj(JctCtr).Name, GlobalDeclarations.JctObj(JctCtr).Number, GlobalDeclarations.JctObj(JctCtr).JctIndex)
                NodesJcts.Add(GlobalDeclarations.JctObj(JctCtr).Number, NewNode)

                If CHK_MatchConnectedObjects.Checked Then
                    NewNode.Checked = True
                Else

                    If Workspace_Layers_Module.DisplayTextSpecByLayer.ContainsKey(Me.CurrentLayerRow.LayerID) AndAlso Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedJctTags.ContainsKey(GlobalDeclarations.JctObj(JctCtr).Number) Then
                        NewNode.Checked = True
                    End If
                End If


                ' Same rule as for pipes: the stored JctIndex must equal JctCtr for the row to be
                ' reselected.
                If oldSelectedJcts.Contains(JctCtr) Then NewNode.Selected = True
            End If
        Next


        Dim JctTagDictionary As Dictionary(Of Integer, Boolean) = JctTagRegister.GetTagDictionary(True, True)
        Dim JctTags As Dictionary(Of Integer, Boolean).KeyCollection = JctTagDictionary.Keys


        For Each Entry As Integer In JctTags
            NewNode = Me.TreeList_Jcts.Nodes.Add()
            NewNode.Checked = Workspace_Layers_Module.DisplayTextSpecByLayer.ContainsKey(Me.CurrentLayerRow.LayerID) AndAlso Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedJctTags.ContainsKey(Entry)
            ' Finds the register entry by the position GetTagRegIndex returns and shows its
            ' junction type text in angle brackets; for example, tag 40 gives "40    <", then the
            ' type text, then ">".
            Dim StrJctType As String = JunctionTypeText(JctTagRegister(JctTagRegister.GetTagRegIndex(Entry)).ObjJctType)
            NewNode.SetValue(cl_JctName, Entry & "    <" & StrJctType & ">")
            NewNode.SetValue(cl_JctTag, Entry)
            NewNode.SetValue(cl_JctIndex, 0)

            NewNode.Visible = Me.chk_ShowOtherScenarioObjects.Checked
            NodesJcts.Add(Entry, NewNode)
        Next

        TreeList_Jcts.EndUnboundLoad()
        TreeList_Jcts.EndUpdate()

    End Sub
    ''' <summary>
    ''' Row under the mouse, shared by both trees. MouseMove sets it, MouseLeave clears it, and
    ''' CustomDrawNodeCell paints it with the hover color.
    ''' </summary>
    Dim hovernode As TreeListNode
    ''' <summary>
    ''' One controller serves the help icons and the BeforeCheckNode warning. Since ShowTooltip
    ''' turns AutoHide off, hints stay until a MouseLeave handler calls HideHint.
    ''' </summary>
    Dim TTController As New DevExpress.Utils.ToolTipController

    ''' <summary>
    ''' Keeps a selected row's cells on the skin's selected-row back color.
    ''' </summary>
    Private Sub TreeList_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles TreeList_Pipes.NodeCellStyle, TreeList_Jcts.NodeCellStyle
        Dim treeList As TreeList = CType(sender, TreeList)
        If e.Node.IsSelected Then e.Appearance.BackColor = treeList.ViewInfo.PaintAppearance.SelectedRow.BackColor
    End Sub
    ''' <summary>
    ''' Both trees are refreshed because hovernode is shared and the highlight may sit in either
    ''' one.
    ''' </summary>
    Private Sub TreeListLayer_MouseLeave(sender As Object, e As EventArgs) Handles TreeList_Pipes.MouseLeave, TreeList_Jcts.MouseLeave
        hovernode = Nothing
        TTController.HideHint()
        Me.TreeList_Jcts.Refresh()
        Me.TreeList_Pipes.Refresh()
    End Sub
    ''' <summary>
    ''' Invalidates only when the row under the mouse changes, so staying on one row, or staying off
    ''' all rows, causes no repaint.
    ''' </summary>
    Private Sub TreeList_MouseMove(sender As Object, e As MouseEventArgs) Handles TreeList_Pipes.MouseMove, TreeList_Jcts.MouseMove
        Dim TargetTreeList As TreeList = CType(sender, TreeList)

        Dim hi As TreeListHitInfo = TargetTreeList.CalcHitInfo(e.Location)
        Dim PreviousHoverNode As TreeListNode = hovernode
        If hi.Node Is Nothing Then
            hovernode = Nothing
        Else
            hovernode = hi.Node
        End If
        If hovernode IsNot PreviousHoverNode Then TargetTreeList.Invalidate()
    End Sub
    ''' <summary>
    ''' Snapshots the current selection, clears it, then reselects by mode. All selects every
    ''' visible row, Invert selects every visible row that was not in the snapshot, and None leaves
    ''' nothing selected. Hidden rows always end up unselected. Unless other-scenario rows are
    ''' shown, a row is selected only when its tag is in the current scenario. For Invert, visible
    ''' rows A, B and C with B selected become A and C selected.
    ''' </summary>
    Friend Sub SetSelectedForTreeView(ByVal TreeList As TreeList, ByVal Selection As TreelistSelectionEnum)
        Dim previousSelectedNodes As New List(Of TreeListNode)
        For Each Node As TreeListNode In TreeList.Selection
            previousSelectedNodes.Add(Node)
        Next

        TreeList.Selection.UnselectAll()
        ' Any tree other than TreeList_Pipes is treated as the junction tree and checked against
        ' the junction tag register.
        Dim TagRegister As TagRegistry
        If TreeList Is TreeList_Pipes Then
            TagRegister = ComponentData.PipeTagRegister
        Else
            TagRegister = ComponentData.JctTagRegister
        End If

        Select Case Selection
            Case TreelistSelectionEnum.All
                For Each Node As TreeListNode In TreeList.Nodes

                    If Node.Visible = False Then
                        Continue For
                    End If

                    Dim IsObjInCurrentScenario As Boolean
                    If chk_ShowOtherScenarioObjects.Checked Then
                        IsObjInCurrentScenario = True
                    Else
                        ' The tag is read from the pipe or junction tag column, matching the tree
                        ' being processed.
                        IsObjInCurrentScenario = TagRegister.IsTagInCurrentScenario(Node.GetValue(If(TreeList Is TreeList_Pipes, cl_PipeTag, cl_JctTag)))
                    End If

                    If IsObjInCurrentScenario Then TreeList.Selection.SelectNode(Node)

                Next

            Case TreelistSelectionEnum.None
                'All are unselected already
            Case TreelistSelectionEnum.Invert
                For Each Node As TreeListNode In TreeList.Nodes

                    If Node.Visible = False Then
                        Continue For
                    End If

                    ' Skipping the rows in the snapshot is what turns the rebuild into an
                    ' inversion.
                    If previousSelectedNodes.Contains(Node) Then
                        Continue For
                    Else
                        Dim IsObjInCurrentScenario As Boolean
                        If chk_ShowOtherScenarioObjects.Checked Then
                            IsObjInCurrentScenario = True
                        Else
                            IsObjInCurrentScenario = TagRegister.IsTagInCurrentScenario(Node.GetValue(If(TreeList Is TreeList_Pipes, cl_PipeTag, cl_JctTag)))
                        End If

                        If IsObjInCurrentScenario Then TreeList.Selection.SelectNode(Node)

                    End If
                Next

        End Select

    End Sub
    Private Sub tb_PipesAll_Click(sender As Object, e As EventArgs) Handles tb_PipesAll.Click
        SetSelectedForTreeView(Me.TreeList_Pipes, TreelistSelectionEnum.All)
    End Sub
    Private Sub tb_PipesNone_Click(sender As Object, e As EventArgs) Handles tb_PipesNone.Click
        SetSelectedForTreeView(Me.TreeList_Pipes, TreelistSelectionEnum.None)
    End Sub
    Private Sub tb_PipesInvert_Click(sender As Object, e As EventArgs) Handles tb_PipesInvert.Click
        SetSelectedForTreeView(Me.TreeList_Pipes, TreelistSelectionEnum.Invert)
    End Sub
    ''' <summary>
    ''' Unhides every pipe row and selects those whose pipe is currently selected in the workspace.
    ''' </summary>
    Private Sub tb_PipesWorkspace_Click(sender As Object, e As EventArgs) Handles tb_PipesWorkspace.Click
        'unselect all and select any currently selected objects (i.e. those having selected status = true)
        Me.TreeList_Pipes.Selection.UnselectAll()
        For i = 0 To TreeList_Pipes.Nodes.Count - 1
            TreeList_Pipes.Nodes(i).Visible = True
            ' Register rows hold index 0 and are skipped, so only scenario pipes are looked up in
            ' PipeObj.
            If TreeList_Pipes.Nodes(i).GetValue(cl_PipeIndex) > 0 Then
                If GlobalDeclarations.PipeObj(TreeList_Pipes.Nodes(i).GetValue(cl_PipeIndex)).Selected Then
                    Me.TreeList_Pipes.Selection.SelectNode(TreeList_Pipes.Nodes(i))
                End If
            End If
        Next
    End Sub
    Private Sub tb_JctsAll_Click(sender As Object, e As EventArgs) Handles tb_JctsAll.Click
        SetSelectedForTreeView(Me.TreeList_Jcts, TreelistSelectionEnum.All)
    End Sub
    Private Sub tb_JctsNone_Click(sender As Object, e As EventArgs) Handles tb_JctsNone.Click
        SetSelectedForTreeView(Me.TreeList_Jcts, TreelistSelectionEnum.None)
    End Sub
    ''' <summary>
    ''' Junction counterpart of tb_PipesWorkspace_Click; register rows are likewise skipped by their
    ''' 0 index.
    ''' </summary>
    Private Sub tb_JctsWorkspace_Click(sender As Object, e As EventArgs) Handles tb_JctsWorkspace.Click
        'unselect all and select any currently selected objects (i.e. those having selected status = true)
        Me.TreeList_Jcts.Selection.UnselectAll()
        For i = 0 To TreeList_Jcts.Nodes.Count - 1
            TreeList_Jcts.Nodes(i).Visible = True
            If TreeList_Jcts.Nodes(i).GetValue(cl_JctIndex) > 0 Then
                If GlobalDeclarations.JctObj(TreeList_Jcts.Nodes(i).GetValue(cl_JctIndex)).Selected Then
                    Me.TreeList_Jcts.Selection.SelectNode(TreeList_Jcts.Nodes(i))
                End If
            End If
        Next
    End Sub
    Private Sub tb_JctsInvert_Click(sender As Object, e As EventArgs) Handles tb_JctsInvert.Click
        SetSelectedForTreeView(Me.TreeList_Jcts, TreelistSelectionEnum.Invert)
    End Sub

    ''' <summary>
    ''' Blanks the editor's display text.
    ''' </summary>
    Private Sub RepositoryItemColorEdit1_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs)
        e.DisplayText = ""
    End Sub

    ''' <summary>
    ''' Handles both trees and pushes any check change at once through UpdateSelectedObjects.
    ''' </summary>
    Private Sub TreeList_Pipes_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles TreeList_Pipes.AfterCheckNode, TreeList_Jcts.AfterCheckNode
        If e.Node.Checked = True Then
        Else
        End If
        UpdateSelectedObjects()
    End Sub


    Private Sub ColorEdit2_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs)
        e.DisplayText = ""
    End Sub

    Private Sub RepositoryItemColorEdit2_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs)
        e.DisplayText = ""
    End Sub

    Private Sub TreeList_Jcts_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles TreeList_Jcts.FocusedNodeChanged
    End Sub

    Private Sub RepositoryItemColorEdit1_BeforePopup(sender As Object, e As EventArgs)
        Debug.WriteLine(Me.TreeList_Pipes.Selection.Count)
    End Sub

    Private Sub TreeList_Pipes_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles TreeList_Pipes.FocusedNodeChanged
    End Sub


    ''' <summary>
    ''' Hides unchecked pipe rows without touching the selection. Hidden rows stay selected and are
    ''' still changed by the header "all" checkbox, which acts on selection, not visibility.
    ''' </summary>
    Private Sub btn_PipesShowCheckedOnly_Click(sender As Object, e As EventArgs) Handles BTN_ShowCheckedPipes.Click
        For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
            If node.Checked Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Unhides every pipe row, including register rows that the other-scenarios option had hidden.
    ''' </summary>
    Private Sub btn_PipesShowAll_Click(sender As Object, e As EventArgs) Handles BTN_ShowAllPipes.Click
        For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
            node.Visible = True
        Next
    End Sub
    ''' <summary>
    ''' Junction version of the show-checked-only filter, with the same effect on hidden selected
    ''' rows.
    ''' </summary>
    Private Sub btn_JctShowCheckedOnly_Click(sender As Object, e As EventArgs) Handles BTN_ShowCheckedJcts.Click
        For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
            If node.Checked Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
    End Sub
    Private Sub btn_JctShowAll_Click(sender As Object, e As EventArgs) Handles BTN_ShowAllJcts.Click
        For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
            node.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' On a user click, copies the header state to every selected pipe row, hidden ones included,
    ''' then pushes the change. The tooltip update runs even when the change came from code, so the
    ''' tooltip always describes the next click.
    ''' </summary>
    Private Sub chk_AllPipes_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AllPipes.CheckedChanged

        If Not Me.LoadFlag And Not Me.settingCheckBoxState Then
            For Each nd As TreeListNode In Me.TreeList_Pipes.Nodes
                If nd.IsSelected Then
                    nd.Checked = Me.chk_AllPipes.Checked
                End If
            Next

            UpdateSelectedObjects()
        End If

        ' After a check the next click hides the labels, and after an uncheck it shows them, hence
        ' the opposite wording.
        If Me.chk_AllPipes.Checked Then
            Me.chk_AllPipes.ToolTip = "Hide labels for all selected pipes on this layer"
        Else
            Me.chk_AllPipes.ToolTip = "Show labels for all selected pipes on this layer"
        End If
    End Sub

    ''' <summary>
    ''' Junction counterpart of chk_AllPipes_CheckedChanged, with the same guards.
    ''' </summary>
    Private Sub chk_AllJcts_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AllJcts.CheckedChanged

        If Not Me.LoadFlag And Not Me.settingCheckBoxState Then

            For Each nd As TreeListNode In Me.TreeList_Jcts.Nodes
                If nd.IsSelected Then
                    nd.Checked = Me.chk_AllJcts.Checked
                End If
            Next

            UpdateSelectedObjects()
        End If

        If Me.chk_AllJcts.Checked Then
            Me.chk_AllJcts.ToolTip = "Hide labels for all selected junctions on this layer"
        Else
            Me.chk_AllJcts.ToolTip = "Show labels for all selected junctions on this layer"
        End If
    End Sub

    Private Sub TreeList_Pipes_LayoutUpdated(sender As Object, e As EventArgs) Handles TreeList_Pipes.LayoutUpdated
        Me.Setcontrols()
    End Sub
    ''' <summary>
    ''' Sizes each filter box to its name column's visible width, minus the box's left offset and a
    ''' 4-pixel margin; for example, a 200-pixel column with the box at 30 gives 166. Both boxes are
    ''' resized whichever tree triggered the call.
    ''' </summary>
    Sub Setcontrols()
        Me.txt_FilterJcts.Width = cl_JctName.VisibleWidth - Me.txt_FilterJcts.Left - 4
        Me.txt_FilterPipes.Width = cl_PipeName.VisibleWidth - Me.txt_FilterPipes.Left - 4
    End Sub

    Private Sub TreeList_Pipes_Resize(sender As Object, e As EventArgs) Handles TreeList_Pipes.Resize
        Me.Setcontrols()
    End Sub
    Private Sub tbr_PipeThickness_Scroll(sender As Object, e As ScrollEventArgs)
    End Sub



    Private Sub TreeList_Jcts_LayoutUpdated(sender As Object, e As EventArgs) Handles TreeList_Jcts.LayoutUpdated
        Me.Setcontrols()
    End Sub
    Private Sub TreeList_Jcts_Resize(sender As Object, e As EventArgs) Handles TreeList_Jcts.Resize
        Me.Setcontrols()
    End Sub

    ''' <summary>
    ''' Shows rows whose name text contains the filter text, ignoring case. An empty filter shows
    ''' all rows, because every string contains the empty string. This overrides earlier visibility,
    ''' so register rows hidden by the other-scenarios option reappear when they match.
    ''' </summary>
    Private Sub txt_FilterJcts_TextChanged(sender As Object, e As EventArgs) Handles txt_FilterJcts.TextChanged
        Me.TreeList_Jcts.BeginUpdate()
        For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
            If node.GetValue(cl_JctName).ToString.ToUpper.Contains(txt_FilterJcts.Text.ToUpper) Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
        Me.TreeList_Jcts.EndUpdate()
    End Sub

    Private Sub txt_FilterPipes_TextChanged(sender As Object, e As EventArgs) Handles txt_FilterPipes.TextChanged
        Me.TreeList_Pipes.BeginUpdate()
        For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
            If node.GetValue(cl_PipeName).ToString.ToUpper.Contains(txt_FilterPipes.Text.ToUpper) Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
        Me.TreeList_Pipes.EndUpdate()
    End Sub

    ''' <summary>
    ''' Acts only on user changes. It stores the new flag in the layer's spec and toggles the header
    ''' checkboxes. It then rebuilds both trees, because the listed rows and their checks depend on
    ''' the flag, and pushes the result.
    ''' </summary>
    Private Sub CHK_MatchConnectedObjects_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_MatchConnectedObjects.CheckedChanged
        If Me.LoadFlag Then Exit Sub


        Workspace_Layers_Module.DisplayTextSpecByLayer(Me.CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects = CHK_MatchConnectedObjects.Checked

        If Me.CHK_MatchConnectedObjects.Checked Then
            Me.TreeList_Jcts.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
            Me.chk_AllJcts.Visible = False


            Me.TreeList_Pipes.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
            Me.chk_AllPipes.Visible = False
        Else
            Me.TreeList_Jcts.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
            Me.chk_AllJcts.Visible = True

            Me.TreeList_Pipes.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
            Me.chk_AllPipes.Visible = True
        End If

        Me.LoadPipesIntoTree()
        Me.LoadJctsIntoTree()

        UpdateSelectedObjects()
    End Sub

    ''' <summary>
    ''' Refills the two global tag lists from the trees, then asks the layer module to resync its
    ''' text parameters from them. In match mode every row's tag goes in, hidden and register rows
    ''' included; otherwise only checked rows do. The lists must be filled before
    ''' LayerUpdateSelectedTextParameters is called with CurrentSelectedParameters.
    ''' </summary>
    Private Sub UpdateSelectedObjects()
        CurrentDisplayTextApplyPipeTags.Clear()

        For i As Integer = 0 To Me.TreeList_Pipes.Nodes.Count - 1
            If Me.CHK_MatchConnectedObjects.Checked OrElse Me.TreeList_Pipes.Nodes(i).Checked Then CurrentDisplayTextApplyPipeTags.Add(Me.TreeList_Pipes.Nodes(i).GetValue(cl_PipeTag))
        Next
        CurrentDisplayTextApplyJctTags.Clear()
        For i As Integer = 0 To Me.TreeList_Jcts.Nodes.Count - 1
            If Me.CHK_MatchConnectedObjects.Checked OrElse Me.TreeList_Jcts.Nodes(i).Checked Then CurrentDisplayTextApplyJctTags.Add(Me.TreeList_Jcts.Nodes(i).GetValue(cl_JctTag))
        Next

        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, -999, False, False)
        RefreshCountLabels()

    End Sub

    ''' <summary>
    ''' If the match checkbox was off, setting it raises its CheckedChanged handler, which already
    ''' pushes the change. If it was already on, no event fires, so the explicit call makes sure the
    ''' update still happens.
    ''' </summary>
    Private Sub tb_DefaultPipe_Click(sender As Object, e As EventArgs) Handles tb_DefaultPipe.Click, tb_DefaultJct.Click
        CHK_MatchConnectedObjects.Checked = True
        UpdateSelectedObjects()
    End Sub
    ''' <summary>
    ''' Updates the checked and selected counts for both trees. The totals include hidden rows, so
    ''' "Checked: 3 of 10" can show while only five rows are visible.
    ''' </summary>
    Private Sub RefreshCountLabels()
        Dim CntSelected As Integer = 0
        For i As Integer = 0 To Me.TreeList_Pipes.Nodes.Count - 1
            If Me.TreeList_Pipes.Nodes(i).IsSelected Then
                CntSelected += 1
            End If
        Next
        Me.LBL_CheckedPipes.Text = "Checked: " & Me.TreeList_Pipes.GetAllCheckedNodes.Count & " of " & Me.TreeList_Pipes.Nodes.Count
        Me.LBL_SelectedPipes.Text = "Selected: " & CntSelected & " of " & Me.TreeList_Pipes.Nodes.Count

        CntSelected = 0
        For i As Integer = 0 To Me.TreeList_Jcts.Nodes.Count - 1
            If Me.TreeList_Jcts.Nodes(i).IsSelected Then
                CntSelected += 1
            End If
        Next
        Me.LBL_CheckedJcts.Text = "Checked: " & Me.TreeList_Jcts.GetAllCheckedNodes.Count & " of " & Me.TreeList_Jcts.Nodes.Count
        Me.LBL_SelectedJcts.Text = "Selected: " & CntSelected & " of " & Me.TreeList_Jcts.Nodes.Count
    End Sub
    ''' <summary>
    ''' Handles both trees and refreshes both pairs of labels.
    ''' </summary>
    Private Sub TreeList_Pipes_SelectionChanged(sender As Object, e As EventArgs) Handles TreeList_Pipes.SelectionChanged, TreeList_Jcts.SelectionChanged
        RefreshCountLabels()
    End Sub

    ''' <summary>
    ''' Replaces the default check box with an image from ImageCollectionEyes: image 3 for every row
    ''' in match mode, otherwise 1 for checked rows and 0 for unchecked ones. The image is drawn 16
    ''' by 16 pixels, 2 pixels below the box's top, and Handled stops the default box from being
    ''' painted.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCheckBox(sender As Object, e As CustomDrawNodeCheckBoxEventArgs) Handles TreeList_Jcts.CustomDrawNodeCheckBox, TreeList_Pipes.CustomDrawNodeCheckBox


        If Me.CHK_MatchConnectedObjects.Checked Then
            e.Graphics.DrawImage(Me.ImageCollectionEyes.Images(3), (e.Bounds.X), e.Bounds.Y + 2, 16, 16)
        Else
            If e.Node.Checked Then
                e.Graphics.DrawImage(Me.ImageCollectionEyes.Images(1), (e.Bounds.X), e.Bounds.Y + 2, 16, 16)
            Else
                e.Graphics.DrawImage(Me.ImageCollectionEyes.Images(0), (e.Bounds.X), e.Bounds.Y + 2, 16, 16)
            End If
        End If
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Reruns SettingsLoad on the current layer node, so both trees are rebuilt with register rows
    ''' shown or hidden; CurrentLayerNode must already be set.
    ''' </summary>
    Private Sub chk_ShowOtherScenarioObjects_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ShowOtherScenarioObjects.CheckedChanged
        SettingsLoad(Me.CurrentLayerNode)
    End Sub

    ''' <summary>
    ''' Register rows are recognised by an index of 0 and drawn in grey italic. The hover check
    ''' comes last, so the hover color overrides both the greying and the selected color. Rows that
    ''' are neither hovered nor selected get a white back color.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCell(sender As Object, e As CustomDrawNodeCellEventArgs) Handles TreeList_Jcts.CustomDrawNodeCell, TreeList_Pipes.CustomDrawNodeCell
        'show greyed text for out-of-scenario items
        Dim col1 As Color = DevExpress.Skins.CommonSkins.GetSkin(CType(Me.TreeList_Jcts.LookAndFeel.ActiveLookAndFeel, DevExpress.Skins.ISkinProvider)).Colors.GetColor("Hottrack")
        Dim col2 As Color = DevExpress.Skins.CommonSkins.GetSkin(CType(Me.TreeList_Jcts.LookAndFeel.ActiveLookAndFeel, DevExpress.Skins.ISkinProvider)).Colors.GetColor("HottrackText")

        Dim ObjIndex As Integer
        If sender Is Me.TreeList_Jcts Then
            ObjIndex = e.Node.GetValue(cl_JctIndex)
        Else
            ObjIndex = e.Node.GetValue(cl_PipeIndex)
        End If


        If ObjIndex = 0 Then
            If Not e.Node.IsSelected Then e.Appearance.BackColor = Color.WhiteSmoke
            e.Appearance.ForeColor = Color.Gray
            e.Appearance.FontStyleDelta = FontStyle.Italic

        End If

        If e.Node Is hovernode Then
            e.Appearance.BackColor = Color.FromArgb(229, 241, 249)
        Else
            If Not e.Node.IsSelected Then e.Appearance.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Second show-all button for the junction tree, unhiding every row.
    ''' </summary>
    Private Sub btn_JctShowAll_Click_1(sender As Object, e As EventArgs) Handles btn_JctShowAll.Click
        For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
            node.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Second show-checked-only button for the junction tree.
    ''' </summary>
    Private Sub btn_JctShowCheckedOnly_Click_1(sender As Object, e As EventArgs) Handles btn_JctShowCheckedOnly.Click
        For Each node As TreeListNode In Me.TreeList_Jcts.Nodes
            If node.Checked Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Second show-all button for the pipe tree.
    ''' </summary>
    Private Sub btn_PipesShowAll_Click_1(sender As Object, e As EventArgs) Handles btn_PipesShowAll.Click
        For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
            node.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Second show-checked-only button for the pipe tree.
    ''' </summary>
    Private Sub btn_PipesShowCheckedOnly_Click_1(sender As Object, e As EventArgs) Handles btn_PipesShowCheckedOnly.Click
        For Each node As TreeListNode In Me.TreeList_Pipes.Nodes
            If node.Checked Then
                node.Visible = True
            Else
                node.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Orders name cells by the integer before the first space, so "9    A" sorts before "10    B",
    ''' where plain text order would put "10" first. Result is value1 minus value2; for example, 12
    ''' and 7 give 5, placing 12 after 7. If either prefix does not parse, the exception is caught
    ''' and Result is left as the tree supplied it.
    ''' </summary>
    Private Sub TreeList_Pipes_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles TreeList_Pipes.CustomColumnSort
        If e.Column Is cl_PipeName AndAlso Not e.NodeValue1 Is Nothing AndAlso Not e.NodeValue2 Is Nothing Then
            Try
                Dim value1 As Integer = CType(CStr(e.NodeValue1).Split(" "c)(0), Integer)
                Dim value2 As Integer = CType(CStr(e.NodeValue2).Split(" "c)(0), Integer)

                e.Result = value1 - value2
            Catch ex As Exception

            End Try


        End If
    End Sub

    ''' <summary>
    ''' Same numeric ordering for the junction name column; register rows such as "40
    ''' &lt;type&gt;" parse the same way.
    ''' </summary>
    Private Sub TreeList_Jcts_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles TreeList_Jcts.CustomColumnSort
        If e.Column Is cl_JctName AndAlso Not e.NodeValue1 Is Nothing AndAlso Not e.NodeValue2 Is Nothing Then
            Try
                Dim value1 As Integer = CType(CStr(e.NodeValue1).Split(" "c)(0), Integer)
                Dim value2 As Integer = CType(CStr(e.NodeValue2).Split(" "c)(0), Integer)

                e.Result = value1 - value2
            Catch ex As Exception

            End Try


        End If
    End Sub

    ''' <summary>
    ''' Removes the header's inner elements and widens the caption to the full header bounds.
    ''' Handled is not set, so the default painter draws the modified header.
    ''' </summary>
    Private Sub TreeList_Pipes_CustomDrawColumnHeader(sender As Object, e As CustomDrawColumnHeaderEventArgs) Handles TreeList_Pipes.CustomDrawColumnHeader, TreeList_Jcts.CustomDrawColumnHeader
        Dim column As DevExpress.XtraTreeList.ViewInfo.ColumnInfo = CType(e.ObjectArgs, DevExpress.XtraTreeList.ViewInfo.ColumnInfo)
        DirectCast(column.InnerElements, System.Collections.CollectionBase).Clear()
        column.CaptionRect = New System.Drawing.Rectangle(column.CaptionRect.X, column.CaptionRect.Y, column.Bounds.Width, column.Bounds.Height)
    End Sub

    ''' <summary>
    ''' In match mode every check change is refused, and a warning hint that stays open is shown
    ''' near the mouse.
    ''' </summary>
    Private Sub TreeList_Pipes_BeforeCheckNode(sender As Object, e As CheckNodeEventArgs) Handles TreeList_Jcts.BeforeCheckNode, TreeList_Pipes.BeforeCheckNode
        If Me.CHK_MatchConnectedObjects.Checked Then
            e.CanCheck = False
            ShowTooltip("Show/Hide Labels", "This label cannot be hidden when 'Force Shown Labels To Match Shown Objects' is checked.")
        End If
    End Sub


    ''' <summary>
    ''' Each menu item is routed to its matching toolbar button with PerformClick, so the menu and
    ''' toolbar run the same handler. The shown-on-layer item calls SelectLabelsFromShown directly.
    ''' </summary>
    Private Sub mPipeSelection_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mPipeSelection.ItemClicked
        Select Case e.ClickedItem.Name
            Case mPipes_All.Name : tb_PipesAll.PerformClick()
            Case mPipes_None.Name : tb_PipesNone.PerformClick()
            Case mPipes_Invert.Name : tb_PipesInvert.PerformClick()
            Case mPipes_Wksp.Name : tb_PipesWorkspace.PerformClick()
            Case mPipes_Special.Name : tb_PipesSpecial.PerformClick()
            Case mPipes_ShownOnLayer.Name : SelectLabelsFromShown(objtypesEnum.objtypePipe)
        End Select
    End Sub
    Private Sub mJctSelection_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mJctSelection.ItemClicked
        Select Case e.ClickedItem.Name
            Case mJcts_All.Name : tb_JctsAll.PerformClick()
            Case mJcts_None.Name : tb_JctsNone.PerformClick()
            Case mJcts_Invert.Name : tb_JctsInvert.PerformClick()
            Case mJcts_Wksp.Name : tb_JctsWorkspace.PerformClick()
            Case mJcts_Special.Name : tb_JunctionsSpecial.PerformClick()
            Case mJcts_ShownOnLayer.Name : SelectLabelsFromShown(objtypesEnum.objtypeJct)
        End Select
    End Sub
    ''' <summary>
    ''' Selects exactly the checked rows of the chosen tree, hidden ones included; any type other
    ''' than pipe picks the junction tree.
    ''' </summary>
    Private Sub SelectLabelsFromShown(ByVal Type As objtypesEnum)
        Dim ATreeList As DevExpress.XtraTreeList.TreeList
        If Type = objtypesEnum.objtypePipe Then
            ATreeList = Me.TreeList_Pipes
        Else
            ATreeList = Me.TreeList_Jcts
        End If

        ATreeList.Selection.Clear()
        For Each node As TreeListNode In ATreeList.Nodes
            If node.Checked Then
                ATreeList.Selection.Add(node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows a hint 10 pixels right of and 30 pixels above the mouse, in screen coordinates. HTML
    ''' text is allowed, and AutoHide is off, so the hint stays until HideHint is called.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim pnt = MousePosition
        pnt.X += 10
        pnt.Y -= 30
        Dim info As New DevExpress.Utils.ToolTipControllerShowEventArgs()
        info.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        info.Title = Title
        info.ToolTip = Tip
        info.ImageOptions.Image = Image
        info.ShowBeak = True
        info.AutoHide = False
        TTController.ShowHint(info, pnt)
    End Sub

    ''' <summary>
    ''' The hint stays until the matching MouseLeave handler hides it.
    ''' </summary>
    Private Sub IMG_ListFromAllScenariosHelp_MouseHover(sender As Object, e As EventArgs) Handles IMG_ListFromAllScenariosHelp.MouseHover
        ShowTooltip("List Pipe && Junction Labels from All Scenarios", "This option allows you to view/edit shown/hidden labels for pipes/junctions from all scenarios, even if they are not present in the active scenario." &
                    vbNewLine & vbNewLine & "NOTE: care should be taken when showing/hiding labels of pipes/junctions not in the active scenario, as changes will not be shown until a scenario with that pipe/junction is loaded and the label is shown on this Layer.")
    End Sub
    Private Sub IMG_ListFromAllScenariosHelp_MouseLeave(sender As Object, e As EventArgs) Handles IMG_ListFromAllScenariosHelp.MouseLeave
        TTController.HideHint()
    End Sub
    Private Sub IMG_LabelMatchHelp_MouseHover(sender As Object, e As EventArgs) Handles IMG_LabelMatchHelp.MouseHover
        ShowTooltip("Force Shown Labels To Match Shown Objects", "When checked, this setting automatically matches shown pipes/junctions (on the Show/Hide && Style panel) to shown labels. This means that labels on this Layer are only shown for pipes/junctions that are also shown on this Layer.")
    End Sub
    Private Sub IMG_LabelMatchHelp_MouseLeave(sender As Object, e As EventArgs) Handles IMG_LabelMatchHelp.MouseLeave
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Toolbar shortcut that selects the rows whose labels are shown.
    ''' </summary>
    Private Sub tb_PipesShown_Click(sender As Object, e As EventArgs) Handles tb_PipesShown.Click
        SelectLabelsFromShown(objtypesEnum.objtypePipe)
    End Sub
    Private Sub tb_JctsShown_Click(sender As Object, e As EventArgs) Handles tb_JctsShown.Click
        SelectLabelsFromShown(objtypesEnum.objtypeJct)
    End Sub
End Class
