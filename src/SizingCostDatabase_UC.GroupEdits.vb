Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

#Region " Connected cost libraries "
    ''' <summary>
    ''' Descriptions of the connected libraries whose cost sections apply to the object type:
    ''' pipe material or pipe fitting costs (fields 12 and 13) for pipes, junction costs (field 11)
    ''' for the others, as the cost application manager lists them.
    ''' </summary>
    Private Function GetCostDBs(ByVal objectType As dbObjectTypeEnum) As List(Of String)
        Dim DBList As New List(Of String)
        For DBIndex As Integer = 1 To ComponentData.NumDatabases
            With ComponentData.DatabaseObj(DBIndex)
                If objectType = dbObjectTypeEnum.dbPipes Then
                    If .IsDBFieldConnected(12) Or .IsDBFieldConnected(13) Then DBList.Add(.Description)
                Else
                    If .IsDBFieldConnected(11) Then DBList.Add(.Description)
                End If
            End With
        Next
        Return DBList
    End Function

    ''' <summary>
    ''' Descriptions of the connected libraries whose energy cost section (field 15) is connected.
    ''' </summary>
    Private Function GetEnergyDBs() As List(Of String)
        Dim DBList As New List(Of String)
        For DBIndex As Integer = 1 To ComponentData.NumDatabases
            If ComponentData.DatabaseObj(DBIndex).IsDBFieldConnected(15) Then DBList.Add(ComponentData.DatabaseObj(DBIndex).Description)
        Next
        Return DBList
    End Function
#End Region

#Region " Assignment grid checks "
    ''' <summary>
    ''' A row set to use selected cost libraries must have at least one checked; otherwise its name
    ''' is shown in red until one is checked or "All" is chosen.
    ''' </summary>
    Private Sub CheckForInvalidCDBSelectionByRow(ByVal row As Integer)
        Dim SelectedCol As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs)
        Dim Invalid As Boolean = False
        With GRD_DBAssignments
            If row < 2 Or row > .Rows - 1 Then Exit Sub
            If GetGridRadioButtonState(GRD_DBAssignments, row, SelectedCol) = CellCheckedSettings.Checked Then
                Invalid = True
                For col As Integer = SelectedCol + 1 To SelectedCol + CostDBs.Count
                    If .GetCellCheck(row, col) = CheckEnum.Checked Then
                        Invalid = False
                        Exit For
                    End If
                Next
            End If
        End With
        SetGridTextColor(GRD_DBAssignments, If(Invalid, System.Drawing.Color.Red, System.Drawing.Color.Black), row, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colName))
    End Sub

    ''' <summary>
    ''' A pump taking its energy cost from the libraries needs at least one energy library checked;
    ''' otherwise its workspace number is shown in red.
    ''' </summary>
    Private Sub CheckForInvalidEDBSelectionByRow(ByVal row As Integer)
        Dim FirstCol As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count + 1
        Dim Invalid As Boolean = (CostSettings.EnergyCostSource = 0 And EnergyDBs.Count > 0)
        With GRD_DBAssignments
            If row < 2 Or row > .Rows - 1 Then Exit Sub
            For col As Integer = FirstCol To Math.Min(FirstCol + EnergyDBs.Count - 1, .Cols - 1)
                If .GetCellCheck(row, col) = CheckEnum.Checked Then
                    Invalid = False
                    Exit For
                End If
            Next
        End With
        SetGridTextColor(GRD_DBAssignments, If(Invalid, System.Drawing.Color.Red, System.Drawing.Color.Black), row, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber))
    End Sub
#End Region

