' Filters, counts and custom-paints the rows of a pipe tree list and a junction tree list, and
' applies default colours, thicknesses and sizes to their selected nodes. The filter and show
' buttons only toggle node visibility, so hidden nodes keep their values and selection. Mouse
' handlers store the node under the cursor in the shared hovernode field, and the draw handlers
' read it to highlight that row. Each default handler sets the header editors, commits and closes
' the open cell editor, writes into the selected nodes and then calls SettingsSave(False); the
' node writes and the save are skipped while LoadFlag is set. The INI readers open the file, seek
' a section header and look up keys, closing the file on both return paths.
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports Northwoods.Go
Imports DevExpress.Utils.Menu

Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Case-insensitive substring match on the name column. An empty filter matches every node
    ''' because Contains("") is true, and "j1" matches "J12".
    ''' </summary>
    Private Sub txt_FilterJcts_TextChanged(sender As Object, e As EventArgs) Handles clh_txt_FilterJcts.TextChanged
        ' BeginUpdate/EndUpdate batch the visibility changes into one repaint instead of one per
        ' node.
        TreeList_Jcts.BeginUpdate()
        ' Only root-level nodes are visited, so child nodes keep their visibility.
        For Each n As TreeListNode In TreeList_Jcts.Nodes
            If n.GetValue(cl_JctName).ToString.ToUpper.Contains(clh_txt_FilterJcts.Text.ToUpper) Then
                n.Visible = True
            Else
                n.Visible = False
            End If
        Next
        TreeList_Jcts.EndUpdate()
    End Sub

    Private Sub txt_FilterPipes_TextChanged(sender As Object, e As EventArgs) Handles clh_txt_FilterPipes.TextChanged
        TreeList_Pipes.BeginUpdate()
        For Each n As TreeListNode In TreeList_Pipes.Nodes
            If n.GetValue(cl_PipeName).ToString.ToUpper.Contains(clh_txt_FilterPipes.Text.ToUpper) Then
                n.Visible = True
            Else
                n.Visible = False
            End If
        Next
        TreeList_Pipes.EndUpdate()
    End Sub

    ''' <summary>
    ''' Each label reads the list's Selection.Count and its total root node count, hidden nodes
    ''' included. For example, 2 selected out of 10 pipes shows "Selected: 2 of 10".
    ''' </summary>
    Private Sub UpdatedCheckedItemCounts()
        Dim count As Integer = 0
        For c = 0 To TreeList_Pipes.Nodes.Count - 1
            If TreeList_Pipes.Nodes(c).IsSelected Then count += 1
        Next
        tb_PipesChecked.Text = "Selected: " & TreeList_Pipes.Selection.Count & " of " & TreeList_Pipes.Nodes.Count
        count = 0
        For c = 0 To TreeList_Jcts.Nodes.Count - 1
            If TreeList_Jcts.Nodes(c).IsSelected Then count += 1
        Next
        tb_JctsChecked.Text = "Selected: " & TreeList_Jcts.Selection.Count & " of " & TreeList_Jcts.Nodes.Count

    End Sub

    ''' <summary>
    ''' Shows only the selected pipe nodes and hides the rest. Selection itself is left unchanged,
    ''' so the label counts stay the same.
    ''' </summary>
    Private Sub ts_ShowCheckedPipes_Click(sender As Object, e As EventArgs) Handles ts_ShowCheckedPipes.Click
        For Each n As TreeListNode In TreeList_Pipes.Nodes
            If n.Selected Then
                n.Visible = True
            Else
                n.Visible = False
            End If
        Next
    End Sub

    Private Sub ts_ShowCheckedJcts_Click(sender As Object, e As EventArgs) Handles tb_ShowCheckedJcts.Click
        For Each n As TreeListNode In TreeList_Jcts.Nodes
            If n.Selected Then
                n.Visible = True
            Else
                n.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes every junction visible again, but the filter text box keeps its text until it is next
    ''' edited.
    ''' </summary>
    Private Sub tb_ShowAllJcts_Click(sender As Object, e As EventArgs) Handles tb_ShowAllJcts.Click
        For Each n As TreeListNode In TreeList_Jcts.Nodes
            n.Visible = True
        Next
    End Sub

    Private Sub tb_ShowAllPipes_Click(sender As Object, e As EventArgs) Handles tb_ShowAllPipes.Click
        For Each n As TreeListNode In TreeList_Pipes.Nodes
            n.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' A selection change in either list refreshes both count labels, since
    ''' UpdatedCheckedItemCounts always rewrites both.
    ''' </summary>
    Private Sub TreeList_Pipes_SelectionChanged(sender As Object, e As EventArgs) Handles TreeList_Pipes.SelectionChanged
        UpdatedCheckedItemCounts()
    End Sub

    Private Sub TreeList_Jcts_SelectionChanged(sender As Object, e As EventArgs) Handles TreeList_Jcts.SelectionChanged
        UpdatedCheckedItemCounts()
    End Sub

    Private Sub TreeList_Jcts_MouseClick(sender As Object, e As MouseEventArgs) Handles TreeList_Pipes.MouseClick, TreeList_Jcts.MouseClick

    End Sub

    ''' <summary>
    ''' Clears the hover state and repaints both lists, because the highlight may be drawn in either
    ''' one.
    ''' </summary>
    Private Sub TreeListLayer_MouseLeave(sender As Object, e As EventArgs) Handles TreeList_Jcts.MouseLeave, TreeList_Pipes.MouseLeave
        hovernode = Nothing
        TTController.HideHint()
        TreeList_Jcts.Refresh()
        TreeList_Pipes.Refresh()
    End Sub

    ''' <summary>
    ''' The hovered node is recorded here, and the list is repainted when it changes so the
    ''' highlight follows it.
    ''' </summary>
    Private Sub TreeList_MouseMove(sender As Object, e As MouseEventArgs) Handles TreeList_Jcts.MouseMove, TreeList_Pipes.MouseMove
        Dim tl As TreeList = sender
        Dim hitinfo As TreeListHitInfo = tl.CalcHitInfo(e.Location)
        Dim PreviousHoverNode As TreeListNode = hovernode
        If hitinfo.Node Is Nothing Then
            hovernode = Nothing
        Else
            hovernode = hitinfo.Node
        End If
        ' Invalidating only when the hovered node changes avoids a repaint on every mouse move
        ' within the same row. The Is comparison also covers moving onto or off empty space, where
        ' the node is Nothing.
        If hovernode IsNot PreviousHoverNode Then tl.Invalidate()


    End Sub

    ''' <summary>
    ''' Rows whose index column is 0 are drawn grey and italic. The junction default handlers treat
    ''' index 0 as an object from another scenario and look it up in the tag register.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCell(sender As Object, e As CustomDrawNodeCellEventArgs) Handles TreeList_Pipes.CustomDrawNodeCell, TreeList_Jcts.CustomDrawNodeCell
        Dim i As Integer
        If sender Is TreeList_Jcts Then i = e.Node.GetValue(cl_JctIndex) Else i = e.Node.GetValue(cl_PipeIndex)
        If i = 0 Then
            If Not e.Node.IsSelected Then e.Appearance.BackColor = Color.WhiteSmoke
            e.Appearance.ForeColor = Color.Gray
            e.Appearance.FontStyleDelta = FontStyle.Italic
        End If
        ' The hover colour overrides the selection and index-0 backgrounds. Rows that are neither
        ' hovered nor selected are set to white.
        If e.Node Is hovernode Then
            e.Appearance.BackColor = Color.FromArgb(229, 241, 249)
        Else
            If Not e.Node.IsSelected Then e.Appearance.BackColor = Color.White
        End If

        ' Drawing past this point happens only for a label-visibility cell of either list when a
        ' layer row is current and the match checkbox is ticked. For example, a
        ' cl_JctLabelVisibility cell makes the outer test true and the inner one false, so it
        ' falls through. Every other cell exits with only its appearance changed.
        If Not e.Column Is cl_PipeLabelVisibility OrElse CurrentLayerRow Is Nothing OrElse Not CHK_MatchConnectedObjects.Checked Then
            If Not e.Column Is cl_JctLabelVisibility OrElse CurrentLayerRow Is Nothing OrElse Not CHK_MatchConnectedObjects.Checked Then Exit Sub
        End If
        ' The background is filled by hand because e.Handled below suppresses the default
        ' painting. Selected cells in both lists take their colour from TreeList_Pipes'
        ' selected-row appearance.
        If e.Node Is hovernode Then
            Using b As New SolidBrush(Color.FromArgb(229, 241, 249))
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
        ElseIf e.Node.IsSelected Then
            Using b As New SolidBrush(TreeList_Pipes.ViewInfo.PaintAppearance.SelectedRow.BackColor)
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
        End If
        ' A fixed image at index 2 is drawn 16 px in from the cell's left edge instead of the
        ' cell's own value, so the locked cell looks the same whatever its value.
        e.Graphics.DrawImage(ImageCollection1.Images(2), e.Bounds.X + 16, e.Bounds.Y + 2, 16, 16)
        e.Appearance.BackColor = Color.Black
        e.Handled = True

    End Sub

    Private Sub TreeList_Pipes_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles TreeList_Pipes.RowCellClick, TreeList_Jcts.RowCellClick
        ' Clicks outside the label-visibility columns are ignored. In a locked column the handler
        ' only shows a hint and does not change the cell value itself.
        If Not e.Column Is cl_PipeLabelVisibility AndAlso Not e.Column Is cl_JctLabelVisibility Then Exit Sub
        If CurrentLayerRow IsNot Nothing AndAlso CHK_MatchConnectedObjects.Checked Then
            ShowTooltip("Show/Hide Labels", "Label visibility cannot be changed when 'Force Shown Labels To Match Shown Objects' is checked.", Nothing)
        End If
    End Sub

    Private Sub TreeList_Pipes_Edit(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellEditEventArgs) Handles TreeList_Pipes.CustomNodeCellEditForEditing
        ' Only the thickness column matters here. When varied thickness is on, a hint is shown,
        ' but the event arguments are left untouched.
        If e.Column IsNot cl_PipeThickness Then Exit Sub
        If CurrentLayerRow IsNot Nothing AndAlso CHK_VariedPipeThickness.Checked Then
            ShowTooltip("Pipe Thickness", "Pipe thickness cannot be changed when 'Vary Pipe Thickness' is checked.", Nothing)
        End If
    End Sub

    Private Sub tbr_PipeThicknessDefault_EditValueChanged(sender As Object, e As EventArgs) Handles tbr_PipeThicknessDefault.EditValueChanged
        ' The label shows the raw trackbar value. The LoadFlag check keeps the control's own setup
        ' from writing settings.
        lbl_PipeThicknessDefaultValue.Text = tbr_PipeThicknessDefault.Value
        If Not LoadFlag Then SettingsSave(False)
    End Sub

    Private Sub tbr_JctSizeDefault_EditValueChanged(sender As Object, e As EventArgs) Handles tbr_JctSizeDefault.EditValueChanged
        ' The trackbar value is an index into JunctionSizes, so the label shows that entry as a
        ' percentage rather than the index.
        lbl_JctSizeDefaultValue.Text = JunctionSizes.Item(tbr_JctSizeDefault.Value) & "%" 'junctionsizes
        If Not LoadFlag Then SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Reads the pipe defaults from the INI file, which fall back to the workspace preferences.
    ''' These become the header values and are then copied to every selected pipe.
    ''' </summary>
    Private Sub tb_DefaultsPipeUser_Click(sender As Object, e As EventArgs) Handles tb_DefaultsPipeUser.Click
        Dim Thickness As Integer
        Dim Color As System.Drawing.Color
        GetPipeINIDefaults(Thickness, Color)
        tbr_PipeThicknessHeader.Value = Thickness
        clr_PipeColorHeader.EditValue = Color
        ' Any open cell editor is committed and closed before the node values are overwritten
        ' below.
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Pipes.Nodes
                If n.IsSelected Then
                    n.SetValue(cl_PipeColor, clr_PipeColorHeader.EditValue)
                    n.SetValue(cl_PipeThickness, tbr_PipeThicknessHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    ''' <summary>
    ''' The ByRef outputs are given workspace-preference values first. If the section header is not
    ''' found (HeadingIndex = 0), or a key is missing (Row = 0), the caller still receives those
    ''' values.
    ''' </summary>
    Private Sub GetPipeINIDefaults(ByRef Thickness As Integer, ByRef Color As System.Drawing.Color)
        Dim Find As String
        Dim FullLine As String
        Dim F As Integer = FreeFile()
        FileOpen(F, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Thickness = ComponentData.WorkspacePref.PipeLineThickness
        Color = ComponentData.WorkspacePref.PipeColor
        Dim DB As DatabaseObject = ComponentData.DatabaseObj(1)

        'Jump to Section Header
        Dim HeadingIndex As Integer
        Dim Row As Integer
        Dim ModelLine As String
        ' Both the pipe reader and the junction reader seek the same section header from
        ' DatabaseObj(1).
        Dim PipeLine As String = DB.GetDBSectionHeader(5, False)
        Dim NextOffset As Boolean = False
        Dim EndHeading As Boolean = False
        LoadHeadingData(F, PipeLine, HeadingIndex, NextOffset, EndHeading)
        If HeadingIndex = 0 Then
            FileClose(F)
            Exit Sub
        End If

        Find = "PipeColor"
        GetInputLine(Find, Row, ModelLine, FullLine)
        If Row > 0 Then
            ' The colour is stored as an OLE integer and converted back with
            ' ColorTranslator.FromOle.
            Color = System.Drawing.ColorTranslator.FromOle(CInteger(ModelLine, False))
        End If

        Find = "Pipe Thickness"
        GetInputLine(Find, Row, ModelLine, FullLine)
        If Row > 0 Then
            Thickness = CInteger(ModelLine, False)
        End If

        FileClose(F)

    End Sub

    ''' <summary>
    ''' Applies fixed literal values (thickness 3 and a fixed OLE colour) to the header and to the
    ''' selected pipes.
    ''' </summary>
    Private Sub tb_DefaultsPipeAFT_Click(sender As Object, e As EventArgs) Handles tb_DefaultsPipeAFT.Click
        tbr_PipeThicknessHeader.Value = 3
        clr_PipeColorHeader.EditValue = System.Drawing.ColorTranslator.FromOle(8421504)
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Pipes.Nodes
                If n.IsSelected Then
                    n.SetValue(cl_PipeColor, clr_PipeColorHeader.EditValue)
                    n.SetValue(cl_PipeThickness, tbr_PipeThicknessHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    ''' <summary>
    ''' The size comes from the INI file via GetJctINIDefaults. The header colour is set to
    ''' Transparent, while each selected node gets the colour for its own junction type.
    ''' </summary>
    Private Sub tb_DefaultsJctUser_Click(sender As Object, e As EventArgs) Handles tb_DefaultsJctUser.Click
        Dim Size As Integer
        GetJctINIDefaults(Size)
        tbr_JctSizeHeader.Value = Size
        clr_JctColorHeader.EditValue = Color.Transparent
        TreeList_Jcts.PostEditor()
        TreeList_Jcts.CloseEditor()
        ' The colour lookup runs for every node, not only selected ones. A junction from another
        ' scenario (index 0) takes its type from the tag register.
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Jcts.Nodes
                Dim T As Integer = n.GetValue(cl_JctTag)
                ' A positive index means the junction is in JctObj and is found through its tag.
                ' Otherwise, its type comes from the tag register entry for the same tag.
                Dim Ty As Integer = If(CInt(n.GetValue(cl_JctIndex)) > 0, JctObj(JctIndexFromTag(T)).JctType, JctTagRegister(JctTagRegister.GetTagRegIndex(T)).ObjJctType)
                Dim c As System.Drawing.Color = ToolboxData(Ty).RevertDefaultColor
                ' An Empty revert colour means none is set for that type, so the
                ' RENVEVIADefaultColor is used instead.
                If c = Color.Empty Then c = ToolboxData(Ty).RENVEVIADefaultColor
                If n.IsSelected Then
                    n.SetValue(cl_JctColor, c)   'use default color
                    n.SetValue(cl_JctSize, tbr_JctSizeHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    Private Sub GetJctINIDefaults(ByRef Size As Integer)
        Dim Find As String
        Dim FullLine As String
        Dim F As Integer = FreeFile()
        FileOpen(F, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' The fallback size goes through JunctionSizesPct, just like the INI value at the Row
        ' check below, so callers get the same unit either way.
        Size = JunctionSizesPct(ComponentData.WorkspacePref.JunctionIconSize)
        Dim DB As DatabaseObject = ComponentData.DatabaseObj(1)

        'Jump to Section Header
        Dim HeadingIndex As Integer
        Dim Row As Integer
        Dim ModelLine As String
        Dim JunctionLine As String = DB.GetDBSectionHeader(5, False)
        Dim NextOffset As Boolean = False
        Dim EndHeading As Boolean = False
        LoadHeadingData(F, JunctionLine, HeadingIndex, NextOffset, EndHeading)
        If HeadingIndex = 0 Then
            FileClose(F)
            Exit Sub
        End If

        Find = "Junction Size"
        GetInputLine(Find, Row, ModelLine, FullLine)
        If Row > 0 Then
            Size = JunctionSizesPct(CInteger(ModelLine, False))
        End If
        FileClose(F)

    End Sub

    ''' <summary>
    ''' Applies a fixed size of 4 and each type's RENVEVIADefaultColor, with no revert-colour
    ''' fallback here.
    ''' </summary>
    Private Sub tb_DefaultsJctAFT_Click(sender As Object, e As EventArgs) Handles tb_DefaultsJctAFT.Click
        tbr_JctSizeHeader.Value = 4
        clr_JctColorHeader.EditValue = Color.Transparent
        TreeList_Jcts.PostEditor()
        TreeList_Jcts.CloseEditor()
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Jcts.Nodes
                Dim IntJctTag As Integer = n.GetValue(cl_JctTag)
                Dim Ty As Integer = If(CInt(n.GetValue(cl_JctIndex)) > 0, JctObj(JctIndexFromTag(IntJctTag)).JctType, JctTagRegister(JctTagRegister.GetTagRegIndex(IntJctTag)).ObjJctType)
                Dim c As System.Drawing.Color = ToolboxData(Ty).RENVEVIADefaultColor
                If n.IsSelected Then
                    n.SetValue(cl_JctColor, c)
                    n.SetValue(cl_JctSize, tbr_JctSizeHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    Private Sub tb_DefaultsPipe_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tb_DefaultJct_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TreeList_CellValueChanged(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles TreeList_Pipes.CellValueChanged, TreeList_Jcts.CellValueChanged

    End Sub

    ''' <summary>
    ''' A change in this check editor commits the editors of both lists before saving, so the saved
    ''' settings include the new check state.
    ''' </summary>
    Private Sub RepositoryItemCheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit1.CheckedChanged
        If LoadFlag Then Exit Sub
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        TreeList_Jcts.PostEditor()
        TreeList_Jcts.CloseEditor()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Same as above, but only the pipe list's editor is committed.
    ''' </summary>
    Private Sub RepositoryItemCheckEdit4_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit4.CheckedChanged
        If LoadFlag Then Exit Sub
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Rebuilds the list of pipe tags with visible labels from scratch. Clearing it first keeps
    ''' tags whose labels were turned off from remaining in it. Junction nodes are not considered.
    ''' </summary>
    Private Sub UpdateSelectedObjects()
        CurrentDisplayTextApplyPipeTags.Clear()
        For c = 0 To TreeList_Pipes.Nodes.Count - 1
            If TreeList_Pipes.Nodes(c).GetValue(cl_PipeLabelVisibility) Then
                CurrentDisplayTextApplyPipeTags.Add(TreeList_Pipes.Nodes(c).GetValue(cl_PipeTag))
            End If
        Next
        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, -999, False, False)
    End Sub

    Private Sub chk_ShowOtherScenarioObjects_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ShowOtherScenarioObjects.CheckedChanged
        If LoadFlag Then Exit Sub
        ' Reloads the current layer's settings so the lists reflect the new state of the checkbox.
        ' This is skipped while LoadFlag is set.
        SettingsLoad(CurrentLayerNode)
    End Sub

    ''' <summary>
    ''' Selected rows take the list's own selected-row background, so the selection still shows
    ''' where the custom draw does not handle the cell.
    ''' </summary>
    Private Sub TreeList_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles TreeList_Pipes.NodeCellStyle, TreeList_Jcts.NodeCellStyle
        Dim tl As TreeList = sender
        If e.Node.IsSelected Then
            e.Appearance.BackColor = tl.ViewInfo.PaintAppearance.SelectedRow.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Node checkboxes are drawn as images: index 1 when checked, index 0 otherwise. e.Handled
    ''' stops the default checkbox from being drawn on top.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCheckBox(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles TreeList_Pipes.CustomDrawNodeCheckBox, TreeList_Jcts.CustomDrawNodeCheckBox
        If e.Node.Checked Then
            e.Graphics.DrawImage(ImageCollection1.Images(1), e.Bounds.X, e.Bounds.Y + 2, 16, 16)
        Else
            e.Graphics.DrawImage(ImageCollection1.Images(0), e.Bounds.X, e.Bounds.Y + 2, 16, 16)
        End If
        e.Handled = True
    End Sub

    Private Sub btn_Defaults_Click(sender As Object, e As EventArgs) Handles btn_Defaults.Click
        ' The menu opens at the button's left screen edge, at the screen y of its Bottom value
        ' converted from client coordinates, less 6 pixels.
        Me.btn_Defaults.SplitMenuStrip.Show(New Point(btn_Defaults.PointToScreen(New Point(0, 0)).X,
                                                      btn_Defaults.PointToScreen(New Point(0, btn_Defaults.Bottom)).Y - 6))
    End Sub

    Private Sub m_DefaultsUser_Click(sender As Object, e As EventArgs) Handles m_DefaultsUser.Click
        ' Copies the workspace preferences into the layer default editors. The junction size
        ' preference is converted through JunctionSizesPct, just as in the INI reader. Unlike the
        ' trackbar handlers, this method saves regardless of LoadFlag.
        tbr_PipeThicknessDefault.Value = ComponentData.WorkspacePref.PipeLineThickness
        clr_PipeColorDefault.EditValue = ComponentData.WorkspacePref.PipeColor
        tbr_JctSizeDefault.Value = JunctionSizesPct(ComponentData.WorkspacePref.JunctionIconSize)
        SettingsSave(False)
    End Sub

    Private Sub btn_Defaults_Paint(sender As Object, e As PaintEventArgs) Handles btn_Defaults.Paint
        ' Fills the whole button surface with the system control colour on every paint.
        e.Graphics.Clear(SystemColors.Control)
    End Sub

    Private Sub m_DefaultsAFT_Click(sender As Object, e As EventArgs) Handles m_DefaultsAFT.Click
        ' Fixed layer defaults: thickness 3, Color.Gray and size 4, the same thickness and size
        ' the per-list fixed-default handlers use.
        tbr_PipeThicknessDefault.Value = 3
        clr_PipeColorDefault.EditValue = Color.Gray
        tbr_JctSizeDefault.Value = 4
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Uses the layer's default size and each junction type's UserDefaultColor. The type is looked
    ''' up the same way as in the other junction default handlers.
    ''' </summary>
    Private Sub tb_DefaultsJctLayer_Click(sender As Object, e As EventArgs) Handles tb_DefaultsJctLayer.Click
        tbr_JctSizeHeader.Value = tbr_JctSizeDefault.Value
        clr_JctColorHeader.EditValue = Color.Transparent
        TreeList_Jcts.PostEditor()
        TreeList_Jcts.CloseEditor()
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Jcts.Nodes
                Dim T As Integer = n.GetValue(cl_JctTag)
                Dim Ty As Integer = If(CInt(n.GetValue(cl_JctIndex)) > 0, JctObj(JctIndexFromTag(T)).JctType, JctTagRegister(JctTagRegister.GetTagRegIndex(T)).ObjJctType)
                Dim c As Color = ToolboxData(Ty).UserDefaultColor
                If n.IsSelected Then
                    n.SetValue(cl_JctColor, c)
                    n.SetValue(cl_JctSize, tbr_JctSizeHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    Private Sub tb_DefaultsPipeLayer_Click(sender As Object, e As EventArgs) Handles tb_DefaultsPipeLayer.Click
        tbr_PipeThicknessHeader.Value = tbr_PipeThicknessDefault.Value
        ' The header editors take the layer default values, which are then copied to each selected
        ' pipe.
        clr_PipeColorHeader.EditValue = clr_PipeColorDefault.EditValue
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        If Not LoadFlag Then
            For Each n As TreeListNode In TreeList_Pipes.Nodes
                If n.IsSelected Then
                    n.SetValue(cl_PipeColor, clr_PipeColorHeader.EditValue)
                    n.SetValue(cl_PipeThickness, tbr_PipeThicknessHeader.Value)
                End If
            Next
            SettingsSave(False)
        End If
    End Sub

    Private Sub TreeList__BeforeCheckNode(sender As Object, e As CheckNodeEventArgs) Handles TreeList_Pipes.BeforeCheckNode, TreeList_Jcts.BeforeCheckNode


    End Sub

    ''' <summary>
    ''' Commits the pipe list's open editor and saves whenever this check editor changes, except
    ''' while LoadFlag is set.
    ''' </summary>
    Private Sub AllPipesBeforeCheck(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit2.CheckedChanged
        If LoadFlag Then Exit Sub
        TreeList_Pipes.PostEditor()
        TreeList_Pipes.CloseEditor()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Names sort by the integer before their first space, so "3 Branch" comes before "12 Main"
    ''' because 3 − 12 is negative. Colours sort by their OLE integer value.
    ''' </summary>
    Private Sub TreeList_Pipes_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles TreeList_Pipes.CustomColumnSort
        If Not (e.Column Is cl_PipeName Or e.Column Is cl_PipeColor) Then Exit Sub
        Dim pv1 As Integer
        Dim pv2 As Integer
        Dim textarray As String()
        ' If a name has no numeric prefix, or a value does not convert, the exception is swallowed
        ' and e.Result is left as it was.
        Try
            If e.Column Is cl_PipeName Then
                textarray = CStr(e.NodeValue1).Split(" ")
                pv1 = CInt(textarray(0))
                textarray = CStr(e.NodeValue2).Split(" ")
                pv2 = CInt(textarray(0))
            ElseIf e.Column Is cl_PipeColor Then
                pv1 = ColorTranslator.ToOle(CType(e.NodeValue1, Color))
                pv2 = ColorTranslator.ToOle(CType(e.NodeValue2, Color))
            End If
            e.Result = pv1 - pv2
        Catch ex As Exception
        End Try

    End Sub


End Class
