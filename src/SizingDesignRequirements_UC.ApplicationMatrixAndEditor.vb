' Drives two grids of the sizing design-requirements control: an application matrix,
' GRD_DesignReqApplication, whose header rows (RowData 0) group child rows with checkbox cells,
' and a requirements grid, GRD_DesignRequirements, edited through a drop-down combo. The helper
' functions find the header above or below a row by scanning for RowData 0, and they treat rows
' labelled "*Dependent Design Case" specially. SetParentRowCheckbox uses the same scan to sum up
' child checkboxes into a parent's tri-state value. The three display handlers expand, filter or
' collapse matrix rows and then refresh the shown-count label. When the combo list closes, the
' pick is written into the active object type's constraint collection for the cell at FilledRow
' and FilledCol, which must already be set, and then headers, checkboxes, colours and the save
' flag are refreshed.
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#End Region

#Region " Design Requirements Application Matrix Control "

    ''' <summary>
    ''' Walks upward from the row just above iChildRow to the nearest header row, meaning one whose
    ''' RowData is 0; a row of 0 or less gives -1 at once. For ParentRowDDC the nearest header must
    ''' be the dependent design case label row, otherwise -1 comes back. Example: headers at rows 3
    ''' and 7, with row 7 being the DDC label, and iChildRow 9: DDC gives 7, CSG passes over 7 and
    ''' gives 3.
    ''' </summary>
    Private Function GetSectionParentRowIndex(ByVal iChildRow As Integer, ByVal ParentRowType As ApplyGridParentRowTypeEnum) As Integer
        ' returns a 0-based index
        If Not (iChildRow > 0) Then
            Return -1
        Else
            ' The scan reaches row 0, so a header there can be returned; -1 after the loop means
            ' no qualifying header lies above.
            For i = (iChildRow - 1) To 0 Step -1
                ' For ParentRowCSG a "*Dependent Design Case" row is passed over. For the other
                ' types any header row counts, including that row.
                If GRD_DesignReqApplication.RowData(i) = 0 And
                        (ParentRowType <> ApplyGridParentRowTypeEnum.ParentRowCSG Or
                        (GRD_DesignReqApplication.TextMatrix(i, 0) <> "         *Dependent Design Case")) Then
                    ' Only the first header met decides the DDC case; the scan does not go further
                    ' up past a non-DDC header.
                    If ParentRowType = ApplyGridParentRowTypeEnum.ParentRowDDC And
                            (GRD_DesignReqApplication.TextMatrix(i, 0) <> "         *Dependent Design Case") Then
                        Return -1
                    Else
                        Return i
                    End If
                End If
            Next
        End If
        Return -1
    End Function


    ''' <summary>
    ''' No return type is declared, so the function returns Object holding the Integer. It gives -1
    ''' unless iRow is positive and pipes are the active type. Scanning down from iRow+1, a
    ''' ParentRowPipe search stops at any header row, and any other type stops only at a DDC label
    ''' row. If nothing matches, the last row index comes back, so with 12 rows and no later header
    ''' the answer is 11.
    ''' </summary>
    Private Function GetNextSectionRowIndex(ByVal iRow As Integer, ByVal ParentRowType As ApplyGridParentRowTypeEnum)
        ' returns a 0-based index
        If iRow <= 0 Or ActiveDesignReqObjType <> constraintTypeEnum.constraintPipes Then
            Return -1
        Else
            For i = (iRow + 1) To GRD_DesignReqApplication.Rows - 1
                If GRD_DesignReqApplication.RowData(i) = 0 And
                        (ParentRowType = ApplyGridParentRowTypeEnum.ParentRowPipe Or
                        (GRD_DesignReqApplication.TextMatrix(i, 0) = "         *Dependent Design Case")) Then
                    Return i
                End If
            Next
        End If
        Return GRD_DesignReqApplication.Rows - 1
    End Function

    ''' <summary>
    ''' The children are the rows after iParentRow up to the next header that is not a DDC label, or
    ''' up to the grid end. DDC label rows are stepped over, so rows under a nested DDC header still
    ''' count toward this parent.
    ''' </summary>
    Private Sub SetParentRowCheckbox(ByVal iParentRow As Integer, ByVal iCol As Integer)

        ' used when clicking a checkbox on one of the component rows
        ' this sub the checks the status of the children and sets the parent appropriately

        Dim bAllChecked As Boolean = True
        ' bAllChecked starts True, so a parent with no child rows lands in the every-child-checked
        ' case below.
        Dim bOneChecked As Boolean = False
        With GRD_DesignReqApplication

            For i = (iParentRow + 1) To .Rows - 1
                If .RowData(i) = 0 And .TextMatrix(i, 0) <> "         *Dependent Design Case" Then
                    Exit For
                End If
                If .TextMatrix(i, 0) = "         *Dependent Design Case" Then
                    Continue For
                End If
                If .Cell(CellPropertySettings.flexcpChecked, i, iCol) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    bOneChecked = True
                Else
                    bAllChecked = False
                End If
            Next

            ' Each of the three outcomes gets its own tri-state constant: every child checked, at
            ' least one checked, none checked.
            If bAllChecked Then
                .Cell(CellPropertySettings.flexcpChecked, iParentRow, iCol) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexTSUnchecked
            ElseIf bOneChecked Then
                .Cell(CellPropertySettings.flexcpChecked, iParentRow, iCol) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexTSChecked
            Else
                .Cell(CellPropertySettings.flexcpChecked, iParentRow, iCol) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexTSGrayed
            End If

        End With

    End Sub

    ''' <summary>
    ''' Unhides and expands the matrix rows for the active object type, then refreshes the count
    ''' label.
    ''' </summary>
    Private Sub OPT_DisplayDRApplication_All_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles OPT_DisplayDRApplication_All.Click
        With GRD_DesignReqApplication
            Select Case ActiveDesignReqObjType
                Case constraintTypeEnum.constraintPipes
                    ' Row 0 is left alone; rows are read from 1.
                    For i As Integer = 1 To .Rows - 1
                        If CommonControls.GetGridCellDataString(GRD_DesignReqApplication, i, 0) <> "No Pipe" Then
                            .IsCollapsed(i) = False
                            .RowHidden(i) = False
                        Else
                            ' Bumping the counter inside the For makes the loop step past the row
                            ' after a "No Pipe" row as well, so that row keeps its hidden and
                            ' collapsed state.
                            i += 1
                        End If
                    Next
                    Exit Select
                ' For every other object type each row below row 0 is unhidden, and the collapse
                ' state is not touched.
                Case Else
                    For i As Integer = 1 To .Rows - 1
                        .RowHidden(i) = False
                    Next
                    Exit Select
            End Select
        End With
        UpdateNumberShownLabel()
    End Sub

    ''' <summary>
    ''' Shows only the rows that have a checked cell. For pipes it works in two passes: first it
    ''' groups rows under their headers and notes which groups hold a checked cell, then it expands
    ''' or collapses each group.
    ''' </summary>
    Private Sub OPT_DisplayDRApplication_Selected_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles OPT_DisplayDRApplication_Selected.Click
        With GRD_DesignReqApplication
            Select Case ActiveDesignReqObjType
                Case constraintTypeEnum.constraintPipes
                    ' Each array has upper bound .Rows, giving Rows+1 slots indexed by group
                    ' number from 1. Headers can only come from rows 1 to Rows-1, so the group
                    ' count never passes the bound.
                    Dim SaveParentRowIdx(.Rows) As Integer
                    Dim SaveFirstChildRowIdx(.Rows) As Integer
                    Dim SaveLastChildRowIdx(.Rows) As Integer
                    Dim SaveParentState(.Rows) As Boolean
                    Dim i As Integer
                    ' The counter counts every header row met, not only those with selections;
                    ' SaveParentState records which groups have a checked cell.
                    Dim NumPipesWithSelections As Integer = 0
                    Dim Found As Boolean
                    ' FirstPipeFound is True only between a header and its first child, so the
                    ' next non-header row is stored as the first child and later ones as the last
                    ' child.
                    Dim FirstPipeFound As Boolean
                    FirstPipeFound = False
                    For r As Integer = 1 To .Rows - 1
                        If CommonControls.GetGridCellDataString(GRD_DesignReqApplication, r, 0) = "No Pipe" Then
                            ' The same counter bump as in the show-all handler also skips the row
                            ' that follows a "No Pipe" row.
                            r += 1
                        ' A header row opens a new group and resets its Found flag and state.
                        ElseIf .RowData(r) = 0 Then
                            FirstPipeFound = True ' this is the first row of a pipe
                            NumPipesWithSelections += 1
                            Found = False
                            SaveParentState(NumPipesWithSelections) = False
                            SaveParentRowIdx(NumPipesWithSelections) = r
                        Else
                            If FirstPipeFound Then
                                SaveFirstChildRowIdx(NumPipesWithSelections) = r
                                ' Once one checked cell is found, column scanning stops for the
                                ' rest of the group, but later rows still move the last child
                                ' index.
                                If Not Found Then
                                    For c As Integer = 1 To .Cols - 1
                                        If .Cell(CellPropertySettings.flexcpChecked, r, c) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                            Found = True
                                            SaveParentState(NumPipesWithSelections) = True
                                        End If
                                    Next
                                End If
                                FirstPipeFound = False
                            Else
                                SaveLastChildRowIdx(NumPipesWithSelections) = r
                                If Not Found Then
                                    For c As Integer = 1 To .Cols - 1
                                        If .Cell(CellPropertySettings.flexcpChecked, r, c) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                            Found = True
                                            SaveParentState(NumPipesWithSelections) = True
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                    ' The second pass uses the saved ranges; rows outside any group are not
                    ' touched here.
                    For i = 1 To NumPipesWithSelections
                        If SaveParentState(i) Then
                            ' A group with a checked cell is expanded at its first child row and
                            ' through its range, and each row in the range with no checked column
                            ' is hidden.
                            .IsCollapsed(SaveFirstChildRowIdx(i)) = False
                            For r As Integer = SaveFirstChildRowIdx(i) To SaveLastChildRowIdx(i)
                                .IsCollapsed(r) = False
                                ' RowHidden is set True after each unchecked column and False at
                                ' the first checked one before leaving, so a row ends hidden only
                                ' when none of columns 1 onward is checked.
                                For c As Integer = 1 To .Cols - 1
                                    If .Cell(CellPropertySettings.flexcpChecked, r, c) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                        .RowHidden(r) = False
                                        Exit For
                                    End If
                                    .RowHidden(r) = True
                                Next
                            Next
                        Else
                            ' A group without any checked cell is collapsed at its first child
                            ' row.
                            .IsCollapsed(SaveFirstChildRowIdx(i)) = True
                        End If
                    Next
                ' Other object types have no grouping: each row is hidden unless one of its
                ' columns is checked.
                Case Else
                    For i As Integer = 1 To .Rows - 1
                        .RowHidden(i) = True
                        For c As Integer = 1 To .Cols - 1
                            If .Cell(CellPropertySettings.flexcpChecked, i, c) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                .RowHidden(i) = False
                                Exit For
                            End If
                        Next
                    Next
            End Select
        End With
        UpdateNumberShownLabel()
    End Sub

    ''' <summary>
    ''' Collapses the header rows of the matrix and refreshes the count label.
    ''' </summary>
    Private Sub OPT_DisplayDRApplication_CollapseAll_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles OPT_DisplayDRApplication_CollapseAll.Click
        With GRD_DesignReqApplication
            For i As Integer = 1 To .Rows - 1
                ' A header is skipped when its cell text is "Pipes Sized Independently" or when
                ' the data string read by CommonControls.GetGridCellDataString is "No Pipe"; the
                ' two tests read different things from column 0.
                If .RowData(i) = 0 And _
                        .TextMatrix(i, 0) <> "Pipes Sized Independently" Then
                    If CommonControls.GetGridCellDataString(GRD_DesignReqApplication, i, 0) <> "No Pipe" Then
                        .IsCollapsed(i) = True
                    End If
                End If
            Next
        End With
        UpdateNumberShownLabel()
    End Sub

#End Region

#Region " Constraint Type Grid Control "

    ''' <summary>
    ''' Applies the combo pick to the cell at FilledRow, FilledCol of GRD_DesignRequirements. The
    ''' four object-type branches repeat the same steps against PipeConstraints, PumpConstraints,
    ''' CVConstraints or JctConstraints, so a change to one branch has to be copied to the others.
    ''' </summary>
    Private Sub CMB_DesignReqEditor_DropDownClosed(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles CMB_DesignReqEditor.DropDownClosed
        Dim PT As Integer
        Dim jRow As Integer = FilledRow
        Dim jCol As Integer = FilledCol
        Dim DC_Idx As Integer
        Dim NewConstraintType As Integer
        Dim ParamSelectFlag As Boolean = False
        With GRD_DesignRequirements

            'Check for valid entry before assigning param data.
            If FilledRow > 0 Then
                ' The grid row number is used directly as the ConstraintSet index, so grid rows
                ' and constraint sets must stay in step. A FilledRow of 0 or less leaves before
                ' anything is written, refreshed or flagged for saving.
                DC_Idx = FilledRow
            Else
                Exit Sub
            End If

            Select Case ActiveDesignReqObjType
                Case constraintTypeEnum.constraintPipes
                    Select Case FilledCol
                        Case grdDRColEnum.colLoc
                            ' Picking the item already recorded as this row's parameter leaves at
                            ' once and skips every refresh below.
                            If CMB_DesignReqEditor.SelectedItem = _
                                    PreviousParameterSelection Then Exit Sub
                            ' "<select parameter>" as the last pick marks a row that has no
                            ' parameter yet. Only then is a parameter added to the set; later
                            ' location changes go through UpdateConstraintData alone.
                            If PreviousParameterSelection = "<select parameter>" Then ParamSelectFlag = True
                            SetLocationComboList(FilledRow, True)
                            SetMaxMinComboList(FilledRow, True)
                            ' PT is the new parameter's index within the collection, and
                            ' ConstraintType(PT) maps it to the type code passed to
                            ' AddConstraintParam.
                            PT = DetermineNewParameterTypeIndex(PipeConstraints, FilledCol)
                            NewConstraintType = PipeConstraints.ConstraintType(PT)
                            If ParamSelectFlag Then
                                With PipeConstraints.ConstraintSet(FilledRow)
                                    .AddConstraintParam(NewConstraintType, "", GetSpecialOutputFlags(3, False), "")
                                    ' Unit slot 1 of the new parameter gets "None" when its unit
                                    ' type is negative, otherwise the preferred units for the
                                    ' collection's unit type at PT.
                                    If .ConstraintUnitType(1) < 0 Then
                                        PipeConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = "None"
                                    Else
                                        PipeConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = ComponentData.ParameterData.PreferredUnits(PipeConstraints.ConstraintUnitType(PT))
                                    End If
                                End With
                            End If
                            ' A new location starts with cleared units text and a value of
                            ' Single.MinValue. PT is kept as the colType cell's data for later
                            ' unit edits, and the value/unit list is rebuilt.
                            GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.colUnits) = ""
                            PipeConstraints.ConstraintSet(FilledRow).ConstraintValue(1) = Single.MinValue
                            CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, FilledRow, grdDRColEnum.colType)
                            SetValueUnitList(FilledRow, True)
                        ' Min and max edits recompute PT from the new pick.
                        Case grdDRColEnum.colMinVal
                            PT = DetermineNewParameterTypeIndex(PipeConstraints, FilledCol)
                        Case grdDRColEnum.colMaxVal
                            PT = DetermineNewParameterTypeIndex(PipeConstraints, FilledCol)
                        ' For colParam, PT keeps its initial 0, which is what gets passed on and
                        ' stored below.
                        Case grdDRColEnum.colParam
                            'do nothing
                        Case grdDRColEnum.colUnits
                            ' A units edit reads PT back from the colType cell, where the location
                            ' branch stored it.
                            PT = CommonControls.GetGridCellDataInteger(GRD_DesignRequirements, FilledRow, CInt(grdDRColEnum.colType))
                    End Select
                    ' UpdateConstraintData writes the pick into constraint set DC_Idx for column
                    ' FilledCol, and PT is stored again in colType.
                    UpdateConstraintData(PipeConstraints, DC_Idx, PT, FilledCol)
                    CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, DC_Idx, grdDRColEnum.colType)
                ' Same steps as the pipe branch, except that a min-value edit also rebuilds the
                ' max/min combo list before PT is found.
                Case constraintTypeEnum.constraintPumps
                    Select Case FilledCol
                        Case grdDRColEnum.colLoc
                            If CMB_DesignReqEditor.SelectedItem = _
                                    PreviousParameterSelection Then Exit Sub
                            If PreviousParameterSelection = "<select parameter>" Then ParamSelectFlag = True
                            SetLocationComboList(FilledRow, True)
                            SetMaxMinComboList(FilledRow, True)
                            PT = DetermineNewParameterTypeIndex(PumpConstraints, FilledCol)
                            NewConstraintType = PumpConstraints.ConstraintType(PT)
                            If ParamSelectFlag Then
                                With PumpConstraints.ConstraintSet(FilledRow)
                                    .AddConstraintParam(NewConstraintType, "", GetSpecialOutputFlags(3, False), "")
                                    If .ConstraintUnitType(1) < 0 Then
                                        PumpConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = "None"
                                    Else
                                        PumpConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = ComponentData.ParameterData.PreferredUnits(PumpConstraints.ConstraintUnitType(PT))
                                    End If
                                End With
                            End If
                            GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.colUnits) = ""
                            PumpConstraints.ConstraintSet(FilledRow).ConstraintValue(1) = Single.MinValue
                            CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, FilledRow, grdDRColEnum.colType)
                            SetValueUnitList(FilledRow, True)
                        Case grdDRColEnum.colMinVal
                            SetMaxMinComboList(FilledRow, True)
                            PT = DetermineNewParameterTypeIndex(PumpConstraints, FilledCol)
                        Case grdDRColEnum.colMaxVal
                            PT = DetermineNewParameterTypeIndex(PumpConstraints, FilledCol)
                        Case grdDRColEnum.colParam
                            'do nothing
                        Case grdDRColEnum.colUnits
                            PT = CommonControls.GetGridCellDataInteger(GRD_DesignRequirements, FilledRow, CInt(grdDRColEnum.colType))
                    End Select
                    UpdateConstraintData(PumpConstraints, DC_Idx, PT, FilledCol)
                    CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, DC_Idx, grdDRColEnum.colType)
                ' Control valves follow the pipe branch step for step, using CVConstraints.
                Case constraintTypeEnum.constraintCVs
                    Select Case FilledCol
                        Case grdDRColEnum.colLoc
                            If CMB_DesignReqEditor.SelectedItem = _
                                    PreviousParameterSelection Then Exit Sub
                            If PreviousParameterSelection = "<select parameter>" Then ParamSelectFlag = True
                            SetLocationComboList(FilledRow, True)
                            SetMaxMinComboList(FilledRow, True)
                            PT = DetermineNewParameterTypeIndex(CVConstraints, FilledCol)
                            NewConstraintType = CVConstraints.ConstraintType(PT)
                            If ParamSelectFlag Then
                                With CVConstraints.ConstraintSet(FilledRow)
                                    .AddConstraintParam(NewConstraintType, "", GetSpecialOutputFlags(3, False), "")
                                    If .ConstraintUnitType(1) < 0 Then
                                        CVConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = "None"
                                    Else
                                        CVConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = ComponentData.ParameterData.PreferredUnits(CVConstraints.ConstraintUnitType(PT))
                                    End If
                                End With
                            End If
                            GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.colUnits) = ""
                            CVConstraints.ConstraintSet(FilledRow).ConstraintValue(1) = Single.MinValue
                            CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, FilledRow, grdDRColEnum.colType)
                            SetValueUnitList(FilledRow, True)
                        Case grdDRColEnum.colMinVal
                            PT = DetermineNewParameterTypeIndex(CVConstraints, FilledCol)
                        Case grdDRColEnum.colMaxVal
                            PT = DetermineNewParameterTypeIndex(CVConstraints, FilledCol)
                        Case grdDRColEnum.colParam
                            'do nothing
                        Case grdDRColEnum.colUnits
                            PT = CommonControls.GetGridCellDataInteger(GRD_DesignRequirements, FilledRow, CInt(grdDRColEnum.colType))
                    End Select
                    UpdateConstraintData(CVConstraints, DC_Idx, PT, FilledCol)
                    CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, DC_Idx, grdDRColEnum.colType)
                ' Junctions follow the pipe branch step for step, using JctConstraints.
                Case constraintTypeEnum.constraintJcts
                    Select Case FilledCol
                        Case grdDRColEnum.colLoc
                            If CMB_DesignReqEditor.SelectedItem = _
                                    PreviousParameterSelection Then Exit Sub
                            If PreviousParameterSelection = "<select parameter>" Then ParamSelectFlag = True
                            SetLocationComboList(FilledRow, True)
                            SetMaxMinComboList(FilledRow, True)
                            PT = DetermineNewParameterTypeIndex(JctConstraints, FilledCol)
                            NewConstraintType = JctConstraints.ConstraintType(PT)
                            If ParamSelectFlag Then
                                With JctConstraints.ConstraintSet(FilledRow)
                                    .AddConstraintParam(NewConstraintType, "", GetSpecialOutputFlags(3, False), "")
                                    If .ConstraintUnitType(1) < 0 Then
                                        JctConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = "None"
                                    Else
                                        JctConstraints.ConstraintSet(FilledRow).ConstraintUnits(1) = ComponentData.ParameterData.PreferredUnits(JctConstraints.ConstraintUnitType(PT))
                                    End If
                                End With
                            End If
                            GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.colUnits) = ""
                            JctConstraints.ConstraintSet(FilledRow).ConstraintValue(1) = Single.MinValue
                            CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, FilledRow, grdDRColEnum.colType)
                            SetValueUnitList(FilledRow, True)
                        Case grdDRColEnum.colMinVal
                            PT = DetermineNewParameterTypeIndex(JctConstraints, FilledCol)
                        Case grdDRColEnum.colMaxVal
                            PT = DetermineNewParameterTypeIndex(JctConstraints, FilledCol)
                        Case grdDRColEnum.colParam
                            'do nothing
                        Case grdDRColEnum.colUnits
                            PT = CommonControls.GetGridCellDataInteger(GRD_DesignRequirements, FilledRow, CInt(grdDRColEnum.colType))
                    End Select
                    UpdateConstraintData(JctConstraints, DC_Idx, PT, FilledCol)
                    CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, PT, DC_Idx, grdDRColEnum.colType)
            End Select
        End With
        ' The pick is now the row's parameter, so the second notice of one pick (the list closing
        ' after SelectionChangeCommitted) leaves at the check above and adds no second parameter.
        If FilledCol = grdDRColEnum.colLoc Then PreviousParameterSelection = CStr(CMB_DesignReqEditor.SelectedItem)

        'Update header
        UpdateDRApplicationGridHeaders()
        ' Junctions pass the row after FilledRow to ShowHideCheckboxes; every other type passes
        ' FilledRow itself.
        If ActiveDesignReqObjType = constraintTypeEnum.constraintJcts THen
            ShowHideCheckboxes(Me.FilledRow + 1, True)

        else
            ShowHideCheckboxes(Me.FilledRow, True)

        End If

        ' After recolouring the edited row and resizing the columns, the model is flagged as
        ' changed; the early exits above never reach this point.
        SetDRGridRowColors(Filledrow)
        GRD_DesignRequirements.AutoSizeCols(20)
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' Every key press is marked handled, so the combo's own key handling does not act on the
    ''' current selection.
    ''' </summary>
    Private Sub CMB_DesignReqEditor_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_DesignReqEditor.KeyDown
        'Prevent the keys from acting on the combobox
        e.Handled = True
    End Sub


#End Region

End Class
