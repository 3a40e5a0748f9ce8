' Handles the profile and gradeline options on the graph data form. When the profile max/min
' choice changes, or the steady-state box becomes checked, the profile pipe check list and the
' workspace-group grid may be reloaded. The user's checks are saved before that reload and put
' back afterwards. The save and restore key pipes by each list item's Value and groups by each
' grid row's RowData, so those values must name the same pipe or group across a reload. The
' All/Invert/None/Special/Workspace buttons act on the list or the grid depending on
' cmb_ProfilePathType, and set DirtySet only when the selection actually changed. The late-bound
' reads of Value and RowData used as array indexes depend on Option Strict Off.
Option Compare Text
Option Strict Off
Imports C1.Win.C1FlexGrid.Classic
Imports AFT

Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Profile Routines"
    ''' <summary>
    ''' Runs up to three save/reload/restore passes chosen by SelectedIndex; the second and third
    ''' also set DirtySet, and ValidateMe runs at the end whichever index is chosen.
    ''' </summary>
    Private Sub cmb_ProfieMaxMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_ProfileMaxMin.SelectedIndexChanged

        Dim i As Integer, j As Integer

        ' Pass for the maximum-profile choice. TempList and WkspTempGroups are allocated only when
        ' LoadFlag is False, and the restore step below is guarded the same way, so they are never
        ' read unallocated.
        If cmb_ProfileMaxMin.SelectedIndex = GlobalDeclarations.olMaxProfile Then
            Dim TempList As Boolean(), WkspTempGroups As Boolean()
            ' While LoadFlag is set nothing is saved, so a reload during loading keeps only what
            ' the reload itself produces.
            If Not LoadFlag Then

                ' TempList has MaxPipeIndex + 1 slots (0..MaxPipeIndex) and is indexed by pipe
                ' number, not by position in the list.
                ReDim TempList(GlobalDeclarations.MaxPipeIndex)
                With chklst_ProfilePipes
                    For i = 0 To .Items.Count - 1
                        Try
                            ' The Length check skips values past the end: with MaxPipeIndex = 10
                            ' the length is 11, so an item whose Value is 11 is not recorded. Any
                            ' other failure, such as a Value that cannot be compared as a number,
                            ' is swallowed by the Catch and that item is just not remembered.
                            If TempList.Length > chklst_ProfilePipes.Items(i).Value Then TempList(chklst_ProfilePipes.Items(i).Value) = .GetItemChecked(i)
                        Catch ex As Exception
                            'ignore errors
                        End Try
                    Next i
                End With

                ' Groups are saved only when the workspace has groups. WkspTempGroups is sized
                ' 0..NumGroups and indexed by each row's RowData, taken as a group number.
                If ComponentData.WkspGroups.NumGroups > 0 Then
                    ReDim WkspTempGroups(ComponentData.WkspGroups.NumGroups)
                    With GRD_ProfilePipes
                        ' Row 0 is the grid's header, so data rows start at 1; column 0 holds the
                        ' check box.
                        For j = 1 To .Rows - 1
                            If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                WkspTempGroups(.RowData(j)) = True
                            End If
                        Next j
                    End With
                End If
            End If

            ' gridUpdated records whether the list and grid were rebuilt; the restore below runs
            ' only then, because without a rebuild the checks were never lost.
            Dim gridUpdated As Boolean = False

            ' For the pipe path type the list is rebuilt when animated output is chosen without
            ' all stations in the output, or when the list is still empty.
            If cmb_ProfilePathType.SelectedIndex = GlobalDeclarations.olPipePath Then
                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Or _
                    chklst_ProfilePipes.Items.Count = 0 Then
                    ' SetupProfileGrid follows every reload, so the list and the group grid are
                    ' always rebuilt together.
                    Call LoadPipesIntoList(chklst_ProfilePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    gridUpdated = True
                End If

            Else

                ' Other path types rebuild only for animated output without all stations; an empty
                ' list alone does not trigger a reload here.
                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Then
                    Call LoadPipesIntoList(chklst_ProfilePipes, False, True, True, pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    gridUpdated = True
                End If
            End If

            'Bring it back the way it was.
            If Not LoadFlag And gridUpdated Then
                With chklst_ProfilePipes
                    ' Restore walks pipe numbers 1..MaxPipeIndex, so slot 0 is never re-checked.
                    ' Example: if the item with Value 5 was checked and after the reload
                    ' RENVEVIAListGetIndex(5) returns 3, list row 3 is checked; a negative result
                    ' is skipped, so a pipe missing from the new list stays unselected.
                    For i = 1 To GlobalDeclarations.MaxPipeIndex
                        If TempList(i) = True Then
                            j = chklst_ProfilePipes.RENVEVIAListGetIndex(i)
                            If j >= 0 Then
                                ' Restore only adds checks; items that were unchecked before keep
                                ' whatever state the reload gave them.
                                .SetItemChecked(j, True)
                            End If
                        End If
                    Next i
                End With

                ' Tested again after the reload, and WkspTempGroups is read by group number
                ' 1..NumGroups.
                If ComponentData.WkspGroups.NumGroups > 0 Then
                    With GRD_ProfilePipes
                        ' For each saved group number k, every grid row whose RowData equals k is
                        ' checked again, so a group appearing on several rows is restored on all
                        ' of them.
                        For k As Integer = 1 To ComponentData.WkspGroups.NumGroups
                            If WkspTempGroups(k) = True Then
                                For j = 1 To .Rows - 1
                                    If .RowData(j) = k Then .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                Next j
                            End If
                        Next k
                    End With
                End If
            End If
        End If

        ' Same condition as the pass above, so for the maximum-profile choice the save, reload and
        ' restore run a second time, starting from the checks the first pass put back, and the
        ' form is then marked dirty.
        If cmb_ProfileMaxMin.SelectedIndex = GlobalDeclarations.olMaxProfile Then
            Dim TempList As Boolean(), WkspTempGroups As Boolean()
            If Not LoadFlag Then

                ReDim TempList(GlobalDeclarations.MaxPipeIndex)
                With chklst_ProfilePipes
                    For i = 0 To .Items.Count - 1
                        Try
                            If TempList.Length > chklst_ProfilePipes.Items(i).Value Then TempList(chklst_ProfilePipes.Items(i).Value) = .GetItemChecked(i)
                        Catch ex As Exception
                            'ignore errors
                        End Try
                    Next i
                End With

                If ComponentData.WkspGroups.NumGroups > 0 Then
                    ReDim WkspTempGroups(ComponentData.WkspGroups.NumGroups)
                    With GRD_ProfilePipes
                        For j = 1 To .Rows - 1
                            If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                WkspTempGroups(.RowData(j)) = True
                            End If
                        Next j
                    End With
                End If
            End If

            Dim gridUpdated As Boolean = False

            ' The reload rules here match the first pass: pipe path type reloads on animated
            ' output without all stations or on an empty list, other types only on the former.
            If cmb_ProfilePathType.SelectedIndex = GlobalDeclarations.olPipePath Then
                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Or _
                    chklst_ProfilePipes.Items.Count = 0 Then
                    Call LoadPipesIntoList(chklst_ProfilePipes, True, True, False, pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    gridUpdated = True
                End If

            Else

                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Then
                    Call LoadPipesIntoList(chklst_ProfilePipes, False, True, True, pipeListLoadType.All, -1)
                    SetupProfileGrid()
                    gridUpdated = True
                End If
            End If

            'Bring it back the way it was.
            If Not LoadFlag And gridUpdated Then
                With chklst_ProfilePipes
                    For i = 1 To GlobalDeclarations.MaxPipeIndex
                        If TempList(i) = True Then
                            j = chklst_ProfilePipes.RENVEVIAListGetIndex(i)
                            If j >= 0 Then
                                .SetItemChecked(j, True)
                            End If
                        End If
                    Next i
                End With

                If ComponentData.WkspGroups.NumGroups > 0 Then
                    With GRD_ProfilePipes
                        For k As Integer = 1 To ComponentData.WkspGroups.NumGroups
                            If WkspTempGroups(k) = True Then
                                For j = 1 To .Rows - 1
                                    If .RowData(j) = k Then .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                Next j
                            End If
                        Next k
                    End With
                End If
            End If
            ' Marks unsaved changes once the maximum-profile passes are done.
            DirtySet = True
        End If

        ' Pass for indices 1 and 3, tested by literal number; if olMaxProfile equals one of them,
        ' this pass runs in addition to the two above.
        If cmb_ProfileMaxMin.SelectedIndex = 1 Or cmb_ProfileMaxMin.SelectedIndex = 3 Then
            Dim TempList As Boolean(), WkspTempGroups As Boolean()
            If Not LoadFlag Then
                ' Allocated only when not loading, matching the guard on the restore below.
                ReDim TempList(GlobalDeclarations.MaxPipeIndex)
                With chklst_ProfilePipes
                    For i = 0 To .Items.Count - 1
                        Try
                            ' Here Value goes through PipeIndexFromTag before indexing and there
                            ' is no Length check; an out-of-range index or conversion error lands
                            ' in the empty Catch and that item is simply not recorded.
                            TempList(PipeIndexFromTag(chklst_ProfilePipes.Items(i).Value)) = .GetItemChecked(i)
                        Catch ex As Exception
                        End Try
                    Next i
                End With

                If ComponentData.WkspGroups.NumGroups > 0 Then
                    ReDim WkspTempGroups(ComponentData.WkspGroups.NumGroups)
                    With GRD_ProfilePipes
                        For j = 1 To .Rows - 1
                            If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                WkspTempGroups(.RowData(j)) = True
                            End If
                        Next j
                    End With
                End If
            End If

            Dim gridUpdated As Boolean = False
            ' Path type 0 is tested by number here; the reload rules are the same as in the passes
            ' above.
            If cmb_ProfilePathType.SelectedIndex = 0 Then
                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Or chklst_ProfilePipes.Items.Count = 0 Then
                    Call LoadPipesIntoList(Me.chklst_ProfilePipes, True, True, False, pipeListLoadType.All, -1)
                    Call SetupProfileGrid()
                    gridUpdated = True
                End If
            Else
                If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Then
                    Call LoadPipesIntoList(Me.chklst_ProfilePipes, False, True, True, pipeListLoadType.All, -1)
                    Call SetupProfileGrid()
                    gridUpdated = True
                End If
            End If

            'Bring it back the way it was.
            If Not LoadFlag And gridUpdated Then

                ' Restores list checks by pipe number exactly as in the first pass, skipping pipes
                ' whose list index comes back negative.
                With chklst_ProfilePipes
                    For i = 1 To GlobalDeclarations.MaxPipeIndex
                        If TempList(i) = True Then
                            j = chklst_ProfilePipes.RENVEVIAListGetIndex(i)
                            If j >= 0 Then
                                .SetItemChecked(j, True)
                            End If
                        End If
                    Next i
                End With

                If ComponentData.WkspGroups.NumGroups > 0 Then
                    With GRD_ProfilePipes
                        For k As Integer = 1 To ComponentData.WkspGroups.NumGroups
                            If WkspTempGroups(k) = True Then
                                For j = 1 To .Rows - 1
                                    If .RowData(j) = k Then .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                Next j
                            End If
                        Next k
                    End With
                End If
            End If
            ' Marks unsaved changes after this pass.
            DirtySet = True
        End If

        ' ValidateMe runs for every index, including ones that match none of the passes.
        ValidateMe()

    End Sub


    ''' <summary>
    ''' When the steady-state box becomes checked, keeps the pipe and group selections across the
    ''' same conditional reload as the max/min handler, then tags the box with the steady-state
    ''' parameter value and marks the form dirty.
    ''' </summary>
    Private Sub OPT_ParameterProfile_SteadyState_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Unchecking the box leaves the selections, Tag and DirtySet untouched.
        If chk_ProfileSteadyState.Checked = False Then Exit Sub

        Dim i As Integer, j As Integer
        Dim TempList As Boolean(), WkspTempGroups As Boolean()

        If Not LoadFlag Then

            ' As in the max/min handler, the saved arrays exist only when LoadFlag is False, and
            ' the restore is guarded the same way.
            ReDim TempList(GlobalDeclarations.MaxPipeIndex)
            With chklst_ProfilePipes
                For i = 0 To .Items.Count - 1
                    Try
                        ' Value is used directly as the index with no Length check; an
                        ' out-of-range or unconvertible value raises an error that the Catch
                        ' swallows, so that item is not remembered.
                        TempList(chklst_ProfilePipes.Items(i).Value) = .GetItemChecked(i)
                    Catch ex As Exception
                        'ignore errors
                    End Try
                Next i
            End With

            If ComponentData.WkspGroups.NumGroups > 0 Then
                ReDim WkspTempGroups(ComponentData.WkspGroups.NumGroups)
                With GRD_ProfilePipes
                    For j = 1 To .Rows - 1
                        If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                            WkspTempGroups(.RowData(j)) = True
                        End If
                    Next j
                End With
            End If
        End If

        Dim gridUpdated As Boolean = False
        ' Path type 0 reloads on animated output without all stations or on an empty list; other
        ' types only on the former.
        If cmb_ProfilePathType.SelectedIndex = 0 Then
            If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Or _
                chklst_ProfilePipes.Items.Count = 0 Then
                Call LoadPipesIntoList(chklst_ProfilePipes, True, True, False, pipeListLoadType.All, -1)
                SetupProfileGrid()
                gridUpdated = True
            End If

        Else

            If (Opt_ProfileAnimateOutput.Checked = True And AllStationsInOutput = False) Then
                Call LoadPipesIntoList(chklst_ProfilePipes, False, True, True, pipeListLoadType.All, -1)
                SetupProfileGrid()
                gridUpdated = True
            End If
        End If
        'Bring it back the way it was.
        If Not LoadFlag And gridUpdated Then

            ' Puts back checks only when a reload happened, using the same pipe-number lookup as
            ' the max/min handler.
            With chklst_ProfilePipes
                For i = 1 To GlobalDeclarations.MaxPipeIndex
                    If TempList(i) = True Then
                        j = chklst_ProfilePipes.RENVEVIAListGetIndex(i)
                        If j >= 0 Then
                            .SetItemChecked(j, True)
                        End If
                    End If
                Next i
            End With

            If ComponentData.WkspGroups.NumGroups > 0 Then
                With GRD_ProfilePipes
                    For k As Integer = 1 To ComponentData.WkspGroups.NumGroups
                        If WkspTempGroups(k) = True Then
                            For j = 1 To .Rows - 1
                                If .RowData(j) = k Then .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, 0, j, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            Next j
                        End If
                    Next k
                End With
            End If
        End If

        ' The Tag is set whether or not a reload happened.
        chk_ProfileSteadyState.Tag = paramValEnum.paramValSteadyState
        DirtySet = True

    End Sub
#End Region

#Region "Profile SELECTION LISTs"

    ''' <summary>
    ''' The select buttons share one pattern: while the form is not yet dirty, the current selection
    ''' is stored, the change applied, and the result compared with the stored copy, so DirtySet
    ''' becomes True only if something actually changed. Once DirtySet is True the store and compare
    ''' are skipped.
    ''' </summary>
    Private Sub BTN_SelectListProfile_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfilePipesSelectList_All.Click

        Select Case cmb_ProfilePathType.SelectedIndex
            ' Path type 0 works on the pipe check list, type 1 on the group grid; any other type
            ' changes nothing but still validates.
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
                SelectList(SelectType.pipe_SelectAll, chklst_ProfilePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                ' With only the header row there is nothing to select, and this early exit also
                ' skips ValidateMe.
                If Not GRD_ProfilePipes.Rows > 1 Then Exit Sub
                If Not DirtySet Then StoreGridSelections(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_ProfilePipes
                    ' One range call over rows 1 to Rows - 1 of column 0 checks every data row and
                    ' leaves the header alone.
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, 0, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                End With
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select

        ValidateMe()

    End Sub

    Private Sub BTN_SelectListProfile_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfilePipesSelectList_Invert.Click

        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
                SelectList(SelectType.pipe_SelectInvert, chklst_ProfilePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                If Not GRD_ProfilePipes.Rows > 1 Then Exit Sub
                If Not DirtySet Then StoreGridSelections(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_ProfilePipes
                    ' Each row is flipped on its own: checked rows become unchecked, and any row
                    ' not checked, whatever its state, becomes checked.
                    For i As Integer = 1 To .Rows - 1
                        If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 0, i, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 0, i, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                        Else
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 0, i, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                        End If
                    Next i
                End With
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
        ValidateMe()

    End Sub

    Private Sub BTN_SelectListProfile_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfilePipesSelectList_None.Click


        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
                SelectList(SelectType.pipe_SelectNone, chklst_ProfilePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                If Not GRD_ProfilePipes.Rows > 1 Then Exit Sub
                If Not DirtySet Then StoreGridSelections(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_ProfilePipes
                    ' One range call unchecks every data row in column 0.
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, 0, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                End With
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
        ValidateMe()

    End Sub

    Private Sub BTN_SelectListProfile_Special_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfilePipesSelectList_Special.Click

        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
                ' List selection is delegated to SelectList; in grid mode this handler changes no
                ' cells, only the store and compare run.
                SelectList(SelectType.pipe_SelectSpecial, chklst_ProfilePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                If Not GRD_ProfilePipes.Rows > 1 Then Exit Sub
                If Not DirtySet Then StoreGridSelections(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
        ValidateMe()

    End Sub

    Private Sub BTN_SelectListProfile_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProfilePipesSelectList_Workspace.Click

        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
                ' List selection is delegated to SelectList with the workspace-checked selection
                ' type; in grid mode no cells are changed.
                SelectList(SelectType.pipe_SelectWkspChecked, chklst_ProfilePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_ProfilePipes, NumSelectedObjects, SelectedObjects)
            Case 1
                If Not GRD_ProfilePipes.Rows > 1 Then Exit Sub
                If Not DirtySet Then StoreGridSelections(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_ProfilePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
        ValidateMe()

    End Sub


#End Region

#Region "Gradeline Routines"

    ''' <summary>
    ''' Switches the gradeline pipe picker between the group grid (index 1) and the pipe list (index
    ''' 0), hiding the Workspace and Special buttons for the grid; either choice marks the form
    ''' dirty, and ValidateMe always runs.
    ''' </summary>
    Private Sub cmb_GradelinePathType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_GradelinePathType.SelectedIndexChanged

        If Me.cmb_GradelinePathType.SelectedIndex = 1 Then
            GRD_GradelinePipes.Visible = True
            chklst_GradelinePipes.Visible = False
            btn_GradelineSelectList_Workspace.Visible = False
            btn_GradelineSelectList_Special.Visible = False
            ' Design alerts are cleared whenever the grid is chosen; the box's Enabled state is
            ' not changed here.
            chk_GradelineDesignAlerts.CheckState = CheckState.Unchecked
            ' The grid is rebuilt only when the workspace groups have changed, so an unchanged
            ' grid keeps its existing checks.
            If ComponentData.WkspGroups.Changed Then SetupGradelineGrid(False)
            DirtySet = True
        End If

        If Me.cmb_GradelinePathType.SelectedIndex = 0 Then
            GRD_GradelinePipes.Visible = False
            chklst_GradelinePipes.Visible = True
            btn_GradelineSelectList_Workspace.Visible = True
            btn_GradelineSelectList_Special.Visible = True
            ' Design alerts can be enabled only for the two transient analysis types; for any
            ' other type the box is just unchecked, and its Enabled state is left as it was.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                chk_GradelineDesignAlerts.Enabled = True
            Else
                chk_GradelineDesignAlerts.CheckState = CheckState.Unchecked
            End If
            DirtySet = True
        End If

        ValidateMe()


    End Sub
#End Region

End Class
