' Fills two DevExpress tree lists, one for pipes and one for junctions, and handles the controls
' that edit their rows. Each tree gets one row per object of the current scenario and, when
' chk_ShowOtherScenarioObjects is checked, one row per tag taken from the tag registers. Rows from
' the current scenario carry their array index in the index column, while tag-only rows carry 0,
' and later handlers test for a positive index before reading PipeObj or JctObj. Header editors
' for visibility, labels, color and thickness or size write their value into every selected row,
' and Setcontrols keeps these editors placed just above the first row's cells. Handlers exit while
' LoadFlag is set, the header checkboxes also exit while settingCheckBoxState is set, and each
' user edit ends with SettingsSave(False).
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraBars.FluentDesignSystem
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits UserControl

#Region "    Load Components Into Tree    "

    ''' <summary>
    ''' Rebuilds the pipe tree from scratch. The BeginUpdate and BeginUnboundLoad calls are paired
    ''' with EndUnboundLoad and EndUpdate at the end, so the whole reload is applied as one batch
    ''' instead of redrawing once per added row.
    ''' </summary>
    Public Sub LoadPipesIntoTree()

        TreeList_Pipes.BeginUpdate()
        TreeList_Pipes.BeginUnboundLoad()

        ' --------------------  Add nodes

        TreeList_Pipes.Nodes.Clear()
        ' The node lookup is cleared together with the tree, so it never holds a node from an
        ' earlier load; both loops below add into it, one keyed by pipe Number and one by tag.
        NodesPipes.Clear()

        Dim Node As TreeListNode

        ' PipeObj is read from 1 to MaxPipeIndex, so it is used as a 1-based array, and a
        ' MaxPipeIndex of 0 adds no rows. The object array fills the columns in order: display
        ' text, tag, index, color and thickness. For example, Number 12 with Name "Main" shows as
        ' "12    Main".
        For i = 1 To MaxPipeIndex
            Node = TreeList_Pipes.Nodes.Add(New Object() {CStr(PipeObj(i).Number) & "    " & PipeObj(i).Name,
                                                          PipeObj(i).Number,
                                                          PipeObj(i).PipeIndex,
                                                          clr_PipeColorDefault.EditValue,
                                                          tbr_PipeThicknessDefault.Value})

            ' Every row starts with its visibility box cleared, whatever the saved settings hold.
            Node.SetValue(cl_PipeVisibility, False)
            NodesPipes.Add(PipeObj(i).Number, Node)   'provides node from tag
        Next


        ' -------------------- Add nodes other scenarios

        If chk_ShowOtherScenarioObjects.Checked Then

            ' Rows for objects of other scenarios are built column by column. They hold only a
            ' tag, a generic "<Pipe>" label, index 0 and the current default color and thickness.
            Dim TagDict As Dictionary(Of Integer, Boolean) = PipeTagRegister.GetTagDictionary(True, True)

            For Each tag As Integer In TagDict.Keys

                Node = TreeList_Pipes.Nodes.Add()
                Node.SetValue(cl_PipeVisibility, False)
                Node.SetValue(cl_PipeName, CStr(tag) & "    <Pipe>")
                Node.SetValue(cl_PipeTag, tag)
                ' An index of 0 marks a row with no PipeObj entry; tb_PipesWorkspace_Click skips
                ' such rows.
                Node.SetValue(cl_PipeIndex, 0)
                Node.SetValue(cl_PipeColor, clr_PipeColorDefault.EditValue)
                Node.SetValue(cl_PipeThickness, tbr_PipeThicknessDefault.Value)
                NodesPipes.Add(tag, Node)

            Next

        End If
        ' -----------------------

        If TreeList_Pipes.Nodes.Count > 0 Then
            ' The first row gets focus only when at least one row exists, because indexing an
            ' empty node collection would fail.
            TreeList_Pipes.FocusedNode = TreeList_Pipes.Nodes(0)
        End If

        TreeList_Pipes.EndUnboundLoad()
        TreeList_Pipes.EndUpdate()

        ' --------------------

    End Sub
    ''' <summary>
    ''' Rebuilds the junction tree the same way as the pipe tree. Current-scenario rows get their
    ''' size from JunctionSizesPct, looked up by the junction's ImageSize, and they get no color
    ''' value.
    ''' </summary>
    Public Sub LoadJctsIntoTree()

        TreeList_Jcts.BeginUpdate()
        TreeList_Jcts.BeginUnboundLoad()

        ' --------------------  Add nodes

        TreeList_Jcts.Nodes.Clear()
        NodesJcts.Clear()


        Dim Node As TreeListNode

        For i = 1 To MaxJctIndex

            ' The color column is left as Nothing here, while tag-only rows below get their type's
            ' default color.
            Node = TreeList_Jcts.Nodes.Add(New Object() {CStr(JctObj(i).Number) & "   " & JctObj(i).Name,
                                                         JctObj(i).Number,
                                                         JctObj(i).JctIndex,
                                                         Nothing,
                                                         Workspace_Layers_Module.JunctionSizesPct(CInt(JctObj(i).ImageSize))})

            NodesJcts.Add(JctObj(i).Number, Node)   'provides node from tag. Index = Number
            ' Junction rows use the node's own check state, whereas pipe rows set the visibility
            ' column value.
            Node.Checked = False

        Next

        ' -------------------- Add nodes other scenarios

        If chk_ShowOtherScenarioObjects.Checked Then

            ' load nodes from tags

            Dim TagDict As Dictionary(Of Integer, Boolean) = JctTagRegister.GetTagDictionary(True, True)
            Dim TypeText As String

            For Each tag As Integer In TagDict.Keys

                Node = TreeList_Jcts.Nodes.Add()
                Node.Checked = False

                ' The tag is first turned into a register position by GetTagRegIndex, and the
                ' junction type stored there gives the text inside the angle brackets, such as "15
                ' <type text>".
                TypeText = JunctionTypeText(JctTagRegister(JctTagRegister.GetTagRegIndex(tag)).ObjJctType)
                Node.SetValue(cl_JctName, CStr(tag) & "    <" & TypeText & ">")

                Node.SetValue(cl_JctTag, tag)
                Node.SetValue(cl_JctIndex, 0)
                ' A tag-only junction is colored with the user default color of its type from
                ' ToolboxData and sized with the default size trackbar.
                Node.SetValue(cl_JctColor, ToolboxData(JctTagRegister(JctTagRegister.GetTagRegIndex(tag)).ObjJctType).UserDefaultColor)
                Node.SetValue(cl_JctSize, tbr_JctSizeDefault.Value)
                NodesJcts.Add(tag, Node)

            Next

        End If
        ' -----------------------

        If TreeList_Jcts.Nodes.Count > 0 Then
            TreeList_Jcts.FocusedNode = TreeList_Jcts.Nodes(0)
        End If

        TreeList_Jcts.EndUnboundLoad()
        TreeList_Jcts.EndUpdate()

        ' --------------------

    End Sub
    ''' <summary>
    ''' Takes a copy of the current selection before clearing it, because the Invert case has to
    ''' know which rows were selected before the change. Only top-level rows that are visible take
    ''' part, so rows hidden by the filter end up unselected in every mode. For example, with
    ''' visible rows A, B and C and only B selected, Invert leaves A and C selected.
    ''' </summary>
    Friend Sub SetSelectedForTreeView(ByVal TreeList As TreeList, ByVal Selection As TreelistSelectionEnum)

        ' called from toolbar button clicks for all, none, invert 
        ' this code needed because treelist does not raise all events for checkbox changes

        Dim SelectedNodes As New List(Of TreeListNode)

        For Each Node In TreeList.Selection
            SelectedNodes.Add(Node)
        Next

        ' Clearing the selection here already gives the result for None, so that case needs no
        ' code.
        TreeList.Selection.Clear()

        Select Case Selection

            Case TreelistSelectionEnum.All

                ' do not loop through treelist.selection. It is slow.
                For Each Node As TreeListNode In TreeList.Nodes
                    If Node.Visible Then
                        TreeList.Selection.Add(Node)
                    End If
                Next

            Case TreelistSelectionEnum.None
                ' Values set by clearing the selection

            Case TreelistSelectionEnum.Invert

                For Each Node As TreeListNode In TreeList.Nodes
                    If Node.Visible Then
                        If SelectedNodes.Contains(Node) Then
                            ' leave removed
                        Else
                            TreeList.Selection.Add(Node)
                        End If
                    End If
                Next

        End Select


        ' The new selection is saved right away, because the comment above notes that the tree
        ' does not raise every event that would otherwise trigger a save.
        SettingsSave(False)

    End Sub
    ''' <summary>
    ''' Toolbar buttons only pass their tree and the mode to SetSelectedForTreeView, for both pipes
    ''' and junctions.
    ''' </summary>
    Private Sub tb_PipesAll_Click(sender As Object, e As EventArgs) Handles tb_PipesAll.Click
        SetSelectedForTreeView(TreeList_Pipes, TreelistSelectionEnum.All)

    End Sub
    Private Sub tb_PipesNone_Click(sender As Object, e As EventArgs) Handles tb_PipesNone.Click
        SetSelectedForTreeView(TreeList_Pipes, TreelistSelectionEnum.None)

    End Sub
    Private Sub tb_PipesInvert_Click(sender As Object, e As EventArgs) Handles tb_PipesInvert.Click
        SetSelectedForTreeView(TreeList_Pipes, TreelistSelectionEnum.Invert)

    End Sub
    ''' <summary>
    ''' Mirrors the map selection in the tree. All rows are made visible first, so a row hidden by
    ''' the filter can still be selected, and then every row whose PipeObj entry has Selected set is
    ''' added to the selection.
    ''' </summary>
    Private Sub tb_PipesWorkspace_Click(sender As Object, e As EventArgs) Handles tb_PipesWorkspace.Click
        ' Select pipes which are highlighted on the map in the treeview.

        TreeList_Pipes.Selection.Clear()

        For n = 0 To TreeList_Pipes.Nodes.Count - 1
            TreeList_Pipes.Nodes(n).Visible = True

            Dim TreeIndex As Integer = CInt(TreeList_Pipes.Nodes(n).GetValue(cl_PipeIndex))
            ' Tag-only rows from other scenarios have index 0 and no PipeObj entry, so they are
            ' never selected by this button.
            If TreeIndex > 0 Then
                If PipeObj(CInt(TreeList_Pipes.Nodes(n).GetValue(cl_PipeIndex))).Selected Then
                    TreeList_Pipes.Selection.Add(TreeList_Pipes.Nodes(n))
                End If
            End If

        Next

        SettingsSave(False)

    End Sub
    Private Sub tb_JctsAll_Click(sender As Object, e As EventArgs) Handles tb_JctsAll.Click
        SetSelectedForTreeView(TreeList_Jcts, TreelistSelectionEnum.All)

    End Sub
    Private Sub tb_JctsNone_Click(sender As Object, e As EventArgs) Handles tb_JctsNone.Click
        SetSelectedForTreeView(TreeList_Jcts, TreelistSelectionEnum.None)

    End Sub
    ''' <summary>
    ''' Does the same for junctions: all rows are unhidden, and rows with a positive index are
    ''' selected when their JctObj entry has Selected set.
    ''' </summary>
    Private Sub tb_JctsWorkspace_Click(sender As Object, e As EventArgs) Handles tb_JctsWorkspace.Click
        ' Select Jcts which are highlighted on the map in the treeview.

        TreeList_Jcts.Selection.Clear()

        For n = 0 To TreeList_Jcts.Nodes.Count - 1
            TreeList_Jcts.Nodes(n).Visible = True

            Dim TreeIndex As Integer = CInt(TreeList_Jcts.Nodes(n).GetValue(cl_JctIndex))
            If TreeIndex > 0 Then
                If JctObj(CInt(TreeList_Jcts.Nodes(n).GetValue(cl_JctIndex))).Selected Then
                    TreeList_Jcts.Selection.Add(TreeList_Jcts.Nodes(n))
                End If
            End If

        Next

        SettingsSave(False)

    End Sub
    Private Sub tb_JctsInvert_Click(sender As Object, e As EventArgs) Handles tb_JctsInvert.Click
        SetSelectedForTreeView(TreeList_Jcts, TreelistSelectionEnum.Invert)

    End Sub

    ''' <summary>
    ''' Empties the display text so the color editor shows no text for its value.
    ''' </summary>
    Private Sub RepositoryItemColorEdit1_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs) Handles RepositoryItemColorEdit1.CustomDisplayText
        e.DisplayText = ""
    End Sub
    ''' <summary>
    ''' A single handler serves both trees; check changes made while loading are not saved.
    ''' </summary>
    Private Sub TreeList_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles TreeList_Pipes.AfterCheckNode, TreeList_Jcts.AfterCheckNode
        ' checked changes show when boxes are checked and unchecked
        If LoadFlag Then Exit Sub

        SettingsSave(False)
    End Sub
    ''' <summary>
    ''' PostEditor writes the open in-cell editor's value into the row before the settings are
    ''' saved, so the save sees the new color and not the old one.
    ''' </summary>
    Private Sub RepositoryItemColorEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemColorEdit1.EditValueChanged
        If LoadFlag Then Exit Sub
        TreeList_Pipes.PostEditor()
        SettingsSave(False)
    End Sub
    Private Sub RepositoryItemTrackBar1_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemTrackBar1.EditValueChanged
        If LoadFlag Then Exit Sub
        TreeList_Pipes.PostEditor()
        SettingsSave(False)
    End Sub
    ''' <summary>
    ''' Header thickness trackbar: its value is copied into the thickness cell of every selected
    ''' top-level pipe row, and rows that are not selected keep their own value.
    ''' </summary>
    Private Sub TB_PipeThickness_ValueChanged(sender As Object, e As EventArgs) Handles tbr_PipeThicknessHeader.ValueChanged
        If LoadFlag Then Exit Sub

        For Each n As TreeListNode In TreeList_Pipes.Nodes
            If n.Selected Then n.SetValue(Me.cl_PipeThickness, Me.tbr_PipeThicknessHeader.Value)
        Next


        SettingsSave(False)
    End Sub
    ''' <summary>
    ''' Header size trackbar: copies its value into the size cell of every selected junction row,
    ''' the same way as the pipe thickness header.
    ''' </summary>
    Private Sub tbr_JctSize_ValueChanged(sender As Object, e As EventArgs) Handles tbr_JctSizeHeader.ValueChanged
        ' JCT
        If LoadFlag Then Exit Sub

        For Each n As TreeListNode In TreeList_Jcts.Nodes
            If n.Selected Then n.SetValue(Me.cl_JctSize, Me.tbr_JctSizeHeader.Value)
        Next

        Dim jsize As Integer = CInt(JunctionSizes(Me.tbr_JctSizeHeader.Value) / 100 * 32)
        If jsize > 32 Then jsize = 32

        SettingsSave(False)

    End Sub
    Private Sub clr_PipeColorHeader_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs) Handles clr_PipeColorHeader.CustomDisplayText
        e.DisplayText = ""
    End Sub
    Private Sub RepositoryItemColorEdit2_CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs) Handles RepositoryItemColorEdit2.CustomDisplayText
        e.DisplayText = ""
    End Sub
    Private Sub pnl_PipeColor_Click(sender As Object, e As EventArgs)
        clr_PipeColorHeader.ShowPopup()
    End Sub
    Private Sub btn_JctColor_Click(sender As Object, e As EventArgs)
        clr_JctColorHeader.ShowPopup()
    End Sub
    Private Sub tbr_JctSize_Scroll(sender As Object, e As ScrollEventArgs)

    End Sub
    Private Sub TreeList_Jcts_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles TreeList_Jcts.FocusedNodeChanged

    End Sub

    Private Sub RepositoryItemColorEdit1_BeforePopup(sender As Object, e As EventArgs) Handles RepositoryItemColorEdit1.BeforePopup
        Debug.WriteLine(TreeList_Pipes.Selection.Count)
    End Sub
    Private Sub RepositoryItemColorEdit2_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemColorEdit2.EditValueChanged
        If LoadFlag Then Exit Sub
        ' Posts the open junction editor's value into the row before saving, in the same way as
        ' the pipe editors.
        TreeList_Jcts.PostEditor()
        SettingsSave(False)
    End Sub
    Private Sub RepositoryItemTrackBar2_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemTrackBar2.EditValueChanged
        If LoadFlag Then Exit Sub
        TreeList_Jcts.PostEditor()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Shared by the pipe and junction "show all" header checkboxes; the sender decides which tree
    ''' and column are changed. The new state is written only into selected rows. The change is
    ''' skipped while loading or while settingCheckBoxState shows that the program is setting the
    ''' box.
    ''' </summary>
    Private Sub chk_All_CheckedChanged(sender As Object, e As EventArgs) Handles clh_chk_AllJcts.CheckedChanged, clh_chk_AllPipes.CheckedChanged
        ' Pipe Header

        Dim checkbox As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Dim tree As TreeList

        If sender Is clh_chk_AllPipes Then
            tree = TreeList_Pipes

            If Not LoadFlag And Not settingCheckBoxState Then       ' set by program
                If Not LoadFlag And Not settingCheckBoxState Then       ' set by program

                    For Each n As TreeListNode In tree.Selection
                        n.SetValue(cl_PipeVisibility, checkbox.Checked)
                    Next

                End If

                SettingsSave(False)
            End If

        Else
            tree = TreeList_Jcts

            If Not LoadFlag And Not settingCheckBoxState Then       ' set by program
                If Not LoadFlag And Not settingCheckBoxState Then       ' set by program

                    For Each n As TreeListNode In tree.Selection
                        n.SetValue(cl_JctVisibility, checkbox.Checked)
                    Next

                End If

                SettingsSave(False)
            End If

        End If

        ' The tooltip describes what the next click will do: a checked box offers to hide, an
        ' unchecked one offers to show. It is updated even when the rows were not changed.
        If checkbox.Checked Then
            If tree Is TreeList_Pipes Then
                checkbox.ToolTip = "Hide all selected pipes on this layer"
            Else
                checkbox.ToolTip = "Hide all selected junctions on this layer"
            End If
        Else
            If tree Is TreeList_Pipes Then
                checkbox.ToolTip = "Show all selected pipes on this layer"
            Else
                checkbox.ToolTip = "Show all selected junctions on this layer"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as chk_All_CheckedChanged, but for the label columns. When
    ''' CHK_MatchConnectedObjects is checked the handler returns at once, so neither the rows nor
    ''' the tooltip change.
    ''' </summary>
    Private Sub chk_AllLabels_CheckedChanged(sender As Object, e As EventArgs) Handles clh_chk_AllPipeLabels.CheckedChanged, clh_chk_AllJctLabels.CheckedChanged
        ' Pipe Header
        Dim tree As TreeList
        Dim checkbox As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)

        If CHK_MatchConnectedObjects.Checked Then Exit Sub  ' label visibility controlled by pipe visibility

        If sender Is clh_chk_AllPipeLabels Then
            tree = TreeList_Pipes

            If Not LoadFlag And Not settingCheckBoxState Then       ' set by program
                If Not LoadFlag And Not settingCheckBoxState Then       ' set by program

                    For Each n As TreeListNode In tree.Selection
                        n.SetValue(cl_PipeLabelVisibility, checkbox.Checked)
                    Next

                End If

                SettingsSave(False)
            End If

        Else
            tree = TreeList_Jcts

            If Not LoadFlag And Not settingCheckBoxState Then       ' set by program
                If Not LoadFlag And Not settingCheckBoxState Then       ' set by program

                    For Each n As TreeListNode In tree.Selection
                        n.SetValue(cl_JctLabelVisibility, checkbox.Checked)
                    Next

                End If

                SettingsSave(False)
            End If

        End If


        If checkbox.Checked Then
            checkbox.ToolTip = "Hide all selected pipes' labels on this layer"
        Else
            checkbox.ToolTip = "Show all selected pipes' labels on this layer"
        End If


    End Sub
    Private Sub PicShow_Click(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "   ColorEdit  "

    ''' <summary>
    ''' Only a Normal close of the popup applies the color; any other close mode leaves the rows as
    ''' they are. The rows are changed and saved between BeginSort and EndSort, so sorting is not
    ''' redone for each row that changes.
    ''' </summary>
    Private Sub ColorEdit_Pipe_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles clr_PipeColorHeader.Closed
        If e.CloseMode = DevExpress.XtraEditors.PopupCloseMode.Normal Then
            If LoadFlag Then Exit Sub
            TreeList_Pipes.BeginSort()
            For Each node As TreeListNode In TreeList_Pipes.Nodes
                If node.IsSelected Then node.SetValue(cl_PipeColor, clr_PipeColorHeader.EditValue)
            Next
            SettingsSave(False)
            TreeList_Pipes.EndSort()
        End If
    End Sub
    Private Sub ColorEdit_Jct_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles clr_JctColorHeader.Closed

        If e.CloseMode = DevExpress.XtraEditors.PopupCloseMode.Normal Then

            If LoadFlag Then Exit Sub

            TreeList_Jcts.BeginSort()

            For Each node As TreeListNode In TreeList_Jcts.Nodes
                If node.IsSelected Then

                    ' Transparent is used as a request to go back to each junction's default
                    ' color, so different types can get different colors in one pass.
                    Select Case CType(clr_JctColorHeader.EditValue, Color)

                        Case Is = Color.Transparent
                            ' user requested default color
                            Dim tag As Integer = CInt(node.GetValue(cl_JctTag))
                            Dim defaultcolor As Color
                            Dim index As Integer
                            Dim type As Integer
                            ' A positive index means the junction exists in this scenario, so its
                            ' type is read from JctObj; a tag-only row with index 0 has to get its
                            ' type from the tag register.
                            If CInt(node.GetValue(cl_JctIndex)) > 0 Then
                                index = JctIndexFromTag(tag)
                                type = JctObj(index).JctType
                            Else
                                ' junction from another scenario: type comes from the tag register
                                type = CInt(JctTagRegister(JctTagRegister.GetTagRegIndex(tag)).ObjJctType)
                            End If
                            ' The default comes from ToolboxData for that type, the same source
                            ' used when tag-only rows are loaded.
                            defaultcolor = ToolboxData(type).UserDefaultColor
                            node.SetValue(cl_JctColor, defaultcolor)

                        Case Else
                            node.SetValue(cl_JctColor, clr_JctColorHeader.EditValue)
                    End Select

                End If

            Next

            SettingsSave(False)

            TreeList_Jcts.EndSort()

        End If

    End Sub

#End Region

#Region "    Set Header CheckBox and Color Edit Positions    "

    ''' <summary>
    ''' Layout and resize events of both trees all call Setcontrols, and each call places the header
    ''' editors of both trees.
    ''' </summary>
    Private Sub TreeList_Pipes_LayoutUpdated(sender As Object, e As EventArgs) Handles TreeList_Pipes.LayoutUpdated
        Setcontrols()

    End Sub
    ''' <summary>
    ''' Places each header editor just above the matching cell of the first row shown. The top-left
    ''' corner of the cell is moved up by the editor's height and right by 5 pixels, or 4 for the
    ''' trackbars. For example, a color cell at (120, 40) with a 20-pixel editor puts the editor at
    ''' (125, 20), with a width of the column width minus 2. When there are no rows, or no first row
    ''' is laid out, the editors are hidden.
    ''' </summary>
    Public Sub Setcontrols()

        If TreeList_Pipes.Nodes.Count > 0 Then

            If TreeList_Pipes.ViewInfo.RowsInfo(0) Is Nothing Then
                clr_PipeColorHeader.Visible = False
                tbr_PipeThicknessHeader.Visible = False
                clh_chk_AllPipeLabels.Visible = False
                clh_chk_AllPipes.Visible = False

            Else

                clr_PipeColorHeader.Visible = True
                tbr_PipeThicknessHeader.Visible = True
                ' These two checkboxes are only switched on here. When their condition is false
                ' they keep whatever visibility they already had, so the label box shows only when
                ' CHK_MatchConnectedObjects is unchecked, and the visibility box shows only when a
                ' layer row is current.
                If Not CHK_MatchConnectedObjects.Checked Then clh_chk_AllPipeLabels.Visible = True
                If CurrentLayerRow IsNot Nothing Then clh_chk_AllPipes.Visible = True

                Dim loc = TreeList_Pipes.ViewInfo.RowsInfo(0).Cells(cl_PipeColor.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clr_PipeColorHeader.Height
                loc.X = loc.X + 5
                clr_PipeColorHeader.Location = loc
                clr_PipeColorHeader.Width = cl_PipeColor.Width - 2

                loc = TreeList_Pipes.ViewInfo.RowsInfo(0).Cells(cl_PipeVisibility.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clh_chk_AllPipes.Height
                loc.X = loc.X + 5
                clh_chk_AllPipes.Width = cl_PipeColor.Width - 2
                clh_chk_AllPipes.Location = loc

                loc = TreeList_Pipes.ViewInfo.RowsInfo(0).Cells(cl_PipeLabelVisibility.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clh_chk_AllPipeLabels.Height
                loc.X = loc.X + 5
                clh_chk_AllPipeLabels.Width = cl_PipeColor.Width - 2
                clh_chk_AllPipeLabels.Location = loc

                loc = TreeList_Pipes.ViewInfo.RowsInfo(0).Cells(cl_PipeThickness.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - tbr_PipeThicknessHeader.Height
                loc.X = loc.X + 4
                tbr_PipeThicknessHeader.Location = loc
                tbr_PipeThicknessHeader.Width = cl_PipeThickness.Width - 1

                tbr_PipeThicknessHeader.Location = loc
            End If

        Else
            clr_PipeColorHeader.Visible = False
            tbr_PipeThicknessHeader.Visible = False
            clh_chk_AllPipeLabels.Visible = False
            clh_chk_AllPipes.Visible = False

        End If


        If TreeList_Jcts.Nodes.Count > 0 Then

            If TreeList_Jcts.ViewInfo.RowsInfo(0) Is Nothing Then
                clr_JctColorHeader.Visible = False
                tbr_JctSizeHeader.Visible = False
                clh_chk_AllJcts.Visible = False
                clh_chk_AllJctLabels.Visible = False

            Else

                clr_JctColorHeader.Visible = True
                tbr_JctSizeHeader.Visible = True
                ' The junction editors follow the same rules: the visibility box needs a current
                ' layer row, and the label box needs CHK_MatchConnectedObjects to be unchecked.
                If CurrentLayerRow IsNot Nothing Then clh_chk_AllJcts.Visible = True
                If Not CHK_MatchConnectedObjects.Checked Then clh_chk_AllJctLabels.Visible = True

                Dim loc = TreeList_Jcts.ViewInfo.RowsInfo(0).Cells(cl_JctColor.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clr_JctColorHeader.Height
                loc.X = loc.X + 5
                clr_JctColorHeader.Location = loc
                clr_JctColorHeader.Width = cl_JctColor.Width - 2

                loc = TreeList_Jcts.ViewInfo.RowsInfo(0).Cells(cl_JctSize.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - tbr_JctSizeHeader.Height
                loc.X = loc.X + 4
                tbr_JctSizeHeader.Location = loc
                tbr_JctSizeHeader.Width = cl_JctSize.Width - 1

                tbr_JctSizeHeader.Location = loc

                loc = TreeList_Jcts.ViewInfo.RowsInfo(0).Cells(cl_JctVisibility.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clh_chk_AllJcts.Height
                loc.X = loc.X + 5
                clh_chk_AllJcts.Width = cl_PipeColor.Width - 2
                clh_chk_AllJcts.Location = loc

                loc = TreeList_Jcts.ViewInfo.RowsInfo(0).Cells(cl_JctLabelVisibility.VisibleIndex).Bounds.Location
                loc.Y = loc.Y - clh_chk_AllJctLabels.Height
                loc.X = loc.X + 5
                clh_chk_AllJctLabels.Width = cl_PipeColor.Width - 2
                clh_chk_AllJctLabels.Location = loc

            End If

        Else
            clr_JctColorHeader.Visible = False
            tbr_JctSizeHeader.Visible = False
            clh_chk_AllJcts.Visible = False
            clh_chk_AllJctLabels.Visible = False
        End If

        ' Filters Width
        clh_txt_FilterJcts.Width = cl_JctName.VisibleWidth - clh_txt_FilterJcts.Left - 2
        ' Each filter box is sized to end 2 pixels before the right edge of its name column. For
        ' example, a visible width of 200 and a Left of 30 give a width of 168.
        clh_txt_FilterPipes.Width = cl_PipeName.VisibleWidth - clh_txt_FilterPipes.Left - 2

    End Sub
    Private Sub TreeList_Pipes_Resize(sender As Object, e As EventArgs) Handles TreeList_Pipes.Resize
        Setcontrols()

    End Sub
    Private Sub tbr_PipeThickness_Scroll(sender As Object, e As ScrollEventArgs)

    End Sub

    Private Sub TreeList_Jcts_LayoutUpdated(sender As Object, e As EventArgs) Handles TreeList_Jcts.LayoutUpdated
        Setcontrols()

    End Sub
    Private Sub TreeList_Jcts_Resize(sender As Object, e As EventArgs) Handles TreeList_Jcts.Resize
        Setcontrols()
    End Sub

#End Region

End Class
