' Keeps the Modify Database grid and the underlying network objects consistent when the user
' switches multiplier units between percent and decimal or changes service duration units.
' ReflectUnitChange rescales the grid's multiplier cells by a factor of 100 in the needed
' direction and pushes each value to its object through UpdateObjectField. It then rebuilds the
' summary text on pipe group rows, relabels the header, and calls ApplyUnitChangeToAllObjects so
' each object of the selected type records the new unit name. MultiplierUnits and
' ServiceDurationUnits must already hold the newly chosen unit before ReflectUnitChange runs,
' because it reads them to decide the direction of conversion. Option Compare Text makes the
' unit-name comparisons case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    '******************Variables used in Modify Database tab*****************

    'are currently present in the GRD_DBModify grid and in which they should be displayed
    'is currently present in the GRD_DBModify grid and in which it should be displayed
    '********************************************************************************

#Region "Modify Database User Control Events"

    ''' <summary>
    ''' The grid is read and written row by row, and the order of grid writes, object updates and
    ''' group summary refreshes differs between pipes and other objects, so the branches below must
    ''' keep their sequence.
    ''' </summary>
    Private Sub ReflectUnitChange(ByVal changeType As unitChangeType)
        'reflects change in units in GRD_DBModify, changes the labels for the
        'appropriate cells, and reflects the unit change in all objects
        'of the selected type (selectedtab)

        Dim dbGrid As RENVEVIAGrid = GRD_DBModify
        ' Holds the row-0 header range whose label is rewritten for whichever unit kind changed.
        Dim currRange As C1.Win.C1FlexGrid.CellRange
        ' Zero means no group row has been seen yet, since scanning starts at row 3. The arrival
        ' of a later group row is what triggers refreshing the previous group's summary.
        Dim lastParentRow As Integer = 0 'stores the row used as a "Parent" row

        ' Multiplier values are stored in the current units, so switching units rescales every
        ' value, unlike a duration change, which only relabels.
        If changeType = unitChangeType.unitChangeMultipliers Then
            Dim newGridLabel As String
            ' MultiplierUnits already holds the new choice, so "Percent" means the values are
            ' currently decimals and are multiplied by 100; for example, 1.25 becomes 125.
            If MultiplierUnits = "Percent" Then
                ' Rows 0 to 2 are never touched by this scan; row 0 receives the multiplier header
                ' label after the loop.
                For i As Integer = 3 To dbGrid.Rows - 1
                    Try
                        ' Pipe rows come in groups: a group row, then either pipe rows or a marker
                        ' row directly below it when the group holds no pipes.
                        If selectedTab = dbObjectTypeEnum.dbPipes Then
                            If dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or _
                            dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then  'we've just encountered a new Parent row
                                ' The previous group's summary is rebuilt only now, after all of
                                ' its child rows above have been rescaled, so
                                ' GetRangeStringForModifyGrid sees the converted values. Groups
                                ' whose next row is the no-pipes marker have nothing to summarise
                                ' and are skipped.
                                If lastParentRow <> 0 Then   'indicates not the first Parent row
                                    If Not dbGrid.RowData(lastParentRow + 1) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                                        Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                                        Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                                        For j As Integer = startCol To endCol
                                            dbGrid.TextMatrix(lastParentRow, j) = GetRangeStringForModifyGrid(lastParentRow, j, dbGRDModifyModifierType.modMultipliers)
                                        Next
                                    End If
                                End If
                                ' Remembered so its summary can be refreshed when the next group
                                ' row, or the end of the grid, is reached.
                                lastParentRow = i
                            ElseIf dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                                'Do nothing because no multipliers exist in this row
                            Else 'this is a Child row, but may not have any values in it (if NOPIPESINGROUP was encountered before)
                                ' Child rows send the object the cell value times 100 while the
                                ' grid cell still holds the old decimal text; the cell itself is
                                ' rescaled after the Try, so these reads must come first. For
                                ' example, a cell holding "0.8" sends "80".
                                UpdateObjectField(dbChangeType.dbModifyMultMaterial, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))) * 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyMultInstallation, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))) * 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyMultMaintenance, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))) * 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyLosses_or_Operation, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))) * 100).ToString, False, "", 0)
                            End If
                        Else 'it's a pump or cv object
                            ' For non-pipe objects the order is reversed: each cell is rescaled in
                            ' place first, and the UpdateObjectField calls below re-read the
                            ' already converted text. They must therefore stay after these
                            ' assignments, or the object would get the old value.
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))) * 100).ToString
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))) * 100).ToString
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))) * 100).ToString
                            ' The losses/operation multiplier is converted and sent only on the
                            ' pumps tab; other non-pipe types leave that column alone.
                            If selectedTab = dbObjectTypeEnum.dbPumps Then dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))) * 100).ToString
                            UpdateObjectField(dbChangeType.dbModifyMultMaterial, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))).ToString, False, "", 0)
                            UpdateObjectField(dbChangeType.dbModifyMultInstallation, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))).ToString, False, "", 0)
                            UpdateObjectField(dbChangeType.dbModifyMultMaintenance, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))).ToString, False, "", 0)
                            If selectedTab = dbObjectTypeEnum.dbPumps Then UpdateObjectField(dbChangeType.dbModifyLosses_or_Operation, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))).ToString, False, "", 0)
                        End If
                    Catch ex As Exception
                        ' A failure is reported with its row number, and the loop continues with
                        ' the next row, so one bad cell does not stop the remaining rows from
                        ' converting.
                        ShowMessage(ex, Me, "Error updating object multipliers units (row " & i & ").")
                    End Try

                    ' This rescaling of every multiplier column of a pipe child row sits outside
                    ' the Try, so it runs for each such row even when the object updates above
                    ' raised an error.
                    If selectedTab = dbObjectTypeEnum.dbPipes And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                        Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                        Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                        For j As Integer = startCol To endCol
                            ' Under Option Strict Off the cell text is widened to Double for the
                            ' multiplication and narrowed to Single before being written back; for
                            ' example, "0.8" becomes 80.
                            dbGrid.TextMatrix(i, j) = CSng(dbGrid.TextMatrix(i, j) * 100.0#)
                        Next
                    End If
                Next 'rows in dbGrid

                ' The last group has no following group row to trigger its refresh inside the
                ' loop, so its summary is rebuilt here once every row is converted.
                If selectedTab = dbObjectTypeEnum.dbPipes And _
                Not dbGrid.RowData(lastParentRow + 1) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                    Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                    Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                    For j As Integer = startCol To endCol
                        dbGrid.TextMatrix(lastParentRow, j) = GetRangeStringForModifyGrid(lastParentRow, j, dbGRDModifyModifierType.modMultipliers)
                    Next
                End If
            ElseIf MultiplierUnits = "Decimal" Then
                ' Mirrors the percent branch with division by 100; for example, 125 becomes 1.25.
                ' The same ordering between grid writes and object updates applies.
                For i As Integer = 3 To dbGrid.Rows - 1
                    Try
                        If selectedTab = dbObjectTypeEnum.dbPipes Then
                            If dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or _
                            dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then  'we've just encountered a new Parent row
                                ' As above, the previous group's summary is computed only after
                                ' its children have been divided down.
                                If lastParentRow <> 0 Then   'indicates not the first Parent row
                                    If Not dbGrid.RowData(lastParentRow + 1) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                                        Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                                        Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                                        For j As Integer = startCol To endCol
                                            dbGrid.TextMatrix(lastParentRow, j) = GetRangeStringForModifyGrid(lastParentRow, j, dbGRDModifyModifierType.modMultipliers)
                                        Next
                                    End If
                                End If
                                lastParentRow = i
                            ElseIf dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                                'Do nothing because no multipliers exist in this row
                            Else 'this is a Child row, but may not have any values in it (if NOPIPESINGROUP was encountered before)
                                ' Object values are derived from the still-unconverted percent
                                ' text, so 80 in the cell sends "0.8".
                                UpdateObjectField(dbChangeType.dbModifyMultMaterial, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))) / 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyMultInstallation, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))) / 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyMultMaintenance, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))) / 100).ToString, False, "", 0)
                                UpdateObjectField(dbChangeType.dbModifyLosses_or_Operation, i, 0, (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))) / 100).ToString, False, "", 0)
                            End If
                        Else 'it's a pump or cv object
                            ' Cells are converted before the object updates below, which read back
                            ' the new decimal text.
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))) / 100).ToString
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))) / 100).ToString
                            dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))) / 100).ToString
                            If selectedTab = dbObjectTypeEnum.dbPumps Then dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation)) = (CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))) / 100).ToString

                            UpdateObjectField(dbChangeType.dbModifyMultMaterial, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaterial))).ToString, False, "", 0)
                            UpdateObjectField(dbChangeType.dbModifyMultInstallation, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultInstallation))).ToString, False, "", 0)
                            UpdateObjectField(dbChangeType.dbModifyMultMaintenance, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultMaintenance))).ToString, False, "", 0)
                            If selectedTab = dbObjectTypeEnum.dbPumps Then UpdateObjectField(dbChangeType.dbModifyLosses_or_Operation, i, 0, CSng(dbGrid.TextMatrix(i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultLosses_Operation))).ToString, False, "", 0)
                        End If
                    Catch ex As Exception
                        ShowMessage(ex, Me, "Error updating object duration units (row " & i & ").")
                    End Try

                    If selectedTab = dbObjectTypeEnum.dbPipes And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup And _
                    Not dbGrid.RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                        Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                        Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                        ' Each multiplier column of a pipe child row is divided after its object
                        ' update, keeping the grid and object values in step.
                        For j As Integer = startCol To endCol
                            dbGrid.TextMatrix(i, j) = CSng(dbGrid.TextMatrix(i, j) / 100.0#)
                        Next
                    End If
                Next 'rows in dbGrid

                ' Refreshes the final group, which no later group row triggered.
                If selectedTab = dbObjectTypeEnum.dbPipes And _
                Not dbGrid.RowData(lastParentRow + 1) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                    Dim startCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol)
                    Dim endCol As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol)
                    For j As Integer = startCol To endCol
                        dbGrid.TextMatrix(lastParentRow, j) = GetRangeStringForModifyGrid(lastParentRow, j, dbGRDModifyModifierType.modMultipliers)
                    Next
                End If
            End If

            'reset the header row labels
            newGridLabel = "Multipliers (" & MultiplierUnits.ToLower & ")"
            ' Assigning Data to the range writes the same label into every row-0 cell from the
            ' first to the last multiplier column, for example "Multipliers (percent)".
            currRange = dbGrid.GetCellRange(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersStartCol), 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colMultipliersEndCol))
            currRange.Data = newGridLabel

            'reflect change in objects
            ApplyUnitChangeToAllObjects(unitChangeType.unitChangeMultipliers)
        End If

        ' A duration change leaves the grid's duration values as they are; only the header text
        ' and the units recorded on each object change.
        If changeType = unitChangeType.unitChangeDuration Then
            'reset the header row labels first
            Dim newGridLabel As String = "Service Duration (" & ServiceDurationUnits.ToLower & ")"
            ' The label spans the duration columns in row 0, in the same way as the multiplier
            ' header.
            currRange = dbGrid.GetCellRange(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol), 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol))
            currRange.Data = newGridLabel

            'reflect in objects
            ApplyUnitChangeToAllObjects(unitChangeType.unitChangeDuration)
        End If

        ' Clears only the local reference; GRD_DBModify itself is unaffected.
        dbGrid = Nothing
    End Sub

    ''' <summary>
    ''' Records the new unit name on each object of the selected type without altering any stored
    ''' value. Pipes are reached directly through PipeObj, while other types are first gathered as
    ''' indices by FillJctArray and then set on the matching JctObj entries.
    ''' </summary>
    Private Sub ApplyUnitChangeToAllObjects(ByVal changeType As unitChangeType)
        'applies the current cost unit change to all the objects of the selecte
        'object (selectedtab)

        Try
            Dim objArray() As Integer
            Dim numObjs As Integer
            Select Case selectedTab
                ' No index list is needed here, because pipes are walked through PipeObj below.
                Case dbObjectTypeEnum.dbPipes
                Case dbObjectTypeEnum.dbPumps
                    ' Gathers every object of the pump type into objArray, with numObjs receiving
                    ' a count.
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, objArray, numObjs, True, -1, CtrlObjectType.ControlHydPUMPTYPE)
                Case dbObjectTypeEnum.dbCVs
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, objArray, numObjs, True, -1, CtrlObjectType.ControlHydFCV)
                Case dbObjectTypeEnum.dbJcts
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, objArray, numObjs, True, -1, CtrlObjectType.ControlHydTANK)
            End Select

            If selectedTab = dbObjectTypeEnum.dbPipes Then
                For Each pipe As Pipe_Cls In PipeObj
                    ' Empty slots in PipeObj are skipped.
                    If Not pipe Is Nothing Then
                        If changeType = unitChangeType.unitChangeMultipliers Then
                            ' Only the unit name is stored here; the values themselves were
                            ' already converted through UpdateObjectField.
                            pipe.CostMultUnits = MultiplierUnits
                        ElseIf changeType = unitChangeType.unitChangeDuration Then
                            pipe.ServiceUnits = ServiceDurationUnits
                        End If
                    End If
                Next pipe
            Else
                For ctr As Integer = 1 To objArray.Length - 1 'the first object is discarded by the FillJctArray() function
                    If changeType = unitChangeType.unitChangeMultipliers Then
                        ' Each remaining entry of objArray is an index into JctObj.
                        JctObj(objArray(ctr)).CostMultUnits = MultiplierUnits
                    ElseIf changeType = unitChangeType.unitChangeDuration Then
                        JctObj(objArray(ctr)).ServiceUnits = ServiceDurationUnits
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any error ends the update partway through, so objects handled before the failure
            ' keep the new units while later ones keep the old.
            ShowMessage(ex, Me, "An error occurred while applying unit change to objects. Calculations may not reflect chosen units.")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the grid's combo close-up event; its body is empty, so closing a cell's drop-down
    ''' triggers no action here.
    ''' </summary>
    Private Sub GRD_DBModify_ComboCloseUp(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DBModify.ComboCloseUp

    End Sub

#End Region

End Class
