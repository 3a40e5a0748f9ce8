Partial Friend Class Output_Form

    ' Handlers wired to every junction output grid in GRDLST_JunctionOutput. All junction grids
    ' share the junction display order, as in JunctionOutputGrid_AfterDragColumn.

    Private Sub JunctionOutputGrid_BeforeCollapse(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        ' Before the grid collapses, the stored height is reset and the current column moves to
        ' the row-header column.
        JctTopShow = 0
        Dim QuickGrid As JunctionOutputGrid = sender
        QuickGrid.Col = 0
    End Sub

    Private Sub JunctionOutputGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim QuickGrid As JunctionOutputGrid = CType(sender, JunctionOutputGrid)

        ' Enter moves down one row and stops at the last row, as in the summary grids.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            With QuickGrid
                If .Row < .Rows - 1 Then
                    .Row = .Row + 1
                Else
                    .Row = .Rows - 1
                End If
            End With
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' The corner toggles collapse of the whole grid, a row header opens the junction's input
    ''' window for review, and a column header opens the units dialog for that column. Data cells
    ''' do nothing.
    ''' </summary>
    Private Sub JunctionOutputGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim QuickGrid As JunctionOutputGrid = CType(sender, JunctionOutputGrid)
        Dim Index As Integer

        With QuickGrid
            If .MouseDownRow < 0 Or .MouseDownCol < 0 Then Exit Sub
            If .MouseDownRow > 0 And .MouseDownCol > 0 Then Exit Sub

            If .MouseDownRow = 0 And .MouseDownCol = 0 Then
                If .GridCollapsed Then
                    CommonControls.ExpandEntireGrid(QuickGrid)
                    .GridCollapsed = False
                Else
                    CommonControls.CollapseEntireGrid(QuickGrid)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                ' The sign of RowData is ignored; its absolute value is the junction index.
                Index = CInt(System.Math.Abs(.RowData(.MouseDownRow)))
                If Index > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = Index
                        .WorkspacePipeIndex = 0
                    End With
                    ShowJctSpecForm(1, True, specwinUsageEnum.specwinUsageDataReview, Index)
                End If
            Else
                Dim MouseCol As Integer = .MouseDownCol
                ' A header with no mapped output parameter returns -1 and opens no dialog.
                Dim ParamIndex As Integer = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypeJct, MouseCol)
                If ParamIndex = -1 Then Exit Sub

                Dim ChangeUnitsForm As New ChangeUnits_Form
                With ChangeUnitsForm
                    .ObjType = ComponentData.objtypesEnum.objtypeJct
                    .UsesUnits = ComponentData.JctOutputParams(ParamIndex).UsesUnits
                    .OutputParameter = ParamIndex
                    .DisplayOrderIndex = Output_Mod.GetDisplayIndexFromColumn(ComponentData.OutputData.NumJctParamsUsed,
                                                                              ComponentData.OutputData.DisplayOrderJct, MouseCol)
                    .LocalTabIndex = TAB_JunctionOutput.SelectedIndex
                    .ChangeColumn = MouseCol
                End With
                .Row = 0
                ChangeUnitsForm.ShowDialog(Me)
            End If
        End With
    End Sub

End Class
