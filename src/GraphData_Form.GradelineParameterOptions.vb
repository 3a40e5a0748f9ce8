Option Compare Text
Option Explicit On
Imports System.Drawing.Drawing2D
Imports AFT.Core.Utils
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the three gradeline animation radio buttons, but only the Output and Solver branches
    ''' do any work; checking None changes nothing here. Each working branch follows the same order:
    ''' snapshot the checked pipes and groups, reload the list and grid, then re-check what was
    ''' snapshotted. The snapshot must come first because reloading the list replaces its items.
    ''' </summary>
    Private Sub OPT_ParameterGradelineCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_GradelineAnimateSolver.CheckedChanged, OPT_GradelineAnimateOutput.CheckedChanged, OPT_GradelineAnimateNone.CheckedChanged
        ' The Output branch rebuilds the list only when needed, and passes True as the fourth
        ' argument to LoadPipesIntoList and True to SetupGradelineGrid. The Solver branch passes
        ' False to both.
        If sender Is OPT_GradelineAnimateOutput Then
            ' Set to True only when the list was rebuilt. The restore step further down runs only
            ' in that case, so user checks are never re-applied on top of a list that was left as
            ' it was.
            Dim PipeHasBeenLoadedIntoList As Boolean = False
            Dim SelectedPipe() As Boolean = Nothing
            Dim SelectedGroup() As Boolean = Nothing
            ' Selections are captured only while LoadFlag is False. When it is True the arrays
            ' stay Nothing, which is harmless because the restore step also requires LoadFlag to
            ' be False.
            If LoadFlag = False Then
                ' Indexed by pipe number, not by list position, so a pipe keeps its checked state
                ' even if it sits at a different row after the reload. Valid indices run from 0 to
                ' MaxPipeIndex.
                ReDim SelectedPipe(MaxPipeIndex)
                Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
                For I As Integer = 0 To Chklst.Items.Count - 1
                    Try
                        ' Each item's Value is the pipe number used as the array index. If an item
                        ' cannot be converted, or its number falls outside 0..MaxPipeIndex, the
                        ' Catch skips it and that pipe is simply treated as unchecked.
                        SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                    Catch ex As Exception  'ignore removed dangling object when list repopulates
                    End Try
                Next
                ' Group state is captured only when the workspace has groups. With zero groups
                ' SelectedGroup stays Nothing, and the restore step is guarded by the same test.
                If WkspGroups.NumGroups > 0 Then
                    ' Indexed by group number 1..NumGroups, taken from each grid row's RowData.
                    ' Slot 0 is left unused.
                    ReDim SelectedGroup(WkspGroups.NumGroups)
                    With GRD_GradelinePipes
                        ' Rows start at 1, so row 0 of the grid is never read as a group. Column 0
                        ' holds the check box.
                        For I As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                                ' RowData carries the group number, so the check follows the group
                                ' rather than its row position. For example, if group 3 is checked
                                ' in row 5, SelectedGroup(3) becomes True.
                                SelectedGroup(CInt(.RowData(I))) = True
                            End If
                        Next
                    End With
                End If
            Else
                'this repopulates in OPT_PARAMETERSGRADELINECHECKEDCHANGED
            End If
            'listbox version
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                ' In list mode the list is rebuilt when not every station is already in the
                ' output, or when the list is empty. If every station is in the output and the
                ' list already has items, the existing list and its checks are kept as they are.
                If (AllStationsInOutput = False) Or (chklst_GradelinePipes.Items.Count = 0) Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, True, pipeListLoadType.All, -1)
                    SetupGradelineGrid(True)
                    PipeHasBeenLoadedIntoList = True
                End If
            Else 'pipegroup selector
                ' In group mode the only condition is AllStationsInOutput. An empty list on its
                ' own does not trigger a reload here.
                If AllStationsInOutput = False Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, True, pipeListLoadType.All, -1)
                    SetupGradelineGrid(True)
                    PipeHasBeenLoadedIntoList = True
                End If
            End If
            ' Restore runs only after a reload that happened outside loading. Pipes are re-checked
            ' but never unchecked, so anything not in the snapshot is left in whatever state
            ' LoadPipesIntoList produced.
            If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
                With chklst_GradelinePipes
                    ' Starts at 1, so a pipe stored at index 0 is never re-checked.
                    For I As Integer = 1 To MaxPipeIndex
                        If SelectedPipe(I) = True Then
                            ' Maps a pipe number back to its row in the rebuilt list. A negative
                            ' result means the pipe is no longer listed, and it is skipped.
                            Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                            If Index >= 0 Then .SetItemChecked(Index, True)
                        End If
                    Next
                End With

                If WkspGroups.NumGroups > 0 Then
                    With GRD_GradelinePipes
                        ' For every group that was checked, scan all grid rows and check each one
                        ' whose RowData matches that group. The cost is the number of groups times
                        ' the number of rows.
                        For J As Integer = 1 To WkspGroups.NumGroups
                            If SelectedGroup(J) = True Then
                                For I As Integer = 1 To .Rows - 1
                                    If .RowData(I) = J Then
                                        .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If
            End If
            ' Set whenever the Output branch runs, even if nothing was reloaded.
            DirtySet = True
        End If

        ' Unlike the Output branch, this branch rebuilds unconditionally. As a result
        ' PipeHasBeenLoadedIntoList is always True here, and restore depends only on LoadFlag.
        If sender Is OPT_GradelineAnimateSolver Then
            Dim PipeHasBeenLoadedIntoList As Boolean = False
            Dim SelectedPipe() As Boolean = Nothing
            Dim SelectedGroup() As Boolean = Nothing
            If LoadFlag = False Then
                ReDim SelectedPipe(MaxPipeIndex)
                Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
                For I As Integer = 0 To Chklst.Items.Count - 1
                    Try
                        ' Same rule as the Output branch: an item whose Value is out of range or
                        ' cannot be converted is dropped from the snapshot without error.
                        SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                    Catch ex As Exception  'ignore removed dangling object when list repopulates
                    End Try
                Next
                If WkspGroups.NumGroups > 0 Then
                    ReDim SelectedGroup(WkspGroups.NumGroups)
                    With GRD_GradelinePipes
                        For I As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                                SelectedGroup(CInt(.RowData(I))) = True
                            End If
                        Next
                    End With
                End If

            Else
                'this repopulates in OPT_PARAMETERSGRADELINECHECKEDCHANGED
            End If

            'listbox version
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                ' Both path types load the same way. The list is filled and the grid set up with
                ' False as the fourth argument and the grid flag, whichever selector is shown.
                LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                SetupGradelineGrid(False)
                PipeHasBeenLoadedIntoList = True
            Else 'pipegroup selector
                LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                SetupGradelineGrid(False)
                PipeHasBeenLoadedIntoList = True
            End If

            ' Pipes are re-checked through RENVEVIAListGetIndex so that pipes missing after the
            ' reload are ignored. Groups are matched by RowData, exactly as in the Output branch.
            If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
                With chklst_GradelinePipes
                    For I As Integer = 1 To MaxPipeIndex
                        If SelectedPipe(I) = True Then
                            Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                            If Index >= 0 Then .SetItemChecked(Index, True)
                        End If
                    Next
                End With

                If WkspGroups.NumGroups > 0 Then
                    With GRD_GradelinePipes
                        For J As Integer = 1 To WkspGroups.NumGroups
                            If SelectedGroup(J) = True Then
                                For I As Integer = 1 To .Rows - 1
                                    If .RowData(I) = J Then
                                        .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If
            End If
            DirtySet = True
        End If

    End Sub

    ''' <summary>
    ''' Raised by both the Min and the Max check boxes. What runs depends on cmb_ProfileMaxMin:
    ''' indexes 1, 2 and 3 each run the same snapshot, reload and restore sequence, while index 0
    ''' only reaches the unconditional DirtySet assignment.
    ''' </summary>
    Private Sub OPT_ParameterGradeline_Max_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_GradelineMin.CheckedChanged, chk_GradelineMax.CheckedChanged
        ' The index 2 block is the only one that checks SelectedPipe.Length before writing, so a
        ' too-large pipe number is skipped by the test rather than by the Catch.
        If cmb_ProfileMaxMin.SelectedIndex = 2 Then
            Dim PipeHasBeenLoadedIntoList As Boolean = False
            Dim SelectedPipe() As Boolean = Nothing
            Dim SelectedGroup() As Boolean = Nothing
            If LoadFlag = False Then
                ReDim SelectedPipe(MaxPipeIndex)
                Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
                For I As Integer = 0 To Chklst.Items.Count - 1
                    Try
                        ' Length is MaxPipeIndex + 1, so pipe numbers 0..MaxPipeIndex pass. For
                        ' example, with MaxPipeIndex 10, Length is 11 and a Value of 11 is
                        ' skipped.
                        If SelectedPipe.Length > chklst_GradelinePipes.Items.Item(I).Value Then
                            SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                        End If
                    Catch ex As Exception  'ignore removed dangling object when list repopulates
                    End Try
                Next
                If WkspGroups.NumGroups > 0 Then
                    ReDim SelectedGroup(WkspGroups.NumGroups)
                    With GRD_GradelinePipes
                        For I As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                                SelectedGroup(CInt(.RowData(I))) = True
                            End If
                        Next
                    End With
                End If
            Else
                'this repopulates in OPT_PARAMETERSGRADELINECHECKEDCHANGED
            End If
            'listbox version
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                'segment 1 is in outputs; add all stations if required
                If (OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False) Or (chklst_GradelinePipes.Items.Count = 0) Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            Else 'pipegroup selector
                ' Group mode ignores an empty list and reloads only for output animation without
                ' all stations.
                If OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            End If

            If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
                With chklst_GradelinePipes
                    For I As Integer = 1 To MaxPipeIndex
                        If SelectedPipe(I) = True Then
                            Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                            If Index >= 0 Then .SetItemChecked(Index, True)
                        End If
                    Next
                End With

                If WkspGroups.NumGroups > 0 Then
                    With GRD_GradelinePipes
                        For J As Integer = 1 To WkspGroups.NumGroups
                            If SelectedGroup(J) = True Then
                                For I As Integer = 1 To .Rows - 1
                                    If .RowData(I) = J Then
                                        .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If
            End If
        End If
        ' Runs for every SelectedIndex, including 0, before the index 1 and index 3 blocks are
        ' evaluated.
        DirtySet = True

        ' Uses the same sequence as the index 2 block, but without the Length guard on the
        ' snapshot write.
        If cmb_ProfileMaxMin.SelectedIndex = 1 Then
            Dim PipeHasBeenLoadedIntoList As Boolean = False
            Dim SelectedPipe() As Boolean = Nothing
            Dim SelectedGroup() As Boolean = Nothing
            If LoadFlag = False Then
                ReDim SelectedPipe(MaxPipeIndex)
                Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
                For I As Integer = 0 To Chklst.Items.Count - 1
                    Try
                        SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                    Catch ex As Exception  'ignore removed dangling object when list repopulates
                    End Try
                Next
                If WkspGroups.NumGroups > 0 Then
                    ReDim SelectedGroup(WkspGroups.NumGroups)
                    With GRD_GradelinePipes
                        For I As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                                SelectedGroup(CInt(.RowData(I))) = True
                            End If
                        Next
                    End With
                End If
            Else
                'this repopulates in OPT_PARAMETERSGRADELINECHECKEDCHANGED
            End If
            'listbox version
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                'segment 1 is in outputs; add all stations if required
                If (OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False) Or (chklst_GradelinePipes.Items.Count = 0) Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            Else 'pipegroup selector
                If OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            End If

            If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
                With chklst_GradelinePipes
                    For I As Integer = 1 To MaxPipeIndex
                        If SelectedPipe(I) = True Then
                            Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                            If Index >= 0 Then .SetItemChecked(Index, True)
                        End If
                    Next
                End With

                If WkspGroups.NumGroups > 0 Then
                    With GRD_GradelinePipes
                        For J As Integer = 1 To WkspGroups.NumGroups
                            If SelectedGroup(J) = True Then
                                For I As Integer = 1 To .Rows - 1
                                    If .RowData(I) = J Then
                                        .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If

            End If
            DirtySet = True
        End If

        ' Index 3 repeats the same capture, conditional reload and restore steps.
        If cmb_ProfileMaxMin.SelectedIndex = 3 Then
            Dim PipeHasBeenLoadedIntoList As Boolean = False
            Dim SelectedPipe() As Boolean = Nothing
            Dim SelectedGroup() As Boolean = Nothing
            If LoadFlag = False Then
                ReDim SelectedPipe(MaxPipeIndex)
                Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
                For I As Integer = 0 To Chklst.Items.Count - 1
                    Try
                        SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                    Catch ex As Exception  'ignore removed dangling object when list repopulates
                    End Try
                Next
                If WkspGroups.NumGroups > 0 Then
                    ReDim SelectedGroup(WkspGroups.NumGroups)
                    With GRD_GradelinePipes
                        For I As Integer = 1 To .Rows - 1
                            If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                                SelectedGroup(CInt(.RowData(I))) = True
                            End If
                        Next
                    End With
                End If
            Else
                'this repopulates in OPT_PARAMETERSGRADELINECHECKEDCHANGED
            End If
            'listbox version
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                'segment 1 is in outputs; add all stations if required
                If (OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False) Or (chklst_GradelinePipes.Items.Count = 0) Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            Else 'pipegroup selector
                If OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False Then
                    LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupGradelineGrid(False)
                    PipeHasBeenLoadedIntoList = True
                End If
            End If

            If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
                With chklst_GradelinePipes
                    For I As Integer = 1 To MaxPipeIndex
                        If SelectedPipe(I) = True Then
                            Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                            If Index >= 0 Then .SetItemChecked(Index, True)
                        End If
                    Next
                End With

                If WkspGroups.NumGroups > 0 Then
                    With GRD_GradelinePipes
                        For J As Integer = 1 To WkspGroups.NumGroups
                            If SelectedGroup(J) = True Then
                                For I As Integer = 1 To .Rows - 1
                                    If .RowData(I) = J Then
                                        .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                    End If
                                Next
                            End If
                        Next
                    End With
                End If
            End If
            DirtySet = True
        End If
    End Sub

    ''' <summary>
    ''' Reacts only when the box becomes checked. Unchecking exits straight away, leaving DirtySet
    ''' untouched and skipping ValidateMe.
    ''' </summary>
    Private Sub OPT_ParameterGradeline_SteadyState_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_GradelineSteadyState.CheckedChanged
        If chk_GradelineSteadyState.Checked = False Then Exit Sub
        Dim PipeHasBeenLoadedIntoList As Boolean = False
        Dim SelectedPipe() As Boolean = Nothing
        Dim SelectedGroup() As Boolean = Nothing
        ' No Else branch is needed: with LoadFlag True the arrays stay Nothing, and the restore
        ' block below is skipped.
        If LoadFlag = False Then
            ReDim SelectedPipe(MaxPipeIndex)
            Dim Chklst As RENVEVIACheckedListBox = chklst_GradelinePipes
            For I As Integer = 0 To Chklst.Items.Count - 1
                Try
                    SelectedPipe(CInt(chklst_GradelinePipes.Items.Item(I).Value)) = Chklst.GetItemChecked(I)
                Catch ex As Exception  'ignore removed dangling object when list repopulates
                End Try
            Next
            If WkspGroups.NumGroups > 0 Then
                ReDim SelectedGroup(WkspGroups.NumGroups)
                With GRD_GradelinePipes
                    For I As Integer = 1 To .Rows - 1
                        If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                            SelectedGroup(CInt(.RowData(I))) = True
                        End If
                    Next
                End With
            End If
        End If
        'listbox version
        If cmb_ProfilePathType.SelectedIndex = 0 Then
            'segment 1 is in outputs; add all stations if required
            If (OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False And AllStationsInOutput = False) Or (chklst_GradelinePipes.Items.Count = 0) Then
                LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                SetupGradelineGrid(False)
                PipeHasBeenLoadedIntoList = True
            End If
        Else 'pipegroup selector
            If OPT_GradelineAnimateOutput.Checked = True And AllStationsInOutput = False Then
                LoadPipesIntoList(chklst_GradelinePipes, True, True, False, pipeListLoadType.All, -1)
                SetupGradelineGrid(False)
                PipeHasBeenLoadedIntoList = True
            End If
        End If
        ' Restores checks only after a reload, by pipe number for the list and by group number for
        ' the grid.
        If (LoadFlag = False) And (PipeHasBeenLoadedIntoList = True) Then   'restore user selections
            With chklst_GradelinePipes
                For I As Integer = 1 To MaxPipeIndex
                    If SelectedPipe(I) = True Then
                        Dim Index As Integer = chklst_GradelinePipes.RENVEVIAListGetIndex(I)
                        If Index >= 0 Then .SetItemChecked(Index, True)
                    End If
                Next
            End With
            If WkspGroups.NumGroups > 0 Then
                With GRD_GradelinePipes
                    For J As Integer = 1 To WkspGroups.NumGroups
                        If SelectedGroup(J) = True Then
                            For I As Integer = 1 To .Rows - 1
                                If .RowData(I) = J Then
                                    .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                                End If
                            Next
                        End If
                    Next
                End With
            End If
        End If
        DirtySet = True
        ' Validation runs after the selections have been restored, so it sees the rebuilt list
        ' with the user's checks already applied.
        ValidateMe()
    End Sub


    ''' <summary>
    ''' The action follows the path type: index 0 works on the checked list and index 1 on the group
    ''' grid. For any other index nothing happens.
    ''' </summary>
    Private Sub BTN_SelectListGradeline_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GradelineSelectList_All.Click
        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                ' The current checks are stored only while DirtySet is False. After selecting, the
                ' stored state is compared with the new one, so DirtySet only becomes True if
                ' something actually changed, and it never goes from True back to False here.
                If DirtySet = False Then StoreListSelections(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
                ' The first argument chooses the operation. This handler passes 0, and the Invert
                ' handler below passes 2.
                SelectList(0, chklst_GradelinePipes, False)
                If DirtySet = False Then DirtySet = CheckListSelectionChanged(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                ' Column 0 of the grid is stored before the change, so the comparison after the
                ' bulk check can tell whether any row really changed.
                If DirtySet = False Then StoreGridSelections(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_GradelinePipes
                    ' A single range assignment checks column 0 on every row from 1 to Rows-1 at
                    ' once. Row 0 is left alone.
                    .Cell(CellPropertySettings.flexcpChecked, 1, 0, .Rows - 1, 0) = CellCheckedSettings.flexChecked
                End With
                If DirtySet = False Then DirtySet = CheckGridSelectionChanged(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
    End Sub

    ''' <summary>
    ''' Has the same store, change and compare shape as Select All, so DirtySet is set only when the
    ''' inversion actually alters a check.
    ''' </summary>
    Private Sub BTN_SelectListGradeline_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GradelineSelectList_Invert.Click
        Dim I As Integer
        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If DirtySet = False Then StoreListSelections(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
                SelectList(2, chklst_GradelinePipes, False)
                If DirtySet = False Then DirtySet = CheckListSelectionChanged(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                If DirtySet = False Then StoreGridSelections(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_GradelinePipes
                    ' Each row from 1 onward is flipped on its own. A checked row becomes
                    ' unchecked, and any other state, including grayed, becomes checked.
                    For I = 1 To .Rows - 1
                        If .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked Then
                            .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexUnchecked
                        Else
                            .Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexChecked
                        End If
                    Next
                End With
                ' Compares the grid with the snapshot taken before the flip. With at least one
                ' data row an inversion always differs, so DirtySet becomes True.
                If DirtySet = False Then DirtySet = CheckGridSelectionChanged(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
    End Sub


End Class