#Region " Modify grid: values applied to a whole cost group "
    ''' <summary>
    ''' True when no row of the modify grid has its partial service duration option checked, so
    ''' the start and end columns can be hidden.
    ''' </summary>
    Private Function AllModifyObjectsUsingFullDuration() As Boolean
        Dim PartialCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurPartial)
        With GRD_DBModify
            If PartialCol < 0 Or PartialCol > .Cols - 1 Then Return True
            For row As Integer = .FixedRows To .Rows - 1
                If GetGridRadioButtonState(GRD_DBModify, row, PartialCol) = CellCheckedSettings.Checked Then Return False
            Next
        End With
        Return True
    End Function

    ''' <summary>
    ''' Change type that stores the pipe tab's multiplier column col (2 to 5).
    ''' </summary>
    Private Function GetPipeMultiplierChangeType(ByVal col As Integer) As dbChangeType
        Select Case col
            Case dbGRDModifyPipeColEnum.colMultMaterial
                Return dbChangeType.dbModifyMultMaterial
            Case dbGRDModifyPipeColEnum.colMultInstallation
                Return dbChangeType.dbModifyMultInstallation
            Case dbGRDModifyPipeColEnum.colMultMaintenance
                Return dbChangeType.dbModifyMultMaintenance
            Case Else
                Return dbChangeType.dbModifyLosses_or_Operation
        End Select
    End Function

    ''' <summary>
    ''' The group's multipliers (columns 2 to 5 of its row) are copied to the child pipe and stored
    ''' on it, after the group row was edited while it applies to all its pipes.
    ''' </summary>
    Private Function ApplyCostGroupCheckCostDataAfterEdit(ByVal childRow As Integer) As Object
        Dim groupRow As Integer = GetModifyGridParentGroupRowIndexFromChildRowIndex(childRow)
        With GRD_DBModify
            For col As Integer = dbGRDModifyMultRangeCols.colMultMin To dbGRDModifyMultRangeCols.colMultMax
                .TextMatrix(childRow, col) = .TextMatrix(groupRow, col)
                UpdateObjectField(GetPipeMultiplierChangeType(col), childRow, 0, .TextMatrix(childRow, col), False, "", 0)
            Next
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' The group's service start and end (columns 9 and 10 of its row) are copied to the child
    ''' pipe and stored on it, after the group row was edited while it applies to all its pipes.
    ''' </summary>
    Private Function ApplyCostGroupCheckTypeDataAfterEdit(ByVal childRow As Integer) As Object
        Dim groupRow As Integer = GetModifyGridParentGroupRowIndexFromChildRowIndex(childRow)
        With GRD_DBModify
            .TextMatrix(childRow, dbGRDModifyDurEndCols.colDurStart) = .TextMatrix(groupRow, dbGRDModifyDurEndCols.colDurStart)
            .TextMatrix(childRow, dbGRDModifyDurEndCols.colDurationEndCol) = .TextMatrix(groupRow, dbGRDModifyDurEndCols.colDurationEndCol)
            UpdateObjectField(dbChangeType.dbModifyServiceStart, childRow, 0, .TextMatrix(childRow, dbGRDModifyDurEndCols.colDurStart), False, "", 0)
            UpdateObjectField(dbChangeType.dbModifyServiceEnd, childRow, 0, .TextMatrix(childRow, dbGRDModifyDurEndCols.colDurationEndCol), False, "", 0)
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' When multipliers are applied to the whole group, each child pipe takes the group's values
    ''' and shows them grey and italic, as values it does not set itself.
    ''' </summary>
    Private Function EditReset(ByVal childRow As Integer) As Object
        ApplyCostGroupCheckCostDataAfterEdit(childRow)
        SetGridTextColor(GRD_DBModify, System.Drawing.SystemColors.ControlDarkDark, childRow, dbGRDModifyMultRangeCols.colMultMin, childRow, dbGRDModifyMultRangeCols.colMultMax)
        SetGridCellItalic(GRD_DBModify, True, childRow, dbGRDModifyMultRangeCols.colMultMin, childRow, dbGRDModifyMultRangeCols.colMultMax)
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the child pipe the full service duration (0 to the system life) that the group row
    ''' was just set to.
    ''' </summary>
    Private Function ApplyFullDurationToChildPipe(ByVal childRow As Integer) As Object
        UpdateObjectField(dbChangeType.dbModifyServiceFull, childRow, 0, String.Empty, False, String.Empty, 0)
        GRD_DBModify.TextMatrix(childRow, dbGRDModifyDurEndCols.colDurStart) = "0"
        GRD_DBModify.TextMatrix(childRow, dbGRDModifyDurEndCols.colDurationEndCol) = CostSettings.SystemLife.ToString
        SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, childRow, dbGRDModifyDurEndCols.colDurStartRB)
        SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, childRow, dbGRDModifyDurEndCols.colDurEndRB)
        Return Nothing
    End Function

    ''' <summary>
    ''' When a service duration is applied to the whole group, each child pipe's own range is
    ''' cleared to the group's full duration and shown grey and italic.
    ''' </summary>
    Private Function EditServRange(ByVal childRow As Integer) As Object
        ApplyFullDurationToChildPipe(childRow)
        SetGridTextColor(GRD_DBModify, System.Drawing.SystemColors.ControlDarkDark, childRow, dbGRDModifyDurEndCols.colDurStart, childRow, dbGRDModifyDurEndCols.colDurationEndCol)
        SetGridCellItalic(GRD_DBModify, True, childRow, dbGRDModifyDurEndCols.colDurStart, childRow, dbGRDModifyDurEndCols.colDurationEndCol)
        Return Nothing
    End Function

    ''' <summary>
    ''' With the group duration turned off, the child pipe's range is its own again and shows in
    ''' black upright text.
    ''' </summary>
    Private Function EditServRangeColorCellReset(ByVal childRow As Integer) As Object
        SetGridTextColor(GRD_DBModify, System.Drawing.Color.Black, childRow, dbGRDModifyDurEndCols.colDurStart, childRow, dbGRDModifyDurEndCols.colDurationEndCol)
        SetGridCellItalic(GRD_DBModify, False, childRow, dbGRDModifyDurEndCols.colDurStart, childRow, dbGRDModifyDurEndCols.colDurationEndCol)
        Return Nothing
    End Function
#End Region

End Class
