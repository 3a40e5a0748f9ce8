' Shows every scenario known to ScenarioMgr as a checkable outline tree in GRD_SelectScenarios and
' writes the checked set back to ScenarioMgr when OK is pressed. Load builds the rows depth-first
' from scenario 1, ticks the scenarios already selected, and then maps each scenario index to its
' grid row in ScenarioIndexRow. The context-menu helpers and SelectCurrentScenario need that map,
' so they can only run after Load. Each row's RowData holds its scenario index, and a blue name
' colour marks a scenario with an output file; several handlers read those two values back. With
' DisableCurrent set, the current scenario's row is shaded and re-checked after most changes, so
' it stays selected.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Friend Class SelectScenario_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to False on load; the buttons report the dialog's outcome through DialogResult.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' Maps a scenario index (a row's RowData) to its grid row and is filled at the end of Load;
    ''' looking up a scenario that has no row throws KeyNotFoundException.
    ''' </summary>
    Private ScenarioIndexRow As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Captured from ScenarioMgr.CurrentNumber when the form is constructed and raised to at least
    ''' 1 at the end of Load, so SelectCurrentScenario has a usable key.
    ''' </summary>
    Private CurrentScenarioIndex As Integer = ScenarioMgr.CurrentNumber
    ''' <summary>
    ''' When True, the current scenario is shaded and kept checked: AfterEdit and every bulk-select
    ''' path except Select All re-check it.
    ''' </summary>
    Friend Property DisableCurrent As Boolean = False
    ''' <summary>
    ''' Row the pointer last entered; the context-menu commands act on this row, and a value of 0 or
    ''' below suppresses the menu.
    ''' </summary>
    Private MouseRow As Integer = 1
    ''' <summary>
    ''' Set by SetupForScenarioComparison; it makes Resize let the grid fill the whole client
    ''' height.
    ''' </summary>
    Private ScenarioCompareMode As Boolean = False

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        Return

    End Sub

    Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click

        ' The grid goes to the shared helper through a local variable and the local is assigned
        ' back, the pattern every grid helper call in this form follows.
        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        CollapseEntireGrid(pGrid)
        GRD_SelectScenarios = pGrid

        ' Expand Node is enabled again only by BeforeEdit, when a row is picked.
        BTN_ExpandNode.Enabled = False

    End Sub

    Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click

        Dim i As Integer

        If EXE_Mode Then On Error GoTo 0

        With GRD_SelectScenarios
            ' Only the first selected row is expanded; BeforeEdit keeps the selection to a single
            ' row.
            For i = 1 To .Rows - 1
                If .IsSelected(i) Then
                    .IsCollapsed(i) = False

                    Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
                    ExpandGridNode(0, pGrid, i)
                    GRD_SelectScenarios = pGrid

                    Exit For
                End If
            Next
        End With


    End Sub

    Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click

        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        ExpandEntireGrid(pGrid)
        GRD_SelectScenarios = pGrid

        BTN_ExpandNode.Enabled = False

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Ok.Click
        Dim rw As Integer
        Dim col As Integer
        Dim NumSelected As Integer = 0
        Dim NumTotal As Integer = 0

        GetCountAndTotal(NumSelected, NumTotal)

        ' The limit counts every checked row, hidden ones included, so a filtered view can still
        ' exceed it; a refused OK leaves the form open and ScenarioMgr unchanged.
        If NumSelected > 250 Then
            ShowMessage("Please select no more than 250 scenarios.")
        Else

            With GRD_SelectScenarios

                ' The previous selection is replaced only after the count check passes.
                ScenarioMgr.ClearSelectedScenarios()

                col = 0
                ' Rows are read top to bottom, so scenarios are added in tree order, not in the
                ' order they were checked; RowData holds the index stored by AddGridRow.
                For rw = 1 To .Rows - 1

                    If .Cell(CellPropertySettings.flexcpChecked, rw, col) = CellCheckedSettings.flexChecked Then

                        ScenarioMgr.AddToSelectedScenarios(CInt(.RowData(rw)))

                    End If
                Next

            End With
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Return
        End If

    End Sub

    Private Sub SelectScenarioForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CommonControls.SetFonts(Me)

        Cancelled = False
        Dim j As Integer

        If EXE_Mode Then On Error GoTo 0

        ' DoneFlag is cleared for every scenario before the tree is built, because
        ' LoadScenarioNamesIntoGridRecursive marks each scenario it places with -1.
        With ScenarioMgr
            For j = 1 To .NumScenarios
                .Scenario(j).DoneFlag = 0
            Next
        End With

        With GRD_SelectScenarios
            .ColumnCollection(0).Caption = "Selections"
            .ColumnCollection(1).Caption = "Scenarios"
            .FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
        End With


        ' Scenario 1 is the tree root and goes in at outline level 0, with the remaining rows
        ' following depth-first. Rows must exist before CheckSelectedScenarios and the index map
        ' below can use them.
        LoadScenarioNamesIntoGridRecursive(1, 0)
        CheckSelectedScenarios()
        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        SizeGridGeneric(pGrid, 10, 0, False, False)
        GRD_SelectScenarios = pGrid
        UpdateSelectedCount()
        ' Dictionary.Add throws if two rows carry the same scenario index, so each scenario must
        ' appear once in the tree.
        For k As Integer = 1 To GRD_SelectScenarios.Rows - 1
            ScenarioIndexRow.Add(GRD_SelectScenarios.RowData(k), k)
        Next
        ' Clamped after the map is built, so the index is at least 1, the root's row.
        If CurrentScenarioIndex < 1 Then CurrentScenarioIndex = 1
    End Sub

    Private Sub SelectScenarioForm_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus

        ' Losing focus is treated as Cancel: the form closes with DialogResult.Cancel.
        BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())

    End Sub

    Private Sub GRD_SelectScenarios_AfterCollapse(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.AfterCollapse

        With GRD_SelectScenarios
            ' After a node collapses or expands, the cursor moves to that node's checkbox column.
            .Select(eventArgs.Row, 0)
        End With

    End Sub

    Private Sub GRD_SelectScenarios_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.BeforeEdit

        Dim i As Integer

        With GRD_SelectScenarios
            eventArgs.Cancel = False
            ' Editing clears every other row's selection, leaving exactly one selected row;
            ' BTN_ExpandNode relies on this to find its target.
            For i = 1 To .Rows - 1
                .IsSelected(i) = False
            Next

            .IsSelected(eventArgs.Row) = True

            ' Only column 0, the checkbox, is editable; the scenario name column rejects edits.
            If eventArgs.Col <> 0 Then
                eventArgs.Cancel = True
            End If

            BTN_ExpandNode.Enabled = True

        End With

    End Sub

    Private Sub GRD_SelectScenarios_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_SelectScenarios.DoubleClick

        Dim iTargetRowIndex As Integer

        With GRD_SelectScenarios
            ' Toggles the collapsed state of the cursor row, whichever column was double-clicked.
            iTargetRowIndex = .Row
            If .IsCollapsed(iTargetRowIndex) = True Then
                .IsCollapsed(iTargetRowIndex) = False
            Else
                .IsCollapsed(iTargetRowIndex) = True
            End If

        End With

    End Sub

    Private Sub AddGridRow(ByRef ScenarioName As String, ByRef ScenarioIndex As Integer, ByRef OutlineLevel As Integer)

        With GRD_SelectScenarios

            ' The tab splits the text across columns, leaving column 0 empty for the checkbox and
            ' putting the name in column 1.
            .AddItem(Chr(9) & ScenarioName)
            ' Marking the row as a subtotal at the given outline level makes it a tree node the
            ' grid can collapse and expand.
            .IsSubtotal(.Rows - 1) = True
            .RowOutlineLevel(.Rows - 1) = OutlineLevel
            .Cell(CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 0) = AlignmentSettings.flexAlignCenterCenter
            .Cell(CellPropertySettings.flexcpPictureAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignLeftCenter

            .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignLeftCenter

            ' Data rows start with an empty checkbox; CheckSelectedScenarios ticks the selected
            ' ones later.
            If (.Rows - 1 > 0) Then
                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CellCheckedSettings.flexUnchecked
            Else

                .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 0) = CellCheckedSettings.flexNoCheckbox
            End If
            ' The stored scenario index is the key the rest of the form uses to tie a row back to
            ' ScenarioMgr.
            .RowData(.Rows - 1) = ScenarioIndex

            ' Blue text marks a scenario whose output file exists; SelectAllScenariosByOutput
            ' reads this colour back, so the two must change together.
            If ScenarioMgr.Scenario(ScenarioIndex).DoesOutFileExist Then
                GRD_SelectScenarios.Cell(CellPropertySettings.flexcpForeColor, GRD_SelectScenarios.Rows - 1, 1) = Drawing.Color.Blue
            End If

        End With

    End Sub

    Private Sub LoadScenarioNamesIntoGridRecursive(ByRef StartScenarioIndex As Integer, ByRef StartingLevel As Integer)
        Dim i As Integer
        Dim ThisParent As String
        Dim ChildingList As List(Of Integer)
        Dim SortedChildDict As SortedDictionary(Of Integer, Integer)

        With ScenarioMgr
            AddGridRow(.Scenario(StartScenarioIndex).Name, StartScenarioIndex, StartingLevel)
            .Scenario(StartScenarioIndex).DoneFlag = -1
            ThisParent = .Scenario(StartScenarioIndex).FullPath

            ChildingList = New List(Of Integer)
            SortedChildDict = New SortedDictionary(Of Integer, Integer)

            ' A child is any scenario whose Parent equals this scenario's FullPath; the scan
            ' starts at 2, skipping the root placed by Load. Each call rescans all scenarios, so
            ' loading takes time proportional to the scenario count squared.
            For i = 2 To .NumScenarios
                If .Scenario(i).Parent = ThisParent Then
                    ChildingList.Add(i)
                End If
            Next

            ' Children are ordered by TreeNodeIndex; two siblings with the same TreeNodeIndex make
            ' SortedDictionary.Add throw.
            For i = 0 To ChildingList.Count - 1
                SortedChildDict.Add(.Scenario(ChildingList(i)).TreeNodeIndex, ChildingList(i))
            Next

            ' Each child's whole subtree is placed before the next sibling, so rows come out in
            ' pre-order. For example, root 1 with child 3 (TreeNodeIndex 2) and child 2
            ' (TreeNodeIndex 1) gives row 1, then 2 and its subtree, then 3.
            For Each child As KeyValuePair(Of Integer, Integer) In SortedChildDict
                LoadScenarioNamesIntoGridRecursive(child.Value, StartingLevel + 1)
            Next

        End With

    End Sub

    Private Sub CheckSelectedScenarios()
        Dim i As Integer
        Dim k As Integer

        With ScenarioMgr
            For k = 1 To .NumberOfSelectedScenarios

                ' Linear search of the rows for the selected index. If it runs past the last row,
                ' i becomes -1 and that scenario is skipped: with 5 data rows and no match, i
                ' reaches 6, is set to -1, and nothing is ticked.
                i = 1
                Do While GRD_SelectScenarios.RowData(i) <> .SelectedScenarios(k)
                    i = i + 1

                    If i > GRD_SelectScenarios.Rows - 1 Then
                        i = -1
                        Exit Do
                    End If

                Loop

                If i > 0 Then
                    GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexChecked
                End If

            Next k

        End With

    End Sub

    Private Sub OPT_GridShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GridShowAll.CheckedChanged
        Dim I As Integer

        If EXE_Mode Then On Error GoTo 0

        With GRD_SelectScenarios
            ' Every row is shown, expanded and deselected, undoing the hiding done by Show
            ' Selected.
            For I = 1 To .Rows - 1
                .RowHidden(I) = False
                .IsCollapsed(I) = False
                .IsSelected(I) = False
            Next
        End With

        ' The tree buttons come back, but Expand Node stays off until BeforeEdit selects a row.
        BTN_ExpandTree.Enabled = True
        BTN_CollapseTree.Enabled = True
        BTN_ExpandNode.Enabled = False

    End Sub

    Private Sub OPT_GridShowSelected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GridShowSelected.CheckedChanged
        Dim I As Integer

        If EXE_Mode Then On Error GoTo 0


        With GRD_SelectScenarios

            ' Rows without a check are hidden; checked rows keep whatever hidden or collapsed
            ' state they already had.
            For I = 1 To .Rows - 1
                If Not .Cell(CellPropertySettings.flexcpChecked, I, 0) = CheckEnum.Checked Then
                    .RowHidden(I) = True
                End If
            Next I
        End With

        BTN_ExpandTree.Enabled = False
        BTN_CollapseTree.Enabled = False
        BTN_ExpandNode.Enabled = False

    End Sub

    Private Sub BTN_SelectData_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectData_All.Click

        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        ' GridSelect receives this button's mode code; unlike None and Invert, Select All does not
        ' re-check the current scenario afterwards.
        GridSelect(-1, pGrid, True)
        GRD_SelectScenarios = pGrid
        UpdateSelectedCount()

    End Sub

    Private Sub BTN_SelectData_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectData_None.Click
        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        GridSelect(0, pGrid, True)
        GRD_SelectScenarios = pGrid
        ' The current scenario is re-checked after the bulk change when DisableCurrent is set,
        ' whatever GridSelect did to it.
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub

    Private Sub BTN_SelectData_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectData_Invert.Click
        Dim pGrid As C1FlexGridClassic = GRD_SelectScenarios
        GridSelect(1, pGrid, True)
        GRD_SelectScenarios = pGrid
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub

    Private Sub SelectScenarioForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' In comparison mode Panel1 is hidden, so the grid takes the full client height minus
        ' padding; otherwise it ends just above Panel1.
        If ScenarioCompareMode Then
            GRD_SelectScenarios.Height = ClientSize.Height - Padding.Vertical
        Else
            GRD_SelectScenarios.Height = Panel1.Top - Padding.Top
        End If


    End Sub

    Private Sub GRD_SelectScenarios_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles GRD_SelectScenarios.OwnerDrawCell
        ' Shading compares against the live ScenarioMgr.CurrentNumber, not the clamped
        ' CurrentScenarioIndex; row 0, the header, keeps its own background.
        If DisableCurrent Then
            If GRD_SelectScenarios.RowData(e.Row) = ScenarioMgr.CurrentNumber Then
                e.Style.BackColor = Drawing.Color.Gainsboro
            Else
                If e.Row <> 0 Then e.Style.BackColor = Drawing.Color.White
            End If
        End If
    End Sub

    Private Sub GRD_SelectScenarios_AfterEdit(sender As Object, e As RowColEventArgs) Handles GRD_SelectScenarios.AfterEdit
        ' Undoes an uncheck of the current scenario right after the edit, so the user cannot
        ' deselect it while DisableCurrent is set.
        If DisableCurrent Then
            If GRD_SelectScenarios.RowData(e.Row) = ScenarioMgr.CurrentNumber Then
                GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, e.Row, 0) = CellCheckedSettings.flexChecked
            End If
        End If

    End Sub


    Private Sub GRD_SelectScenarios_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectScenarios.MouseEnterCell
        ' Hovering gives the grid focus, and the row under the pointer is remembered for the
        ' context menu.
        If Not GRD_SelectScenarios.Focused Then
            GRD_SelectScenarios.Focus()
        End If
        MouseRow = e.Row
    End Sub
    Private Sub GRD_SelectScenarios_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRD_SelectScenarios.MouseDown
        ' A row of 0 or below removes the context menu. On a data row, a right click refreshes
        ' which commands apply to MouseRow before attaching mSelect; other buttons leave the menu
        ' as it was.
        If MouseRow <= 0 Then
            GRD_SelectScenarios.ContextMenuStrip = Nothing
        Else
            If e.Button = MouseButtons.Right Then
                EnableSelectionCommands()
                GRD_SelectScenarios.ContextMenuStrip = mSelect
            End If
        End If
        UpdateSelectedCount()

    End Sub

    Private Sub EnableSelectionCommands()
        Dim HasChildren As Boolean = False
        ' Works on the row under the pointer, as recorded by MouseEnterCell.
        Dim thisScen As Integer = CInt(GRD_SelectScenarios.RowData(MouseRow))
        Dim SibDict = ScenarioMgr.GetScenarioSiblingsDictionary(thisScen, False)

        ' The scan stops at the first scenario whose Parent is this one's FullPath; one child is
        ' enough to enable the Children and Descendants commands.
        For i As Integer = 1 To ScenarioMgr.NumScenarios
            If ScenarioMgr.Scenario(i).Parent = ScenarioMgr.Scenario(thisScen).FullPath Then
                HasChildren = True
                Exit For
            End If
        Next

        ' Scenario 1 is the root, so the Ancestors command is disabled for it.
        SelectAllAncestorsToolStripMenuItem.Enabled = thisScen <> 1
        SelectAllChildrenToolStripMenuItem.Enabled = HasChildren
        SelectAllDescendantsToolStripMenuItem.Enabled = HasChildren
        SelectAllSiblingsToolStripMenuItem.Enabled = SibDict.Count > 0
    End Sub
    Private Sub SelectAllAncestors(ByVal iBasisScenario As Integer)
        'PURPOSE: This function checks in the box for the scenario and all its ancestor scenarios in tree,
        '  walking up from parent to parent until the top is reached.

        Dim iteration As Integer
        GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(iBasisScenario), 0) = CheckEnum.Checked
        iteration = ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(iBasisScenario).Parent)

        ' The body runs before the test, so the parent is always checked. The walk climbs until
        ' GetScenarioIndex yields 0: for 7 under 4 under 1, it checks 7, then 4, then 1, then
        ' stops.
        Do
            GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(iteration), 0) = CheckEnum.Checked
            iteration = ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(iteration).Parent)
        Loop Until iteration = 0

    End Sub
    Private Sub SelectAllChildren(ByVal iBasisScenario As Integer)
        'PURPOSE: This function checks in the box for the scenario and all its child scenarios in tree

        GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(iBasisScenario), 0) = CheckEnum.Checked

        ' Only direct children are checked; grandchildren keep their state.
        For i As Integer = 1 To ScenarioMgr.NumScenarios
            If ScenarioMgr.Scenario(i).Parent = ScenarioMgr.Scenario(iBasisScenario).FullPath Then
                GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(i), 0) = CheckEnum.Checked
            End If
        Next
    End Sub

    Private Sub SelectAllDescendants(ByVal iBasisScenario As Integer)
        'PURPOSE: This function checks in the box for the scenario and all its child scenarios in tree
        '  Then it runs itself again to check all the descendants of the children.

        GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(iBasisScenario), 0) = CheckEnum.Checked

        For i As Integer = 1 To ScenarioMgr.NumScenarios
            If ScenarioMgr.Scenario(i).Parent = ScenarioMgr.Scenario(iBasisScenario).FullPath Then

                ' Recursing on each child checks the whole subtree depth-first; each call rescans
                ' every scenario, so the work grows with subtree size times scenario count.
                SelectAllDescendants(i)

            End If
        Next
    End Sub

    Private Sub SelectAllSiblings(ByVal iBasisScenario As Integer)
        'PURPOSE: This function checks in the box for all sibling scenarios selected in tree

        Dim tmpDict As Dictionary(Of Integer, String)

        GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(iBasisScenario), 0) = CheckEnum.Checked

        tmpDict = ScenarioMgr.GetScenarioSiblingsDictionary(iBasisScenario, False)

        ' Keys of the sibling dictionary are scenario indexes, and each one needs a row in
        ' ScenarioIndexRow or the lookup throws.
        For Each i As Integer In tmpDict.Keys

            GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(i), 0) = CheckEnum.Checked

        Next

    End Sub


    Private Sub SelectAllAncestorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllAncestorsToolStripMenuItem.Click
        ' MouseRow's RowData gives the scenario index. Each menu command then restores the current
        ' scenario's check when required and refreshes the count.
        SelectAllAncestors(GRD_SelectScenarios.RowData(MouseRow))
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub
    Private Sub SelectAllChildrenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllChildrenToolStripMenuItem.Click
        SelectAllChildren(GRD_SelectScenarios.RowData(MouseRow))
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub

    Private Sub SelectAllDescendantsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllDescendantsToolStripMenuItem.Click
        SelectAllDescendants(GRD_SelectScenarios.RowData(MouseRow))
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub

    Private Sub SelectAllSiblingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllSiblingsToolStripMenuItem.Click
        SelectAllSiblings(GRD_SelectScenarios.RowData(MouseRow))
        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()
    End Sub

    Private Sub UpdateSelectedCount()
        Dim NumSelected As Integer = 0
        Dim NumTotal As Integer = 0

        GetCountAndTotal(NumSelected, NumTotal)
        ' For example, 3 checked rows out of 12 gives "3 of 12 selected."
        LBL_SelectedCount.Text = CStr(NumSelected) & " of " & CStr(NumTotal) & " selected."

    End Sub

    Private Sub GetCountAndTotal(ByRef NumSelected As Integer, ByRef NumTotal As Integer)
        Dim i As Integer
        Dim k As Integer
        NumSelected = 0
        NumTotal = 0
        i = 0

        ' Both outputs are reset first. Every data row counts toward the total, hidden or
        ' collapsed, and only column 0's checked state counts as selected.
        For k = 1 To GRD_SelectScenarios.Rows - 1
            NumTotal = NumTotal + 1
            If GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, k, i) = CheckEnum.Checked Then NumSelected = NumSelected + 1
        Next


    End Sub


    Private Sub BTN_SelectData_WithOutput_Click(sender As Object, e As EventArgs) Handles BTN_SelectData_WithOutput.Click
        SelectAllScenariosByOutput(True)
    End Sub

    Private Sub BTN_SelectData_WithoutOutput_Click(sender As Object, e As EventArgs) Handles BTN_SelectData_WithoutOutput.Click
        SelectAllScenariosByOutput(False)
    End Sub

    Private Sub SelectAllScenariosByOutput(ByVal WithOutput As Boolean)

        ' Only adds checks, and rows that do not match keep their state; the test reads back the
        ' blue colour set in AddGridRow.
        For i As Integer = 1 To GRD_SelectScenarios.Rows - 1
            If WithOutput Then
                If CType(GRD_SelectScenarios.Cell(CellPropertySettings.flexcpForeColor, i, 1), Drawing.Color) = Drawing.Color.Blue Then GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Checked
            Else
                If Not CType(GRD_SelectScenarios.Cell(CellPropertySettings.flexcpForeColor, i, 1), Drawing.Color) = Drawing.Color.Blue Then GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, i, 0) = CheckEnum.Checked
            End If
        Next

        If DisableCurrent Then SelectCurrentScenario()
        UpdateSelectedCount()

    End Sub

    Private Sub SelectCurrentScenario()
        ' Requires Load to have filled ScenarioIndexRow and clamped CurrentScenarioIndex.
        GRD_SelectScenarios.Cell(CellPropertySettings.flexcpChecked, ScenarioIndexRow(CurrentScenarioIndex), 0) = CheckEnum.Checked
    End Sub

    Private Sub GRD_SelectScenarios_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_SelectScenarios.MouseWheel
        With GRD_SelectScenarios
            ' Each wheel event scrolls five rows, whatever the size of Delta.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Friend Sub SetupForScenarioComparison()
        ' Takes effect on the next Resize, which then gives the grid the whole client height.
        ScenarioCompareMode = True
        Panel1.Visible = False

    End Sub
End Class
