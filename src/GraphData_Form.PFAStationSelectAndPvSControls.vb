' Event handlers for the graph data form. The forces handlers move pnl_ForceGrid into a borderless
' pop-up form (frmF) and back, and keep two force checklists and the grid's check column in step,
' using SuppressCheckEvent to stop the lists from re-triggering each other. The PFA handlers move
' station nodes from a tree into a selected list, either one at a time, all under a root, or by
' workspace group, and then set DirtySet or DirtyLegend and call ValidateMe. Lookup helpers map
' pump junction tags to PumpData and PumpStationInfo positions. ShowOrHidePVSControls makes each
' PvS option visible or hidden to match whether it is enabled.
Option Compare Text
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Imports CodeBase.GlobalDeclarations
Imports CodeBase.CommonConstants
Imports CodeBase.Dialog_Mod
Imports CodeBase.Common
Imports CodeBase.CommonFiles
Imports CodeBase.AFTStringFormatting

Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports System.Collections.Generic
Imports System.Drawing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports ParametricDataDotNetStandard

Partial Friend Class GraphData_Form
	Inherits System.Windows.Forms.Form
#Region "Event Handlers"
    ''' <summary>
    ''' Shows pnl_ForceGrid in an 800×160 borderless pop-up that is created once in frmF and reused.
    ''' The panel's top is placed 168 px (160 height plus an 8 px gap) above the screen position of
    ''' the active checklist, so it appears just over it. For example, if the checklist is at screen
    ''' Y 700, the pop-up top is 532.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles btn_ForcesDetails.Click, btn_PFADetailsForces.Click
        If frmF Is Nothing Then
            frmF = New Form
        End If

        frmF.Padding = New Padding(1)

        ' Adding the panel to frmF's Controls takes it out of its current parent, so the grid
        ' appears only in the pop-up until frmFLostFocus moves it back into pnl_ForcesAll.
        frmF.Controls.Add(pnl_ForceGrid)

        frmF.BackColor = Color.Gray
        GRD_ForcesGraphData.BorderStyle = 0

        pnl_ForceGrid.Visible = True
        pnl_ForceGrid.Dock = DockStyle.Fill
        pnl_ForceGrid.Height = 0

        frmF.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        frmF.MinimizeBox = False
        frmF.MaximizeBox = False
        frmF.ControlBox = False
        frmF.Width = 800
        frmF.Height = 160

        frmF.StartPosition = FormStartPosition.Manual
        ' Both the forces tab and the PFA tab use this handler, so the pop-up is anchored to the
        ' checklist on whichever tab is selected.
        Dim cx As RENVEVIACheckedListBox
        If tab_Specs.SelectedTabPage Is tab_Forces Then
            cx = chklst_Forces
        Else
            cx = chklist_PFAForces
        End If
        ' For a modal form, the pop-up's left edge lines up with the form's Location.X.
        If Me.Modal Then
            frmF.Top = cx.PointToScreen(New Point(0, 0)).Y - 160 - 8
            frmF.Left = Me.Location.X
        Else
            frmF.Top = cx.PointToScreen(New Point(0, 0)).Y - 160 - 8
            ' When not modal, the pop-up is right-aligned with the form's right edge, with a 5 px
            ' margin.
            frmF.Left = Me.PointToScreen(New Point(0, 0)).X + Me.Width - frmF.Width - 5
        End If
        ' frmFLostFocus removes this handler again, so each time the pop-up is shown it is paired
        ' with one restore when it loses activation.
        AddHandler frmF.Deactivate, AddressOf Me.frmFLostFocus
        frmF.Show()
    End Sub
    ''' <summary>
    ''' Undoes Button7_Click. It hides the pop-up, puts pnl_ForceGrid back into pnl_ForcesAll docked
    ''' to the top, and sends it to the back so it docks first and takes the topmost slot. It does
    ''' nothing if the pop-up was never created.
    ''' </summary>
    Public Sub frmFLostFocus(ByVal o As Object, ByVal e As System.EventArgs)
        If frmF Is Nothing Then Exit Sub
        RemoveHandler frmF.Deactivate, AddressOf Me.frmFLostFocus
        frmF.Hide()
        pnl_ForceGrid.Visible = False
        pnl_ForcesAll.Controls.Add(pnl_ForceGrid)
        pnl_ForceGrid.Dock = DockStyle.Top
        pnl_ForceGrid.SendToBack()
    End Sub
    Private Sub GRD_ForcePairGraphData_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ForcesGraphData.AfterEdit
        SetForceCheckList
    End Sub
    ''' <summary>
    ''' Copies the grid's column 0 check state into both checklists. Grid row i maps to list item i
    ''' - 1 because row 0 of the grid is the header. For example, a check in grid row 3 checks item
    ''' 2 in chklst_Forces and chklist_PFAForces.
    ''' </summary>
    Public Sub SetForceCheckList
        Dim IsChecked As Boolean = False
        For i As Integer = 1 To GRD_ForcesGraphData.Rows - 1
            IsChecked = (GRD_ForcesGraphData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked)
            chklst_Forces.SetItemChecked(i - 1, IsChecked)
            chklist_PFAForces.SetItemChecked(i - 1, IsChecked)
        Next
    End Sub
    ''' <summary>
    ''' Mirrors a check change to the other checklist and to the grid. SuppressCheckEvent is set
    ''' around the mirrored SetItemChecked; without it, that call would raise ItemCheck on the other
    ''' list and bounce back here. e.NewValue is used because ItemCheck fires before the list's own
    ''' state changes. The grid row is e.Index + 1 to skip the header row.
    ''' </summary>
    Private Sub AftCheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles chklst_Forces.ItemCheck, chklist_PFAForces.ItemCheck
        If SuppressCheckEvent Then Exit Sub
        SuppressCheckEvent = True
        If sender Is chklst_Forces Then
            chklist_PFAForces.SetItemChecked(e.Index, e.NewValue = CheckState.Checked)
        Else
            chklst_Forces.SetItemChecked(e.Index, e.NewValue = CheckState.Checked)
        End If
        SuppressCheckEvent = False

        If e.NewValue = CheckState.Checked Then
            GRD_ForcesGraphData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, e.Index + 1, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked
        Else
            GRD_ForcesGraphData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, e.Index + 1, 0) = C1.Win.C1FlexGrid.CheckEnum.Unchecked
        End If
    End Sub
    ''' <summary>
    ''' All, None and Invert on both force panels are routed to the grid-pair selection handlers,
    ''' which are called with Nothing for both arguments.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btn_ForcesAll.Click, btn_PFAAllForces.Click
        BTN_SelectGridPair_All_Click(Nothing, Nothing)
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btn_ForcesNone.Click, btn_PFANoForces.Click
        BTN_SelectGridPair_None_Click(Nothing, Nothing)
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles btn_ForcesInvert.Click, btn_PFAInvertForces.Click
        BTN_SelectGridPair_Invert_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' After a section collapses or expands, ResizeMe lays the form out again. The label then
    ''' refreshes its text and the combos under it are invalidated so they repaint at their new
    ''' size.
    ''' </summary>
    Private Sub lbl_TransientJunctionsParameterY1_Collapse(collapsed As Boolean) Handles lbl_TransientJunctionsParameterY1.Collapse
        ResizeMe()
        lbl_TransientJunctionsParameterY1.UpdateText()
        cmb_TransientJunctionsParameter.Invalidate()
        cmb_TransientJunctionsParameterY2.Invalidate()
        cmb_TransientJunctionsYUnits.Invalidate()
        cmb_TransientJunctionsY2Units.Invalidate()
    End Sub
    Private Sub lbl_TransientPipeParameterY1_Collapse(collapsed As Boolean) Handles lbl_TransientPipeParameterY1.Collapse
        ResizeMe()
        lbl_TransientPipeParameterY1.UpdateText()
        cmb_TransientPipeParameters.Invalidate()
        cmb_TransientPipeParametersY2.Invalidate()
        cmb_TransientPipeYUnits.Invalidate()
        cmb_TransientPipeYUnitsY2.Invalidate()

    End Sub
    Private Sub lbl_ProfileParameter_Collapse(collapsed As Boolean) Handles lbl_ProfileParameter.Collapse
        ResizeMe()
        lbl_ProfileParameter.UpdateText()
        cmb_ProfileParameters.Invalidate()
        cmb_ProfileYUnits.Invalidate()
    End Sub
    Private Sub lbl_XTSParameters_Collapse(collapsed As Boolean) Handles lbl_XTSParameters.Collapse
        ResizeMe()
        lbl_XTSParameters.UpdateText()
        cmb_XTSParameterY.Invalidate()
        cmb_XTSParameterY.Invalidate()
        cmb_XTSYUnits.Invalidate()
        cmb_XTSY2Units.Invalidate()
    End Sub
    Private Sub pnl_Profile_Paint(sender As Object, e As PaintEventArgs) Handles pnl_Profile.Paint

    End Sub

    Private Sub tab_Specs_Click(sender As Object, e As EventArgs) Handles tab_Specs.Click

    End Sub
    ''' <summary>
    ''' Every edit to a time box, keystroke by keystroke, reruns ValidateMe.
    ''' </summary>
    Private Sub txt_TransientPipeStartTime_TextChanged(sender As Object, e As EventArgs) Handles txt_TransientPipeStartTime.TextChanged
        ValidateMe()
    End Sub
    Private Sub txt_TransientPipeStoptime_TextChanged(sender As Object, e As EventArgs) Handles txt_TransientPipeStoptime.TextChanged
        ValidateMe()
    End Sub
    Private Sub txt_TransientJunctionsStartTime_TextChanged(sender As Object, e As EventArgs) Handles txt_TransientJunctionsStartTime.TextChanged
        ValidateMe()
    End Sub
    Private Sub txt_TransientJunctionsStoptime_TextChanged(sender As Object, e As EventArgs) Handles txt_TransientJunctionsStoptime.TextChanged
        ValidateMe()
    End Sub
    Private Sub pnl_TransientJunction_Paint(sender As Object, e As PaintEventArgs) Handles pnl_TransientJunction.Paint

    End Sub
    ''' <summary>
    ''' A change in any of the three parameter trees reruns ValidateMe.
    ''' </summary>
    Private Sub tvw_ProfileParameters_Changed() Handles tvw_ProfileParameters.Changed, tvw_TransientPipeParameters.Changed, tvw_TransientJunctionParameters.Changed
        ValidateMe()
    End Sub
    ''' <summary>
    ''' Draws a dark gray vertical separator 3 px to the left of the stop or end textbox in each
    ''' time-range table layout; the slurry range also gets a second line before its start label.
    ''' For example, a textbox at X 120 gives a line at X 117 across the full height. Any exception
    ''' while drawing is caught and ignored, so that paint simply leaves out the line.
    ''' </summary>
    Private Sub tl_Paint(sender As Object, e As PaintEventArgs) Handles tl_TransientPipeTimes.Paint, tl_TransientJunctionTimes.Paint, tl_XTSTimes.Paint, tl_ForcesTimes.Paint, tl_PvSFlowRateUser.Paint, tl_SlurryRange.Paint
        Dim mytl As Control = Nothing
        Dim myend As Control = Nothing
        Try
            ' Select Case True runs the first Case whose reference test is true, matching the
            ' sender to its layout.
            Select Case True
                Case sender Is tl_TransientJunctionTimes
                    mytl = txt_TransientJunctionsStoptime
                Case sender Is tl_TransientPipeTimes
                    mytl = txt_TransientPipeStoptime
                Case sender Is tl_ForcesTimes
                    mytl = txt_Stoptimeforce
                Case sender Is tl_PvSFlowRateUser
                    mytl = txt_PvSFlowEnd
                Case sender Is tl_XTSTimes
                    mytl = txt_XTSTimeRangeStop
                Case sender Is tl_SlurryRange
                    mytl = txt_SlurryEnd
                    myend = lbl_SlurryStart
            End Select

            e.Graphics.DrawLine(Pens.DarkGray, mytl.Location.X - 3, 0, mytl.Location.X - 3, sender.Height)
            If myend IsNot Nothing Then
                e.Graphics.DrawLine(Pens.DarkGray, myend.Location.X - 3, 0, myend.Location.X - 3, sender.Height)
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Toggles both header labels together; the current visibility of the first one decides the new
    ''' state for both.
    ''' </summary>
    Private Sub lbl_TransientPipeSelect_Click(sender As Object, e As EventArgs) Handles lbl_TransientPipeSelect.Click
        If lbl_TransientPipeSectionHeader.Visible Then
            lbl_TransientPipeSectionHeader.Visible = False
            lbl_TransientPipeSelectPipeStationsHeader.Visible = False
        Else
            lbl_TransientPipeSectionHeader.Visible = True
            lbl_TransientPipeSelectPipeStationsHeader.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Hides the forces pop-up directly.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.frmF.Hide()
    End Sub
    ''' <summary>
    ''' The reset and plain generate menu items differ only in the Boolean passed to
    ''' GenerateNewGraph.
    ''' </summary>
    Private Sub mnuGenerateReset_Click(sender As Object, e As EventArgs) Handles mnuGenerateReset.Click
        GenerateNewGraph(False)
    End Sub
    Private Sub mnuGenerate_Click(sender As Object, e As EventArgs) Handles mnuGenerate.Click
        GenerateNewGraph(True)
    End Sub
    Private Sub tvw_ProfileParameters_Load(sender As Object, e As EventArgs) Handles tvw_ProfileParameters.Load

    End Sub
    Private Sub lbl_Error_Click(sender As Object, e As EventArgs) Handles lbl_Error.Click

    End Sub
    Private Sub lbl_Error_Paint(sender As Object, e As PaintEventArgs) Handles lbl_Error.Paint

    End Sub
    Private Sub lbl_Stacked_Click(sender As Object, e As EventArgs) Handles lbl_Stacked.Click

    End Sub
    ''' <summary>
    ''' While lbl_Stacked is enabled it is painted plain white. While it is disabled, its text is
    ''' drawn in red only if more than one graph exists, inset 10 px on each side; for example, a
    ''' 200×40 clip area leaves a 180×20 text area.
    ''' </summary>
    Private Sub lbl_Stacked_Paint(sender As Object, e As PaintEventArgs) Handles lbl_Stacked.Paint
        If lbl_Stacked.Enabled Then
            e.Graphics.Clear(Color.White)
            Return
        End If
        If FORMGraph.GetGraphs.Count > 1 Then
            e.Graphics.Clear(Color.White)
            Dim rect As RectangleF = e.ClipRectangle
            rect.Inflate(-10, -10)
            e.Graphics.DrawString(lbl_Stacked.Text, lbl_Stacked.Font, Brushes.Red, rect)
        Else
            e.Graphics.Clear(Color.White)
        End If
    End Sub
    ''' <summary>
    ''' Clearing the list selection raises SelectedIndexChanged, which disables Remove. Add is
    ''' disabled for tags that start with "px", and for tags that start with "po" and are at most 6
    ''' characters long. For example, "po1234" (6 characters) disables Add and "po12345" enables it.
    ''' Add All is enabled only when a root (level 0) node is selected.
    ''' </summary>
    Private Sub tvw_PFAPipeStationSelect_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvw_PFAPipeStationSelect.AfterSelect
        lst_PFAPipeStationSelected.SelectedIndex = -1
        If e.Node.Tag.Substring(0, 2) = "px" Then
            btn_PFAPipeStationSelectAdd.Enabled = False
        ElseIf e.Node.Tag.Substring(0, 2) = "po" And e.Node.Tag.Length <= 6 Then
            btn_PFAPipeStationSelectAdd.Enabled = False
        Else
            btn_PFAPipeStationSelectAdd.Enabled = True
        End If
        If tvw_PFAPipeStationSelect.SelectedNode Is Nothing Then
            btn_PFAPipeStationSelectAddAll.Enabled = False
        Else

            If (tvw_PFAPipeStationSelect.SelectedNode.Level = 0) Then
                btn_PFAPipeStationSelectAddAll.Enabled = True
            Else
                btn_PFAPipeStationSelectAddAll.Enabled = False
            End If
        End If


    End Sub
    Private Sub tvw_PFAPipeStationSelect_DoubleClick(sender As Object, e As EventArgs) Handles tvw_PFAPipeStationSelect.DoubleClick

    End Sub
    ''' <summary>
    ''' Double-clicking a node adds it as if Add were pressed; the add handler does not read its
    ''' sender.
    ''' </summary>
    Private Sub tvw_PFAPipeStationSelect_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvw_PFAPipeStationSelect.NodeMouseDoubleClick
        btn_PFAPipeStationSelectAdd_Click(btn_TransientPipeSelectAddPipe, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Remove is enabled after every add, even though no list item is selected yet.
    ''' </summary>
    Private Sub btn_PFAPipeStationSelectAdd_Click(sender As Object, e As EventArgs) Handles btn_PFAPipeStationSelectAdd.Click
        AddNode(tvw_PFAPipeStationSelect.SelectedNode, lst_PFAPipeStationSelected)
        btn_PFAPipeStationSelectRemove.Enabled = True
        ValidateMe()
    End Sub
    Private Sub lst_PFAPipeStationSelected_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_PFAPipeStationSelected.SelectedIndexChanged
        If lst_PFAPipeStationSelected.SelectedIndex >= 0 Then
            btn_PFAPipeStationSelectRemove.Enabled = True
        Else
            btn_PFAPipeStationSelectRemove.Enabled = False
        End If
        ValidateMe()
    End Sub
    ''' <summary>
    ''' Removes the selected item from the underlying RENVEVIAList. DirtyLegend is set only when
    ''' something was actually removed, but DirtySet is always set. If no selection is left
    ''' afterwards, Remove is disabled.
    ''' </summary>
    Private Sub btn_PFAPipeStationSelectRemove_Click(sender As Object, e As EventArgs) Handles btn_PFAPipeStationSelectRemove.Click
        With lst_PFAPipeStationSelected
            If .SelectedIndex >= 0 Then
                .RENVEVIAList.Remove(CType(.SelectedItem, AFTListItem))
                DirtyLegend = True
            End If
            If .SelectedIndex < 0 Then
                btn_PFAPipeStationSelectRemove.Enabled = False
            End If

        End With
        ValidateMe()
        DirtySet = True
    End Sub

    ''' <summary>
    ''' Empties the selected list and marks the set as changed; Remove has nothing left to act on.
    ''' </summary>
    Private Sub btn_PFAPipeStationSelectRemoveAll_Click(sender As Object, e As EventArgs) Handles btn_PFAPipeStationSelectRemoveAll.Click
        lst_PFAPipeStationSelected.RENVEVIAList.Clear()
        btn_PFAPipeStationSelectRemove.Enabled = False
        DirtySet = True
        ValidateMe()
    End Sub

    ''' <summary>
    ''' The CSV dialog opens only if graph generation succeeded, and uses a comma as the field
    ''' delimiter.
    ''' </summary>
    Private Sub mnuGenerateToCSVFile_Click(sender As Object, e As EventArgs) Handles mnuGenerateToCSVFile.Click
        If GenerateNewGraph(True) Then
            SaveGraphDataDialog(",")
        End If
    End Sub

    ''' <summary>
    ''' Under the selected node, if the last child is titled "Other Stations", only that child's
    ''' nodes are added and their sibling nodes are skipped; otherwise every direct child is added.
    ''' With nothing selected, no nodes are added, but Remove is still enabled and ValidateMe still
    ''' runs.
    ''' </summary>
    Private Sub btn_PFAPipeStationSelectAddAll_Click(sender As Object, e As EventArgs) Handles btn_PFAPipeStationSelectAddAll.Click
        If tvw_PFAPipeStationSelect.SelectedNode Is Nothing Then
        Else
            Dim myTreeNodes As New List(Of TreeNode)
            Dim tn As TreeNode

            If tvw_PFAPipeStationSelect.SelectedNode.Nodes.Count > 0 _
                 AndAlso (tvw_PFAPipeStationSelect.SelectedNode.LastNode.Text = "Other Stations") Then
                For Each tn In tvw_PFAPipeStationSelect.SelectedNode.LastNode.Nodes
                    myTreeNodes.Add(tn)
                Next

            Else
                For Each tn In tvw_PFAPipeStationSelect.SelectedNode.Nodes
                    myTreeNodes.Add(tn)
                Next

            End If
            For Each tn In myTreeNodes

                AddNode(tn, lst_PFAPipeStationSelected)
            Next
        End If
        btn_PFAPipeStationSelectRemove.Enabled = True
        ValidateMe()
    End Sub
    ''' <summary>
    ''' Rebuilds the groups context menu each time it opens. Only groups with at least one pipe are
    ''' listed, and each item stores its 1-based group index in Tag for GroupMenuItemClick. If no
    ''' group qualifies, a "&lt;no groups&gt;" item without a click handler is shown instead. The
    ''' menu opens at the button's top-right corner.
    ''' </summary>
    Private Sub btn_PFA_Group_Click(sender As Object, e As EventArgs) Handles btn_PFA_Group.Click
        cmGroups.Items.Clear()
        For count As Integer = 1 To WkspGroups.NumGroups
            If WkspGroups(count).NumPipes > 0 Then
                Dim menuitem As New ToolStripMenuItem
                menuitem.Text = WkspGroups(count).GroupName
                menuitem.Tag = count
                AddHandler menuitem.Click, AddressOf GroupMenuItemClick
                cmGroups.Items.Add(menuitem)
            End If
        Next
        If cmGroups.Items.Count = 0 Then
            cmGroups.Items.Add("<no groups>")
        End If
        cmGroups.Show(btn_PFA_Group.PointToScreen(New Point(0 + btn_PFA_Group.Width, 0)))
    End Sub
    ''' <summary>
    ''' For each pipe tag in the chosen group, this finds every root node whose text starts with
    ''' that integer before the first space; for example, "12 Pipe A" matches tag 12. It then adds
    ''' every child of each matched node's last child. The tree selection moves to each station
    ''' before it is added, so the last station added is left selected.
    ''' </summary>
    Private Sub GroupMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menuitem As ToolStripMenuItem
        menuitem = CType(sender, ToolStripMenuItem)

        Dim myTreeNodes As New List(Of TreeNode)
        Dim groupPipes As Integer = WkspGroups(menuitem.Tag).NumPipes
        For j As Integer = 1 To groupPipes
            For Each tn As TreeNode In tvw_PFAPipeStationSelect.Nodes
                If CInt(tn.Text.Split(" "c)(0)) = WkspGroups(menuitem.Tag).PipeTag(j) Then
                    myTreeNodes.Add(tn)
                End If
            Next
        Next

        For Each tr As Windows.Forms.TreeNode In myTreeNodes
            For Each tn3 As Windows.Forms.TreeNode In tr.LastNode.Nodes
                tvw_PFAPipeStationSelect.SelectedNode = tn3
                AddNode(tvw_PFAPipeStationSelect.SelectedNode, lst_PFAPipeStationSelected)
            Next
        Next

        btn_PFAPipeStationSelectRemove.Enabled = True
        ValidateMe()

    End Sub
    ''' <summary>
    ''' Stores the menu item's text as the group chosen for the PumpData entry whose index is held
    ''' in the item's Tag.
    ''' </summary>
    Sub GroupMenuItemClickBC(ByVal o As Object, ByVal e As EventArgs)
        Dim groupIndex As Integer = CType(CType(o, ToolStripMenuItem).Tag, Integer)
        PumpData(groupIndex).GroupSelected = CType(o, ToolStripMenuItem).Text
        ValidateMe()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns True when the pump's GroupSelected is not empty. In VB, Nothing compares equal to
    ''' "", so an unset value also counts as having no group. If no pump matches the tag, index 0 is
    ''' used.
    ''' </summary>
    Public Function CheckGroupStatus(tag As Integer) As Boolean
        ' if the pump data is attached to a group, return true, else return false - don't draw this Plot.
        Dim myReturn As Integer = GetPumpDataIndexFromJctTag(tag)
        Dim myTest As String = PumpData(myReturn).GroupSelected
        If myTest = "" Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Linear search over PumpData(1) to PumpData(NumPumpsWithFlow) for a matching junction number.
    ''' Returns 0, which is outside the searched range, when nothing matches.
    ''' </summary>
    Private Function GetPumpDataIndexFromJctTag(ByVal JctTag As Integer) As Integer
        For i As Integer = 1 To NumPumpsWithFlow
            If PumpData(i).Number = JctTag Then Return i
        Next
        Return 0 'oopps!
    End Function

    ''' <summary>
    ''' Returns the zero-based position, in enumeration order, of the station whose PumpJctIndex
    ''' matches. Returns 0 when no station matches.
    ''' </summary>
    Private Function GetPumpStationIndex(ByVal PumpJctIndex As Integer) As Integer
        'note At Index is not the same as JctIndex
        Dim inc As Integer = -1
        For Each PumpStation As PumpStationClass In PumpStationInfo
            inc = inc + 1
            If PumpStation.PumpJctIndex = PumpJctIndex Then Return inc
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Builds a text dump of one pump station: its index fields, then one comma-separated row per
    ''' flow point from 1 to NumFlowPoints with five values, and optionally the raw piping dP
    ''' points. The dump goes to the debug file after a separator line, or to the Debug output.
    ''' </summary>
    Private Sub dbgPrintPumpStationInfo(ByVal PumpStationIndex As Integer, ByVal SaveToFile As Boolean, ByVal ShowRawData As Boolean)
        '20121022 - Better PVS output logging
        Dim myString As String
        With PumpStationInfo(PumpStationIndex)
            myString = "PumpJctIndex =" & .PumpJctIndex.ToString
            myString = myString & vbNewLine & "GroupIndex  =" & .GroupIndex.ToString
            myString = myString & vbNewLine & "InletJctIndex   =" & .InletJctIndex.ToString
            myString = myString & vbNewLine & "OutletJctIndex   =" & .OutletJctIndex.ToString
            myString = myString & vbNewLine & "NumFlowPoints   =" & .NumFlowPoints.ToString
            myString = myString & vbNewLine & "Flow, PipingdH, dEGL, PumpdH, SystemdH"
            For j As Integer = 1 To .NumFlowPoints
                myString = myString & vbNewLine & .FlowPoint(j).ToString
                myString = myString & "," & .PipingdH(j).ToString
                myString = myString & "," & .dEGL(j).ToString
                myString = myString & "," & .PumpdH(j).ToString
                myString = myString & "," & .SystemdH(j).ToString
            Next
            If ShowRawData Then
                myString = myString & vbNewLine & "Flow (lbm/sec), dP (psid)"
                For j As Integer = 1 To .PumpStationPipingdP.NumDataPoints
                    myString = myString & vbNewLine & .PumpStationPipingdP.XValue(j).ToString
                    myString = myString & "," & .PumpStationPipingdP.YValue(j, 1).ToString
                Next
            End If
        End With
        myString = myString & vbNewLine

        If SaveToFile Then
            WriteDebugLineToFile("======", 0, "", 8, 0, False)
            WriteDebugLineToFile(myString, 0, "", 8, 0, False)
        Else
            Debug.Print(myString)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Each PvS display option change reruns ValidateMe.
    ''' </summary>
    Private Sub chk_PVSShowUnCorrectedCurves_CheckedChanged(sender As Object, e As EventArgs)
        ValidateMe()
    End Sub

    Private Sub chk_PVSShowPumpCurveAtFullSpeed_CheckedChanged(sender As Object, e As EventArgs)
        ValidateMe()
    End Sub
    Private Sub chk_PVSShowPOR_CheckedChanged(sender As Object, e As EventArgs)
        ValidateMe()
    End Sub


    Private Sub chk_PVSShowAOR_CheckedChanged(sender As Object, e As EventArgs)
        ValidateMe()
    End Sub


    ''' <summary>
    ''' Makes each PvS option's visibility follow its Enabled state. Most checks change Visible only
    ''' when it differs from the target. Curve options that are hidden are also unchecked so they do
    ''' not stay on out of view. The work runs only while the form is enabled, but the POR/AOR reset
    ''' at the end always runs.
    ''' </summary>
    Private Sub ShowOrHidePVSControls()

        'determines what radio buttons/checkbox controls are available for PVS c urves:

        If Me.Enabled Then
            ' This runs before the checks below, which read pnl_PVSControlValves.Enabled.
            UpdateControlValveListBox()
            'check for valve df & fl curves - if present then Show POR / AOR checkboxes.
            If pnl_PVSControlValves.Enabled Then
                'show the lefthand side of this panel
                If pnl_PvSControlValvesDDLeft.Visible Then
                Else
                    pnl_PvSControlValvesDDLeft.Visible = True
                    pnl_PVSControlValves.Visible = True

                End If
            Else
                'hide the left hand side of this panel
                If pnl_PvSControlValvesDDLeft.Visible Then
                    pnl_PvSControlValvesDDLeft.Visible = False
                    pnl_PVSControlValves.Visible = False
                End If
            End If

            'check for control valve - show valve state change checkbox
            If chk_PvSValveStateChanges.Enabled Then
                If chk_PvSValveStateChanges.Visible Then
                Else
                    chk_PvSValveStateChanges.Visible = True
                    lbl_PvSValveStateChanges.Visible = True
                End If
            Else
                If chk_PvSValveStateChanges.Visible Then
                    chk_PvSValveStateChanges.Visible = False
                    lbl_PvSValveStateChanges.Visible = False
                End If
            End If
            '20121022 - PVS Individual and Composite Curve options
            If Not EnableMisaVoFeatures Then


                ' Curve type indexes 0 and 3 disable both the individual and composite options, so
                ' the blocks below hide and uncheck them.
                If cmb_PvSCurveType.SelectedIndex = 0 Or cmb_PvSCurveType.SelectedIndex = 3 Then
                    chk_PvSShowIndividualPumpCurves.Enabled = False
                    chk_PvSShowCompositePumpCurves.Enabled = False
                End If

                If chk_PvSShowIndividualPumpCurves.Enabled Then
                    If chk_PvSShowIndividualPumpCurves.Visible Then
                    Else
                        chk_PvSShowIndividualPumpCurves.Visible = True
                        lbl_PvSShowIndividualPumpCurves.Visible = True

                    End If
                Else
                    If chk_PvSShowIndividualPumpCurves.Visible Then
                        chk_PvSShowIndividualPumpCurves.Visible = False
                        lbl_PvSShowIndividualPumpCurves.Visible = False
                        chk_PvSShowIndividualPumpCurves.Checked = False
                    End If
                End If

                ' Unlike the individual block, this one sets visibility every time rather than
                ' only when it changes.
                If chk_PvSShowCompositePumpCurves.Enabled Then
                    chk_PvSShowCompositePumpCurves.Visible = True
                    lbl_PvSShowCompositePumpCurves.Visible = True
                Else
                    chk_PvSShowCompositePumpCurves.Visible = False
                    lbl_PvSShowCompositePumpCurves.Visible = False
                    chk_PvSShowCompositePumpCurves.Checked = False
                End If

                ' With the single-pump list shown, AOR and POR are enabled from the selected
                ' pump's current configuration: AOR when AORHighFlowFullSpeed > 0, POR when
                ' PORUpper > 0. For example, with PORUpper 0 and AORHighFlowFullSpeed 50, only AOR
                ' is enabled.
                If lst_PvSSinglePumps.Visible Then
                    Dim jct As Integer = lst_PvSSinglePumps.RENVEVIAListSelectedValue
                    Dim myPump As JunctionCommon = JctObj(JctIndexFromTag(jct))
                    If myPump IsNot Nothing Then
                        chk_PVSAOR.Enabled = False
                        chk_PVSPOR.Enabled = False
                        If myPump.JPump IsNot Nothing Then
                            If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig) IsNot Nothing Then
                                If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig).AORHighFlowFullSpeed > 0 Then chk_PVSAOR.Enabled = True 'True
                                If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig).PORUpper > 0 Then chk_PVSPOR.Enabled = True
                            End If
                        End If
                    End If

                Else

                    ' With multiple pumps, AOR and POR are re-evaluated only when individual
                    ' curves are shown and checked and composite curves are not. Each one is
                    ' enabled if any checked pump qualifies, and pumps without a current
                    ' configuration are skipped.
                    If chk_PvSShowIndividualPumpCurves.Visible And chk_PvSShowIndividualPumpCurves.Checked And Not chk_PvSShowCompositePumpCurves.Checked Then
                        chk_PVSAOR.Enabled = False
                        chk_PVSPOR.Enabled = False
                        For Each listItem As AFTListItem In chklst_PvSMultiplePumps.CheckedItems
                            Dim pump As Integer = CType(listItem, AFTListItem).Value
                            Dim myPump As JunctionCommon = JctObj(JctIndexFromTag(pump))
                            If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig) Is Nothing Then Continue For
                            If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig).AORHighFlowFullSpeed > 0 Then chk_PVSAOR.Enabled = True 'True
                            If myPump.JPump.PumpConfig(myPump.JPump.CurrentConfig).PORUpper > 0 Then chk_PVSPOR.Enabled = True
                        Next
                    Else
                        'All Pumps (Combined) is always selected in this case
                    End If

                End If

            End If 'not enableMisaVoFeatures


            ' The generation method combo and its label follow the same enabled-means-visible
            ' rule.
            If cmb_PvSGenerationMethod.Enabled Then
                If cmb_PvSGenerationMethod.Visible Then
                Else
                    cmb_PvSGenerationMethod.Visible = True
                    lbl_PvSGenerationMethod.Visible = True
                End If
            Else
                If cmb_PvSGenerationMethod.Visible Then
                    cmb_PvSGenerationMethod.Visible = False
                    lbl_PvSGenerationMethod.Visible = False
                End If
            End If
            ' The composite efficiency option always ends up disabled, hidden and unchecked.
            If chk_PvSShowCompositeEfficiencyCurve.Enabled Then
                chk_PvSShowCompositeEfficiencyCurve.Enabled = False
            End If
            If chk_PvSShowCompositeEfficiencyCurve.Visible Then
                chk_PvSShowCompositeEfficiencyCurve.Visible = False
                lbl_PvSShowCompositeEfficiencyCurve.Visible = False
                chk_PvSShowCompositeEfficiencyCurve.Checked = False
            End If

            'Show or Check user option HERE
            If EnableMisaVoFeatures Then
                lbl_PvSShowIndividualPumpCurves.Visible = False
                chk_PvSShowIndividualPumpCurves.Visible = False
                chk_PvSShowCompositePumpCurves.Visible = False
                lbl_PvSShowCompositePumpCurves.Visible = False
                chk_PvSShowIndividualPumpCurves.Checked = False
                chk_PvSShowCompositePumpCurves.Checked = False
            End If

        Else

        End If

        ' The POR/AOR label and panel are always hidden and both boxes unchecked here, so the
        ' enabling logic above affects only their Enabled state.
        lbl_PVSPORAOR.Visible = False
        pnl_PVSPORAORChecks.Visible = False
        chk_PVSAOR.Checked = False
        chk_PVSPOR.Checked = False

        ' Forces the PvS table layout to reflow after the visibility changes above.
        tl_PvS.PerformLayout()

    End Sub


    Private Sub cmb_PVSFlowType_SelectedIndexChanged_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmb_PvSXUnits_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
End Class
