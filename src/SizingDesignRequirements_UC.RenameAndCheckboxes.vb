' Handles the lower half of the design-requirements control: renaming a requirement set,
' rebuilding one checkbox column of the application grid, deleting every set of the active object
' type, blocking edits to application-grid cells that must not change, and keeping the
' define/assign panels in order. ActiveDesignReqObjType decides which constraint collection
' (pipes, pumps, control valves or junctions) and which object arrays each method works on. Row N
' of GRD_DesignRequirements is treated as constraint set N. In GRD_DesignReqApplication, junction
' sets sit one column to the right of their set index. Methods that change the model call
' FORMSizingPanel.SetModelSaveFlag.
Imports Microsoft.VisualBasic.ControlChars
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet
Imports System.Math
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Office.Utils
Imports DevExpress.Spreadsheet.Model
Imports DevExpress.Office.Services
Imports DevExpress.Office
Imports DevExpress.Office.Model
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors
Imports System.IO

Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region "Design Requirements Form Lower Half"

    ''' <summary>
    ''' Renames the set in the selected GRD_DesignRequirements row, then updates every object that
    ''' refers to it by its old name. Objects hold their own copy of the name and are matched by
    ''' string, so the set rename and the object renames must use the same old and new text. If a
    ''' name clashes, the dialog reopens with what the user typed still in it, because the same
    ''' dialog instance is reused on each pass.
    ''' </summary>
    Private Sub BTN_RenameDR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RenameDR.Click
        Dim DRIndex, DRTest As Integer
        Dim DRName, NewDRName As String
        Dim DRNameFormValid As Boolean
        Dim DRNameForm As New General_Textbox_Form
        Dim ReturnValue As DialogResult
        Try
            With GRD_DesignRequirements
                'Get name of currently selected design requirement
                If (.Row > 0) Then
                    ' The grid row number is used directly as the ConstraintSet index, so grid
                    ' rows and constraint sets must stay in the same order.
                    DRIndex = .Row
                    ' Column 1 holds the old name, which is needed later to find the objects that
                    ' still refer to it.
                    DRName = .TextMatrix(.Row, 1)
                Else
                    ShowMessage("Please select a name of the design requirement to change.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            End With
            ' Repeats until a name is accepted. A duplicate name leaves DRNameFormValid False, and
            ' the dialog is shown again.
            Do
                With DRNameForm
                    .Text = "Rename Design Requirement"
                    .LBL_Header.Text = "Design Requirement Name:"
                    With .TXT_Name
                        .Text = DRName
                        .Select(0, .Text.Length)
                    End With
                    ' Pre-filling the text and selecting all of it lets the user overwrite the old
                    ' name in one keystroke.
                    ReturnValue = .ShowDialog(Me)
                    ' Cancel or an empty or whitespace-only entry ends the rename with nothing
                    ' changed. The Finally block still disposes the dialog.
                    If (ReturnValue = Windows.Forms.DialogResult.Cancel) Or (String.IsNullOrWhiteSpace(.TXT_Name.Text)) Then Exit Sub
                    ' The name is trimmed before the duplicate check, so " A " and "A" count as
                    ' the same name.
                    NewDRName = .TXT_Name.Text.Trim
                End With
                Select Case ActiveDesignReqObjType
                    Case constraintTypeEnum.constraintPipes
                        ' The duplicate check runs against the set list of the active type only,
                        ' so two object types may each have a set with the same name.
                        If (PipeConstraints.CheckDupConstraintSetName(NewDRName)) Then
                            ShowMessage("Design Requirement name """ & NewDRName & """ already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            DRNameFormValid = False
                        Else
                            DRNameFormValid = True
                            ' The set is renamed first. The loop below then repoints each pipe's
                            ' own reference from DRName to NewDRName.
                            With PipeConstraints.ConstraintSet(DRIndex)
                                .SetName = NewDRName
                            End With
                            For I = 1 To MaxPipeIndex
                                With PipeObj(I)
                                    ' A result above zero is the position of the old name in that
                                    ' pipe's list. Zero or less means the pipe does not use this
                                    ' set and is skipped.
                                    DRTest = .GetConstraintIndexForPipe(DRName)
                                    If (DRTest > 0) Then .RenameConstraint(DRTest, NewDRName)
                                End With
                            Next I
                        End If
                    Case constraintTypeEnum.constraintPumps
                        If (PumpConstraints.CheckDupConstraintSetName(NewDRName)) Then
                            ShowMessage("Design Requirement name """ & NewDRName & """ already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            DRNameFormValid = False
                        Else
                            DRNameFormValid = True
                            With PumpConstraints.ConstraintSet(DRIndex)
                                .SetName = NewDRName
                            End With
                            ' Pumps are walked through JctPump, with the count taken from
                            ' NumberOfComponentTypes, rather than through every junction.
                            For I = 1 To NumberOfComponentTypes(eModel.Pump)
                                With JctPump(I).JPump
                                    DRTest = .GetConstraintIndexForJunction(DRName)
                                    If (DRTest > 0) Then .RenameConstraint(DRTest, NewDRName)
                                End With
                            Next I
                        End If
                    Case constraintTypeEnum.constraintCVs
                        If (CVConstraints.CheckDupConstraintSetName(NewDRName)) Then
                            ShowMessage("Design Requirement name """ & NewDRName & """ already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            DRNameFormValid = False
                        Else
                            DRNameFormValid = True
                            With CVConstraints.ConstraintSet(DRIndex)
                                .SetName = NewDRName
                            End With
                            For I = 1 To NumberOfComponentTypes(eModel.ControlValve)
                                With JctControlValve(I).JControlValve
                                    DRTest = .GetConstraintIndexForJunction(DRName)
                                    If (DRTest > 0) Then .RenameConstraint(DRTest, NewDRName)
                                End With
                            Next I
                        End If
                    Case constraintTypeEnum.constraintJcts
                        If (JctConstraints.CheckDupConstraintSetName(NewDRName)) Then
                            ShowMessage("Design Requirement name """ & NewDRName & """ already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            DRNameFormValid = False
                        Else
                            DRNameFormValid = True
                            With JctConstraints.ConstraintSet(DRIndex)
                                .SetName = NewDRName
                            End With
                            For I = 1 To MaxJctIndex
                                ' Only junctions flagged as using general constraints can hold a
                                ' junction set, so any others are never renamed.
                                If (JctObj(I).JctUsesGeneralConstraints) Then
                                    With JctObj(I).SpecificJunctionType
                                        DRTest = .GetConstraintIndexForJunction(DRName)
                                        If (DRTest > 0) Then .RenameConstraint(DRTest, NewDRName)
                                    End With
                                End If
                            Next I
                        End If
                End Select
            Loop Until DRNameFormValid
            ' File is changing
            FORMSizingPanel.SetModelSaveFlag()
            ' The grid update happens only after the model has changed, so a cancelled or failed
            ' rename leaves the grid as it was.
            With GRD_DesignRequirements
                .TextMatrix(.Row, 1) = NewDRName
                .AutoSizeCol(1)
            End With
            With GRD_DesignReqApplication
                ' In the application grid, junction sets start one column later than other types.
                ' Example: junction set 2 has its header in column 3, while pipe set 2 has its
                ' header in column 2.
                If (ActiveDesignReqObjType = constraintTypeEnum.constraintJcts) Then DRIndex += 1
                ' Row 0 of the application grid holds the set names as column headers.
                .TextMatrix(0, DRIndex) = NewDRName
                .AutoSizeCol(DRIndex)
            End With
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        Finally
            ' Runs on every path, including the early Exit Sub for Cancel, so the dialog is always
            ' released.
            DRNameForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the checkboxes in column SetColumn of GRD_DesignReqApplication. RowData of each row
    ''' holds the object index when it is above zero, marks a group or heading row when it is 0, and
    ''' marks a row that offers no checkbox when it is below zero. When KeepCurrentlySelected is
    ''' True, each object's tick follows whether it already refers to the column's set. When it is
    ''' False, every valid object is shown unticked. For pipes, each group's first row also gets a
    ''' tri-state summary of the rows under it.
    ''' </summary>
    Private Sub ShowHideCheckboxes(ByVal SetColumn As Integer, ByVal KeepCurrentlySelected As Boolean)
        Dim DRIndex As Integer
        Dim IsAValidDRForThisObject, IsCurrentlySelected As Boolean
        Dim CurrentDRIndex As Integer
        Dim CurrentDRName As String
        Dim RowIndex As Integer

        With GRD_DesignReqApplication
            Dim StartRowForCurrentObject As Integer
            Dim RowOfPreviousDesignCriterion As Integer
            Dim ExistingToDeleteCount As Integer
            Dim InColumnA As Boolean = False
            Dim RowCountOfDDC As Integer = 0
            Dim RowCountNewColumnA As Integer = 0
            Dim RowCountNewColumnF As Integer = 0

            ' Row 0 is the header, so the scan starts at 1. Counters carry from row to row until a
            ' group boundary resets them.
            For RowIndex = 1 To .Rows - 1
                ' For pipes, row 1 only opens the first group. It gets no checkbox of its own
                ' here, and its summary state is written when the group closes.
                If (RowIndex = 1) And (ActiveDesignReqObjType = constraintTypeEnum.constraintPipes) Then
                    StartRowForCurrentObject = RowIndex
                    RowOfPreviousDesignCriterion = 0
                    ExistingToDeleteCount = 0
                Else
                    ' For every other type, row 1 goes through this path like any other row.
                    DRIndex = CInt(.RowData(RowIndex))
                    ' Only rows that map to an object get a checkbox. Rows with 0 or a negative
                    ' value are handled by the boundary logic below.
                    If (DRIndex > 0) Then
                        IsCurrentlySelected = False
                        ' Rows after the "*Dependent Design Case" heading are counted apart, so
                        ' that heading can get its own summary as well as adding into the group
                        ' total.
                        If (InColumnA) Then
                            RowCountNewColumnA += 1
                        Else
                            RowOfPreviousDesignCriterion += 1
                        End If
                        ' For pipes, pumps and control valves every object can take any set. Only
                        ' junctions are checked against the type of the set.
                        Select Case ActiveDesignReqObjType
                            Case constraintTypeEnum.constraintPipes
                                IsAValidDRForThisObject = True
                                ' The same split applies to pipes as to the object rows above.
                                ' Ticked rows under the dependent heading go into
                                ' RowCountNewColumnF, and other ticked rows go into
                                ' ExistingToDeleteCount.
                                If KeepCurrentlySelected Then
                                    CurrentDRName = PipeConstraints.ConstraintSet(SetColumn).SetName
                                    ' The lookup is by the set's name, not its index, because each
                                    ' object keeps its own list of set names.
                                    IsCurrentlySelected = PipeObj(DRIndex).FindConstraint(CurrentDRName, CurrentDRIndex)
                                    If IsCurrentlySelected Then
                                        If (InColumnA) Then
                                            RowCountNewColumnF += 1
                                        Else
                                            ExistingToDeleteCount += 1
                                        End If
                                    End If
                                Else
                                    IsCurrentlySelected = False
                                End If
                            Case constraintTypeEnum.constraintPumps
                                IsAValidDRForThisObject = True
                                If KeepCurrentlySelected Then
                                    CurrentDRName = PumpConstraints.ConstraintSet(SetColumn).SetName
                                    IsCurrentlySelected = JctObj(DRIndex).JPump.FindConstraint(CurrentDRName, CurrentDRIndex)
                                    If IsCurrentlySelected Then
                                        ExistingToDeleteCount += 1
                                    End If
                                Else
                                    IsCurrentlySelected = False
                                End If
                            Case constraintTypeEnum.constraintCVs
                                IsAValidDRForThisObject = True
                                If KeepCurrentlySelected Then
                                    CurrentDRName = CVConstraints.ConstraintSet(SetColumn).SetName
                                    IsCurrentlySelected = JctObj(DRIndex).JControlValve.FindConstraint(CurrentDRName, CurrentDRIndex)
                                    If IsCurrentlySelected Then
                                        ExistingToDeleteCount += 1
                                    End If
                                Else
                                    IsCurrentlySelected = False
                                End If
                            Case constraintTypeEnum.constraintJcts
                                ' Junction set indices are SetColumn - 1, matching the column
                                ' offset used when renaming. The first constraint type of the set
                                ' decides whether this junction type may use it.
                                IsAValidDRForThisObject = JctConstraints.IsValidConstraint(JctObj(DRIndex).JctType, JctConstraints.ConstraintSet(SetColumn - 1).ConstraintType(1))
                                If KeepCurrentlySelected Then
                                    CurrentDRName = JctConstraints.ConstraintSet(SetColumn - 1).SetName
                                    IsCurrentlySelected = JctObj(DRIndex).SpecificJunctionType.FindConstraint(CurrentDRName, CurrentDRIndex)
                                    If IsCurrentlySelected Then
                                        ExistingToDeleteCount += 1
                                    End If
                                Else
                                    IsCurrentlySelected = False
                                End If
                            Case Else
                                IsAValidDRForThisObject = True
                        End Select
                        ' Only junctions can fail this test, so the hatched branch below is
                        ' reached only for junctions.
                        If (IsAValidDRForThisObject) Then
                            If (IsCurrentlySelected) Then
                                ' The check state is also written as "checked" or "unchecked" cell
                                ' data, which other code can read back through the grid cell data
                                ' string.
                                .Cell(CellPropertySettings.flexcpChecked, RowIndex, SetColumn) = CellCheckedSettings.flexChecked
                                SetGridCellDataString(GRD_DesignReqApplication, "checked", RowIndex, SetColumn)
                            Else
                                .Cell(CellPropertySettings.flexcpChecked, RowIndex, SetColumn) = CellCheckedSettings.flexUnchecked
                                SetGridCellDataString(GRD_DesignReqApplication, "unchecked", RowIndex, SetColumn)
                            End If
                            .Cell(CellPropertySettings.flexcpPictureAlignment, RowIndex, SetColumn) = PictureAlignmentSettings.flexPicAlignCenterCenter
                            ClearGridHatching(GRD_DesignReqApplication, RowIndex, SetColumn)
                        Else
                            ' An object that cannot use this set gets no checkbox and a hatched
                            ' cell.
                            .Cell(CellPropertySettings.flexcpChecked, RowIndex, SetColumn) = CellCheckedSettings.flexNoCheckbox
                            SetGridHatchStyle(GRD_DesignReqApplication, System.Drawing.Drawing2D.HatchStyle.DarkDownwardDiagonal, RowIndex, SetColumn)
                            SetGridHatchForeColor(GRD_DesignReqApplication, Drawing.Color.Black, RowIndex, SetColumn)
                            ' If such an object already refers to the set, that reference is
                            ' removed. This keeps the model in line with a cell that can no longer
                            ' be ticked.
                            If (IsCurrentlySelected) Then
                                ' Current DR uses this object, so look by name to find index
                                Select Case ActiveDesignReqObjType
                                    Case constraintTypeEnum.constraintPipes
                                        ' Removal uses the same name and CurrentDRIndex variable
                                        ' as the lookup above.
                                        PipeObj(DRIndex).RemoveConstraint(CurrentDRName, CurrentDRIndex)
                                    Case constraintTypeEnum.constraintPumps
                                        JctObj(DRIndex).JPump.RemoveConstraint(CurrentDRName, CurrentDRIndex)
                                    Case constraintTypeEnum.constraintCVs
                                        JctObj(DRIndex).JControlValve.RemoveConstraint(CurrentDRName, CurrentDRIndex)
                                    Case constraintTypeEnum.constraintJcts
                                        JctObj(DRIndex).SpecificJunctionType.RemoveConstraint(CurrentDRName, CurrentDRIndex)
                                End Select
                            End If
                        End If
                    End If
                    ' A pipe group closes at a heading row (RowData 0) that is not the
                    ' dependent-design-case heading, or at the last row, while not inside a
                    ' dependent section. The last row's own object, if any, has already been
                    ' counted earlier in this pass.
                    If (((DRIndex = 0) And (.TextMatrix(RowIndex, 0) <> "         *Dependent Design Case") And (Not InColumnA)) Or (RowIndex = (.Rows - 1) And (Not InColumnA))) And (ActiveDesignReqObjType = constraintTypeEnum.constraintPipes) Then
                        ' Worked example: a group with 4 pipe rows, 2 of them using this set,
                        ' gives 4 and 2, so the first row becomes flexTSChecked. If 0 of the 4 use
                        ' it, the first row becomes flexTSGrayed. If all 4 use it, it becomes
                        ' flexTSUnchecked.
                        If RowOfPreviousDesignCriterion <> 0 Then
                            If ExistingToDeleteCount = 0 Then       'No existing selected design requirements
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSGrayed
                            ElseIf RowOfPreviousDesignCriterion <> ExistingToDeleteCount Then    'Different design requirements asssigned
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSChecked
                            Else    'All objects have the same objects selected
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSUnchecked
                            End If
                            .Cell(CellPropertySettings.flexcpPictureAlignment, StartRowForCurrentObject, SetColumn) = PictureAlignmentSettings.flexPicAlignCenterCenter
                        Else    'no existing design requirements available to assign
                            .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexNoCheckbox
                        End If
                        'Reset counters for new design case
                        StartRowForCurrentObject = RowIndex
                        ' The boundary row becomes the first row of the next group, so its summary
                        ' is written when that group closes.
                        RowOfPreviousDesignCriterion = 0
                        ExistingToDeleteCount = 0
                        InColumnA = False
                        RowCountOfDDC = 0
                        RowCountNewColumnA = 0
                        RowCountNewColumnF = 0
                    ElseIf (.TextMatrix(RowIndex, 0) = "         *Dependent Design Case") Then
                        'Starting with design case
                        InColumnA = True
                        ' The heading's text must match exactly, leading spaces included. The row
                        ' is kept so its own summary can be written once the section ends.
                        RowCountOfDDC = RowIndex
                        RowCountNewColumnA = 0
                        RowCountNewColumnF = 0
                    ElseIf ((DRIndex = 0) And (InColumnA) Or (RowIndex = .Rows - 1)) And (ActiveDesignReqObjType = constraintTypeEnum.constraintPipes) Then
                        'Change first column for last selected pipe
                        If RowOfPreviousDesignCriterion <> 0 Then
                            ' This branch closes a pipe group that ended inside a dependent
                            ' section, either at the next heading (RowData 0) or at the last row.
                            ' Its totals add the dependent rows to the plain rows. Example: 3
                            ' plain rows with 1 ticked, plus 2 dependent rows with 2 ticked, gives
                            ' 5 against 3, so the first row becomes flexTSChecked.
                            If (ExistingToDeleteCount + RowCountNewColumnF) = 0 Then       'No existing selected design requirements
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSGrayed
                            ElseIf (RowOfPreviousDesignCriterion + RowCountNewColumnA) <> (ExistingToDeleteCount + RowCountNewColumnF) Then    'Different design requirements asssigned
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSChecked
                            Else    'All objects have the same objects selected
                                .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexTSUnchecked
                            End If
                            .Cell(CellPropertySettings.flexcpPictureAlignment, StartRowForCurrentObject, SetColumn) = PictureAlignmentSettings.flexPicAlignCenterCenter
                        Else    'no existing design requirements available to assign
                            .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexNoCheckbox
                        End If
                        ' The dependent heading's summary uses only the rows under it. Example: 2
                        ' rows with 2 ticked gives flexTSUnchecked on the RowCountOfDDC row.
                        If RowCountNewColumnA <> 0 Then
                            'change all column "A" design case entries
                            If RowCountNewColumnF = 0 Then       'No existing selected design requirements
                                .Cell(CellPropertySettings.flexcpChecked, RowCountOfDDC, SetColumn) = CellCheckedSettings.flexTSGrayed
                            ElseIf RowCountNewColumnA <> RowCountNewColumnF Then    'Different design requirements asssigned
                                .Cell(CellPropertySettings.flexcpChecked, RowCountOfDDC, SetColumn) = CellCheckedSettings.flexTSChecked
                            Else    'All objects have the same objects selected
                                .Cell(CellPropertySettings.flexcpChecked, RowCountOfDDC, SetColumn) = CellCheckedSettings.flexTSUnchecked
                            End If
                            .Cell(CellPropertySettings.flexcpPictureAlignment, RowCountOfDDC, SetColumn) = PictureAlignmentSettings.flexPicAlignCenterCenter
                        Else    'no existing design requirements available to assign
                            .Cell(CellPropertySettings.flexcpChecked, RowCountOfDDC, SetColumn) = CellCheckedSettings.flexNoCheckbox
                        End If
                        'Reset counters for new design case
                        StartRowForCurrentObject = RowIndex
                        RowOfPreviousDesignCriterion = 0
                        ExistingToDeleteCount = 0
                        InColumnA = False
                        RowCountOfDDC = 0
                        RowCountNewColumnA = 0
                        RowCountNewColumnF = 0
                    End If
                    ' A negative RowData removes the checkbox from the current group's first row.
                    ' This runs after any boundary reset, so it can also hit a row that just
                    ' became the start of a new group.
                    If (DRIndex < 0) Then   'note excludes column "A" DDD by definition
                        .Cell(CellPropertySettings.flexcpChecked, StartRowForCurrentObject, SetColumn) = CellCheckedSettings.flexNoCheckbox
                    End If
                End If
            Next RowIndex
            ' One repaint after all the cell changes, instead of one per cell.
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Deletes every set of the active type after the user confirms. The same
    ''' grid-row-equals-set-index mapping lets each successful delete remove grid row i.
    ''' </summary>
    Private Sub BTN_DeleteAllDR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DeleteAllDR.Click
        Dim i As Integer
        Dim DeleteOK As Boolean
        Dim TempMsg As String
        ' Only the header row is left, so there is nothing to delete.
        If GRD_DesignRequirements.Rows <= 1 Then
            TempMsg = "There are no design requirements to delete."
            ShowMessage(TempMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If
        Select Case ActiveDesignReqObjType
            Case constraintTypeEnum.constraintPipes
                TempMsg = "This will delete ALL design requirements from all pipes. Do you want to continue?"
            Case constraintTypeEnum.constraintPumps
                TempMsg = "This will delete ALL design requirements from all compressors/fans. Do you want to continue?"
            Case constraintTypeEnum.constraintCVs
                TempMsg = "This will delete ALL design requirements from all control valves. Do you want to continue?"
            Case constraintTypeEnum.constraintJcts
                TempMsg = "This will delete ALL design requirements from all general junctions. Do you want to continue?"
        End Select
        ' Answering No leaves the model and the grid unchanged.
        If ShowMessage(TempMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me) = DialogResult.No Then Exit Sub
        Select Case ActiveDesignReqObjType
            Case constraintTypeEnum.constraintPipes
                ' Counting down means that removing grid row i never shifts the rows that are
                ' still to be deleted. Counting up would skip every other set.
                For i = PipeConstraints.NumConstraintSets To 1 Step -1
                    DeleteOK = DeletePipeConstraintSet(i, False)
                    ' If a delete fails, its grid row stays, so the grid still matches the sets
                    ' that remain.
                    If DeleteOK Then GRD_DesignRequirements.RemoveItem(i)
                Next i
            Case constraintTypeEnum.constraintPumps
                For i = PumpConstraints.NumConstraintSets To 1 Step -1
                    DeleteOK = DeletePumpConstraintSet(i, False)
                    If DeleteOK Then GRD_DesignRequirements.RemoveItem(i)
                Next i
            Case constraintTypeEnum.constraintCVs
                For i = CVConstraints.NumConstraintSets To 1 Step -1
                    DeleteOK = DeleteCVConstraintSet(i, False)
                    If DeleteOK Then GRD_DesignRequirements.RemoveItem(i)
                Next i
            Case constraintTypeEnum.constraintJcts
                For i = JctConstraints.NumConstraintSets To 1 Step -1
                    DeleteOK = DeleteJctConstraintSet(i, False)
                    If DeleteOK Then GRD_DesignRequirements.RemoveItem(i)
                Next i
        End Select
        ' The save flag is set even if some deletes failed. The grid's indices are then renumbered
        ' to close the gaps.
        FORMSizingPanel.SetModelSaveFlag()
        ResetGridIndices(GRD_DesignRequirements)
    End Sub

    ''' <summary>
    ''' Cancels edits to application-grid cells that must not change. Each check can only set Cancel
    ''' to True, so any single match blocks the edit.
    ''' </summary>
    Private Sub GRD_DesignReqApplication_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DesignReqApplication.BeforeEdit
        Dim ObjType As String
        ' A locked panel blocks the edit, but the other checks still run. None of them can undo
        ' the cancel.
        If OptimizationData.PanelLockStatus(eOptimizationPanels.DesignRequirements) Then e.Cancel = True
        If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then
            ' The row and column come from DRA_MouseRow and DRA_MouseCol, not from e. The decision
            ' depends on those being set for the cell being edited.
            ObjType = GetGridCellDataString(GRD_DesignReqApplication, DRA_MouseRow, 0)
            If ObjType = "No Pipe" Then e.Cancel = True
        End If
        ' Row 0 holds the set names, so it is never edited here.
        If DRA_MouseRow = 0 Then e.Cancel = True
        ObjType = GetGridCellDataString(GRD_DesignReqApplication, DRA_MouseRow, 0)
        If ObjType = "DDC" Then e.Cancel = True
        ' Column 0 holds row labels. For junctions, column 1 also holds no set, because their sets
        ' start at column 2.
        If DRA_MouseCol = 0 Then e.Cancel = True
        If ActiveDesignReqObjType = constraintTypeEnum.constraintJcts And DRA_MouseCol = 1 Then e.Cancel = True
    End Sub

#End Region

    ' Modify panel layout
    Sub RefreshForm()
        ' WinForms lays out docked controls by their order in the Controls collection. This order
        ' (assign panel, splitter, define panel) is the layout wanted, so nothing is done when it
        ' is already in place.
        If PNL_DR.Controls(0) Is PNL_AssignDR And
                PNL_DR.Controls(1) Is SPL_DR And
                PNL_DR.Controls(2) Is PNL_DefineDR Then
            ' no changes to layout necessary
        ElseIf PNL_DefineDR.IsExpanded And PNL_AssignDR.IsExpanded Then
            ' Each BringToFront moves its control to index 0. Calling them define, splitter,
            ' assign leaves exactly the order tested above. If only one panel is expanded, the
            ' order is left alone.
            PNL_DefineDR.BringToFront()
            SPL_DR.BringToFront()
            PNL_AssignDR.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Showing or hiding the define panel can change the docking, so the panel order is checked
    ''' again.
    ''' </summary>
    Private Sub PNL_DefineDR_VisibleChanged(sender As Object, e As EventArgs) Handles PNL_DefineDR.VisibleChanged
        RefreshForm()
    End Sub

End Class
