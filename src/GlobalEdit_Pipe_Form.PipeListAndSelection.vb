Option Compare Text

Imports System.Diagnostics.Eventing.Reader
Imports System.Security
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports DevExpress.Utils.Extensions
Imports Northwoods.Go

Partial Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

    Private Sub GRD_SpecificPipeChanges_ComboCloseUp(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificPipeChanges.ComboCloseUp

        With GRD_SpecificPipeChanges

            ' When the pick equals the current text, nothing is stored, but the grid is still
            ' resized at EventExitSub.
            If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then GoTo EventExitSub

            Dim str = .EditText
            ' The cell text is committed first because every branch below reads flexcpText, not
            ' EditText.
            .TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText

            ' The cell's flexcpData tells which combo the cell holds. A value not listed below
            ' stores no text.
            Dim GEComboType = .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)

            If GEComboType = geEditGridComboBoxesEnum.gePipeInitialFlowCombo Then
                gePipeInitialFlowComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeShowOnWorkspaceCombo Then
                gePipeShowOnWorkspaceComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeNotesCombo Then
                gePipeNotesComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeDesignLimitsCombo Then
                gePipeDesignLimitsComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeLossesCombo Then
                gePipeLossesComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeConstraintsCombo Then
                gePipeConstraintsComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo Then
                gePipeHTFluidInternalComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTPipeWallCombo Then
                gePipeHTPipeWallComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTExternalCombo Then
                gePipeHTExternalComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTExternalBuriedCombo Then
                gePipeHTExternalComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTInsulation1Combo Then
                gePipeHTInsulation1ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTInsulation2Combo Then
                gePipeHTInsulation2ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeHTInsulation3Combo Then
                gePipeHTInsulation3ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            ElseIf GEComboType = geEditGridComboBoxesEnum.gePipeCostDBCombo Then
                gePipeCostDBComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
            Else

            End If

        EventExitSub:

            ' Column 1 and columns 3 to the last are resized; column 2 keeps the width set in
            ' SetupEditGrid.
            .AutoSize(1, 1)
            .AutoSize(3, .Cols - 1)
            .Refresh()

        End With

    End Sub

    Private Sub GRD_SpecificPipeChanges_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_SpecificPipeChanges.DoubleClick

        Dim i As Integer
        With GRD_SpecificPipeChanges

            i = .Row

            ' A double click opens or closes the outline node at the cursor row.
            If .IsCollapsed(i) Then
                .IsCollapsed(i) = False
            Else
                .IsCollapsed(i) = True
            End If

        End With

    End Sub

    Private Sub LST_Pipes_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LST_Pipes.MouseUp
        ' Step four is checked after every mouse release on the list, so clicks that change checks
        ' are caught.
        CheckForStepFour()
    End Sub
    Private Sub LST_Pipes_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles LST_Pipes.SelectedIndexChanged
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")


    End Sub

    Private Sub LoadPipesIntoListAndSelect()
        Dim iArray() As Integer, TotalList As Integer, LoadAll As Boolean, SelectIndex As Integer


        ' In EXE mode errors are skipped and execution continues with the next statement;
        ' otherwise they are raised.
        If EXE_Mode Then
            On Error Resume Next
        End If

        'If there are no effective pipes, exit
        If MaxPipeIndex = 0 Then Exit Sub

        ' The count is taken before the reload because the saved check states are mapped back
        ' against the old list size.
        TotalList = LST_Pipes.RENVEVIAList.Count
        ReDim iArray(1)

        'Save the state of the list 
        SaveItemsInListToArray(LST_Pipes, iArray, False)


        'Load ALL the pipes into the list
        LoadAll = False
        ' The reload replaces the list contents, so the check states must be saved before this
        ' call.
        LoadPipesIntoList(LST_Pipes, True, False, False, pipeListLoadType.All)


        'Select those pipes that were saved as selected
        SelectItemsInListFromArray(LST_Pipes, iArray, TotalList, False)


        'Now unselect all the pipes in the list
        'NOTE: This MUST be done this way to insure the .SelectIndex of each item is false
        '      Yes the .SelectedIndex of each item in LST_Juns could still be true even though 
        '      it's checked box could be false.
        LST_Pipes.SelectedItems.Clear()

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex)
        '... and we are done

    End Sub

    Private Sub BTN_OpenSpecWindow_Click1(sender As Object, e As EventArgs) Handles BTN_OpenSpecWindow.Click
        Dim i As Integer
        i = 0
        ' Index 0 is the template pipe. A fresh object means values from an earlier template are
        ' not carried into the spec window, which edits index 0.
        PipeObj(0) = Nothing
        PipeObj(0) = New Pipe_Cls

        Dim xref As Single, yref As Single
        xref = -1
        yref = -1


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim PipeForm As New Pipe_Form
        PipeForm.FormUsage = specwinUsageEnum.specwinUsageGlobalEdit
        PipeForm.CurrentPipeIndex = 0
        Dim Result = PipeForm.ShowDialog(Me)
        PipeForm.Dispose()
        ' On cancel the grid and directions stay as they were, but PipeObj(0) has already been
        ' replaced by a blank pipe.
        If Result <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        'below required to re-load the dialog
        Directions_SetupForNextStep(3)
        SetupEditGrid()

    End Sub

    Private Sub SetupEditGrid()
        Dim UseIsOpenPipesVariables As Boolean
        UseIsOpenPipesVariables = False

        'below required to re-load the dialog
        BTN_SelectData_All.Enabled = True
        BTN_SelectData_None.Enabled = True
        BTN_SelectData_Invert.Enabled = True
        LBL_Parameters.Enabled = True
        BTN_ApplyChanges.Enabled = True

        OPT_ShowGEParams_All.Enabled = True
        OPT_ShowGEParams_Selected.Enabled = True
        OPT_ShowGEParams_CollapseAll.Enabled = True
        ' Checking All raises its CheckedChanged handler, which expands every row, but only when
        ' it was not already checked.
        OPT_ShowGEParams_All.Checked = True

        BTN_SelectData_All.Visible = True
        BTN_SelectData_None.Visible = True
        BTN_SelectData_Invert.Visible = True
        LBL_Parameters.Visible = True


        'This puts data from the pipe selected in the drop down into the zero object
        'This Pipe will be used a base template for the rest of the process
        If OPT_PipeTypes_Existing.Checked = True Then
            ' A value of 0 or less means no existing pipe is picked. PipeObj(0) then keeps what it
            ' already holds.
            If CMB_ExistingPipes.RENVEVIAListSelectedValue > 0 Then
                PipeObj(0).CopyMeFrom(PipeObj(CMB_ExistingPipes.RENVEVIAListSelectedValue), CopyObjectTypeEnum.CopyObjectTypeDesignTypical)
            End If
        End If

        Dim Result As Boolean = PipeObj(0).FillEditGrid(GRD_SpecificPipeChanges)

        With GRD_SpecificPipeChanges
            .ShowButtons = ShowButtonsEnum.Always
            .MergeCells = MergeSettings.flexMergeRestrictColumns Or MergeSettings.flexMergeSpill
            .GridLines = GridStyleSettings.flexGridFlatHorz

            ' Column 0 holds only the outline symbols, so it gets a fixed narrow width.
            .OutlineCol = 0
            .OutlineBar = OutlineBarSettings.flexOutlineBarSymbols
            .ColWidth(0) = 20

            ' The third argument is extra space added to the measured width.
            .AutoSizeCols(1, 1, 10)

            .AutoSizeCols(2, 2, 20)
            .AutoSizeCols(3, .Cols - 1, 5)

        End With

        OPT_ShowGEParams_All.Visible = True
        OPT_ShowGEParams_Selected.Visible = True
        OPT_ShowGEParams_CollapseAll.Visible = True

        GRD_SpecificPipeChanges.Visible = True
        GRD_SpecificPipeChanges.ColAlignment(3) = AlignmentSettings.flexAlignLeftCenter
        GRD_SpecificPipeChanges.ColAlignment(4) = AlignmentSettings.flexAlignLeftCenter
        ' The cursor moves back to the top-left cell.
        GRD_SpecificPipeChanges.Select(0, 0)

    End Sub

    Private Sub BTN_Select_All_Click(sender As Object, e As EventArgs) Handles BTN_Select_All.Click
        ' ListSelect mode -1 selects all. Modes 1, 0 and 2 are used by Invert, None and Workspace.
        ListSelect(-1, LST_Pipes, True)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")
        CheckForStepFour()

    End Sub
    Private Sub BTN_Select_Invert_Click(sender As Object, e As EventArgs) Handles BTN_Select_Invert.Click
        ListSelect(1, LST_Pipes, True)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")
        CheckForStepFour()

    End Sub

    Private Sub BTN_Select_None_Click(sender As Object, e As EventArgs) Handles BTN_Select_None.Click
        ListSelect(0, LST_Pipes, True)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")
        CheckForStepFour()
    End Sub

    Private Sub BTN_Select_Special_Click(sender As Object, e As EventArgs) Handles BTN_Select_Special.Click
        Dim psArray As Integer
        Dim psIndex As Integer
        Dim ii As Integer

        Cursor.Current = Cursors.WaitCursor
        Dim SelectSpecial As New SelectSpecial_Form(False)
        With SelectSpecial

            .AllowOnlyObjType = ObjectTypeEnum.PipeType

            'Check the appropriate pipe in the SelectPipe window based on the List_Pipe item.
            For ii = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                psArray = .LST_ShowPipes.RENVEVIAList(ii).Value
                psIndex = LST_Pipes.RENVEVIAListGetIndex(psArray)
                ' A pipe this list does not show (psIndex below 0) stays unchecked.
                If psIndex >= 0 AndAlso LST_Pipes.GetItemChecked(psIndex) = True Then
                    .LST_ShowPipes.SetItemChecked(ii, True)
                End If

            Next

            'Open the Select Pipe window
            Cursor.Current = Cursors.Default
            SelectSpecial.ShowDialog(Me)
            ' A cancelled selection leaves the checks in LST_Pipes unchanged.
            If FormWasCancelled(SelectSpecial) = True Then
                SelectSpecial.Dispose()
                Exit Sub
            End If


            'Reload the check boxes in the List_Pipe based on the user action in the SelectPipe window.
            LST_Pipes.Visible = False
            For ii = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                psArray = .LST_ShowPipes.RENVEVIAList(ii).Value
                psIndex = LST_Pipes.RENVEVIAListGetIndex(psArray)
                ' A pipe this list does not show (psIndex below 0) is passed over.
                If psIndex < 0 Then
                ElseIf .LST_ShowPipes.GetItemChecked(ii) = True Then
                    LST_Pipes.SetItemChecked(psIndex, True)
                Else
                    LST_Pipes.SetItemChecked(psIndex, False)
                End If
            Next
            ' The highlight is cleared so that the selected state matches the check boxes, as in
            ' LoadPipesIntoListAndSelect.
            LST_Pipes.SelectedItems.Clear()

            LST_Pipes.Visible = True

        End With
        SelectSpecial.Dispose()

        'Update the number of items description
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")
        CheckForStepFour()

    End Sub
    Private Sub BTN_SelectData_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectData_All.Click

        ' LoadFlag is held True only while GridSelect changes the checks. It is cleared before
        ' step four is checked.
        LoadFlag = True
        GridSelect(-1, GRD_SpecificPipeChanges, True)
        GRD_SpecificPipeChanges.Visible = True
        LoadFlag = False
        CheckForStepFour()

    End Sub
    Private Sub BTN_SelectData_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectData_Invert.Click

        LoadFlag = True
        GridSelect(1, GRD_SpecificPipeChanges, True)
        GRD_SpecificPipeChanges.Visible = True
        LoadFlag = False
        CheckForStepFour()

    End Sub

    Private Sub BTN_SelectData_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectData_None.Click

        LoadFlag = True
        GridSelect(0, GRD_SpecificPipeChanges, True)
        GRD_SpecificPipeChanges.Visible = True
        LoadFlag = False
        CheckForStepFour()

    End Sub

    Private Sub OPT_DisplayPipes_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DisplayPipes_All.CheckedChanged
        ' Both option handlers fire when the choice changes, and only the one now checked does
        ' work. Step four is checked here in either case.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The flag covers only the list reload. It is cleared before step four is checked.
        LoadFlag = True 'prevents a circular LST_Pipe_SelectedIndexChanged event and a bad JctObj index in that sub.
        If OPT_DisplayPipes_All.Checked Then

            'Add unchecked pipe objects into the list box
            LoadPipesIntoListAndSelect()

            'This code un-highlights what ever object is currently highlighted so the
            'tank object state will not be drawn incorrectly (selected but displays as not selected)
            'For cases of user making a selection, then showing all and then selecting a different object
            LST_Pipes.SelectedIndex = -1

            'Label count always updated when the list changes
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex)

        End If
        LoadFlag = False 'Set LoadFlag back to enable events 
        CheckForStepFour()

    End Sub

    Private Sub OPT_DisplayPipes_Selected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DisplayPipes_Selected.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' This handler leaves LoadFlag alone and does not check step four.
        If OPT_DisplayPipes_Selected.Checked Then
            'Show only selected items in the list (nothing will be selected when the list first loads by default)
            RemoveListBoxUnselectedItems(LST_Pipes)

            'This code un-highlights what ever object is currently highlighted so the
            'tank object state will not be drawn incorrectly (selected but displays as not selected)
            'For cases of user making a selection, then showing all and then selecting a different object
            LST_Pipes.SelectedIndex = -1

            'Label count always updated when the list changes
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex)

        End If


    End Sub

    Private Sub OPT_ShowGEParams_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowGEParams_All.CheckedChanged
        Dim kk As Integer
        With GRD_SpecificPipeChanges
            ' Row 0 is never expanded or collapsed here.
            For kk = 1 To .Rows - 1
                .RowHidden(kk) = False
                .IsCollapsed(kk) = False
            Next
        End With

    End Sub

    Private Sub OPT_ShowGEParams_CollapseAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowGEParams_CollapseAll.CheckedChanged
        Dim kk As Integer
        With GRD_SpecificPipeChanges
            For kk = 1 To .Rows - 1
                .IsCollapsed(kk) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rows are walked in groups. An unchecked row whose RowData is 0, or the last row, closes the
    ''' group that began after the previous close. Example: rows 1 to 4 with only row 3 checked,
    ''' then unchecked row 5 with RowData 0: rows 1, 2 and 4 are hidden, row 3 is shown, and the
    ''' next group starts at row 6.
    ''' </summary>
    Private Sub OPT_ShowGEParams_Selected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowGEParams_Selected.CheckedChanged
        Dim i As Integer, j As Integer, StartRowCollapse As Integer, EndRowCollapse As Integer
        Dim ObjectHasChecked As Boolean, IsChecked As Boolean

        With GRD_SpecificPipeChanges

            ObjectHasChecked = False

            StartRowCollapse = 1

            For i = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, i, 1, i, 1) = CellCheckedSettings.flexChecked Then
                    IsChecked = True
                    If i = .Rows - 1 Then
                        EndRowCollapse = i
                        ObjectHasChecked = True
                    End If
                ElseIf .RowData(i) = 0 Or i = .Rows - 1 Then
                    If i = .Rows - 1 Then
                        EndRowCollapse = i
                    Else
                        EndRowCollapse = i - 1
                    End If
                    ObjectHasChecked = True
                End If

                If ObjectHasChecked = True Then
                    If IsChecked = True Then
                        'expand the hidden rows
                        For j = StartRowCollapse To EndRowCollapse
                            If .Cell(CellPropertySettings.flexcpChecked, j, 1, j, 1) = CellCheckedSettings.flexUnchecked Then
                                .RowHidden(j) = True
                            Else
                                .RowHidden(j) = False
                            End If
                        Next
                    Else
                        ' A group with no checked row is folded at its first row instead of hiding
                        ' rows one by one.
                        .IsCollapsed(StartRowCollapse) = True
                    End If
                    'Display just the checked parameters
                    StartRowCollapse = i + 1
                    ObjectHasChecked = False
                    IsChecked = False
                End If
            Next i

        End With

    End Sub

    Private Sub BTN_Select_Workspace_Click(sender As Object, e As EventArgs) Handles BTN_Select_Workspace.Click
        ListSelect(2, LST_Pipes, True)
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")
    End Sub

    Private Sub GRD_SpecificPipeChanges_MouseClick(sender As Object, e As MouseEventArgs) Handles GRD_SpecificPipeChanges.MouseClick
        ' Step four is checked after each grid click because a click may change a parameter check.
        GridClickCheck(GRD_SpecificPipeChanges)
        CheckForStepFour()
    End Sub


    Private Sub UpdateAppliedPipes()
        ' Setting Rows to 0 empties the grid. Only SetupEditGrid fills it again.
        GRD_SpecificPipeChanges.Rows = 0
        GRD_SpecificPipeChanges.Visible = False

        BTN_SelectData_All.Visible = False
        BTN_SelectData_Invert.Visible = False
        BTN_SelectData_None.Visible = False
        OPT_ShowGEParams_All.Visible = False
        OPT_ShowGEParams_Selected.Visible = False
        OPT_ShowGEParams_CollapseAll.Visible = False
        LBL_Parameters.Visible = False

        LBL_GridHidden_Template.Visible = True
        BTN_OpenSpecWindow.Enabled = True

        ' Apply stays off until SetupEditGrid rebuilds the grid and turns it back on.
        BTN_ApplyChanges.Enabled = False

        'turn on open spec data button and copy data button
        If OPT_PipeTypes_New.Checked = True Then
            BTN_OpenSpecWindow.Text = "Select &Pipe Data..." 'set this just in case the user has not learned how to use the specwin
            LBL_GridHidden_Template.Text = "Click 'Select Pipe Data...' to Specify Parameters"
            BTN_OpenSpecWindow.Enabled = True
            LBL_GridHidden_Template.Visible = True

            LBL_GridHidden_Existing.Visible = False
            LBL_ExistingInfo.Visible = False
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")


        ElseIf OPT_PipeTypes_Existing.Checked = True Then
            ' In existing mode the template is rebuilt from the chosen pipe's design data. With no
            ' pipe chosen it stays blank, and the info label is left as it was.
            PipeObj(0) = Nothing
            PipeObj(0) = New Pipe_Cls

            'This puts data from the pipe selected in the drop down into the zero object
            'This Pipe will be used a base template for the rest of the process
            If OPT_PipeTypes_Existing.Checked = True Then
                If CMB_ExistingPipes.RENVEVIAListSelectedValue > 0 Then
                    PipeObj(0).CopyMeFrom(PipeObj(CMB_ExistingPipes.RENVEVIAListSelectedValue), CopyObjectTypeEnum.CopyObjectTypeDesignTypical)

                    LBL_ExistingInfo.Visible = True
                    LBL_ExistingInfo.Text = "Data Copied From Pipe " + CMB_ExistingPipes.RENVEVIAListSelectedNameText

                End If

            End If


            ' In existing mode the template comes only from the chosen pipe, so the spec window is
            ' turned off.
            BTN_OpenSpecWindow.Enabled = False
            LBL_GridHidden_Template.Visible = False
            LBL_GridHidden_Existing.Visible = True
            LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_Pipes, MaxPipeIndex, "Selected:")

        End If

    End Sub

#Region "Flyout Directions"

    Private Sub BTN_Directions_Click(sender As Object, e As EventArgs) Handles BTN_Directions.Click
        'Toggle the flyout window on and off. DO NOT MOVE THIS!
        If FLY_Directions.IsPopupOpen = True Then
            FLY_Directions.HidePopup(True)
        Else
            FLY_Directions.ShowPopup()
        End If

        ' The directions are set to the current StepNumber on every toggle, whether the panel
        ' opens or closes.
        Directions_SetupForNextStep(StepNumber)
    End Sub
#End Region


End Class
