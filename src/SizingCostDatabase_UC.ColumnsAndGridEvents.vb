' Drives two C1FlexGrid grids on the sizing cost database control: an assignment grid where each
' object row gets an All/Selected radio pair and one check box per cost database, and a modify
' grid that shows multiplier and service duration values per object or group. Most routines first
' turn a general column enum into the column of the active tab through the two column-mapping
' functions, so they depend on selectedTab being set correctly. MouseEnterCell stores mouseRow and
' mouseCol, and the Click handler later acts on that stored cell. Edits and clicks are refused
' while the cost database panel is locked. Option Compare Text makes every string comparison here
' case-insensitive, including the unit names and the "cancel" result of the unit dialog.
Option Compare Text

Imports C1.Win.C1FlexGrid

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#End Region

#Region " Grid Selection Change Handlers "
    ''' <summary>
    ''' Builds the text for one modify grid cell from the value range found in the rows under a
    ''' group row. The rows are walked through ApplyEditToChildPipes, the minimum and maximum are
    ''' read back from the shared GetModRangeParams, and any failure falls back to a unit-dependent
    ''' default.
    ''' </summary>
    Private Function GetRangeStringForModifyGrid(row As Integer, col As Integer, modType As dbGRDModifyModifierType) As String

        ' Default text is "100" for percent multipliers, "1.00" for decimal multipliers and "0"
        ' for durations; the unit names are matched without regard to case.
        Dim place As String
        If modType = dbGRDModifyModifierType.modMultipliers Then
            If MultiplierUnits = "Percent" Then
                place = "100"
            ElseIf MultiplierUnits = "Decimal" Then
                place = "1.00"
            End If
        ElseIf modType = dbGRDModifyModifierType.modDuration Then
            place = "0"
        End If

        'Determine range of cost database modifier values present in selected grid row
        'Note: for pumps only one modRow is considered here because pump grid does not support a group of pump efficiency curves.
        Dim modRow As New ModifyGridDataRow

        'Initialize modRow
        modRow.ColumnIndex = col

        ' Only the column index is set on modRow, so the walk reads the value in the selected
        ' column of each row it visits.
        Dim rangeString As String = ""

        ' Any exception raised while walking the rows ends in the default text instead of an
        ' error.
        Try
            ' MinVal and MaxVal start at the extreme Single values so that, after the walk, a
            ' value left at its extreme shows that it was never set.
            Dim NewParams As GetModRangeParams = New GetModRangeParams
            NewParams.ModRow = modRow
            NewParams.MinVal = Single.MinValue
            NewParams.MaxVal = Single.MaxValue

            'Apply GetModRange to selected pipe and each of its child pipes (if any are present) thru ApplyEditToChildPipes
            Dim test As New StateParams
            ' StateParams carries the grid and the range accumulator, so the delegate passed below
            ' can reach both for every row it is called with.
            test.grid = Me.GRD_DBModify
            test.StateStorage = NewParams
            Me.ApplyEditToChildPipes(row, AddressOf test.GetModRange)

            'Return String to populate selected grid cell
            If NewParams.MinVal = Single.MinValue Or NewParams.MaxVal = Single.MaxValue Then 'possible MinVal or MaxVal error -- rely on default value
                ' A bound that was never set means no usable value was found, so the unit default
                ' is shown.
                Return place
            ElseIf NewParams.MinVal = NewParams.MaxVal Then 'selected pipe and each of its child pipes (if any are present) have the same cost DB modifier values at selected column
                ' All visited rows agree, for example 1.2 in every row, so the single value is
                ' returned and implicitly converted to a string.
                Return NewParams.MinVal
            Else 'selected pipe and each of its child pipes (if any are present) have unique cost DB modifier values at selected column
                ' The maximum comes first, so values 1.2 and 1.5 give the text "1.5 - 1.2".
                Return NewParams.MaxVal & " - " & NewParams.MinVal
            End If
        Catch ex As Exception
            ' The same default is returned here as in the unset-bound case above.
            Return place
        End Try

    End Function
    ''' <summary>
    ''' Calls editMethod on each row below groupRow, but not on groupRow itself. The walk stops at
    ''' the next cost group, no-cost group or no-pipes-in-group row, or after the last grid row has
    ''' been visited. For example, with groupRow 5, pipe rows 6 and 7, and a cost group at row 8,
    ''' the calls are editMethod(6) and editMethod(7).
    ''' </summary>
    Public Sub ApplyEditToChildPipes(groupRow As Integer, editMethod As Edit)

        'Apply edit to so long as row is of child type
        Dim row As Integer = 1
        With Me.GRD_DBModify
            ' The row type is checked before each call, so a group row directly followed by
            ' another group row gets no calls at all.
            Do Until Me.GRD_DBModify.RowData(groupRow + row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or _
               Me.GRD_DBModify.RowData(groupRow + row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Or _
               Me.GRD_DBModify.RowData(groupRow + row) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup
                ' The delegate receives the absolute grid row: groupRow plus the offset counted so
                ' far.
                editMethod(groupRow + row)
                row += 1

                'Stop when end of grid has been reached
                If groupRow + row > .Rows - 1 Then
                    ' Leaves the loop once the next row index would be past the last grid row.
                    Exit Do
                End If
            Loop
        End With
    End Sub
#End Region

#Region " Grid Adjustment and Setup Routines: Column Hiding and Revealing "
    ''' <summary>
    ''' Unhides one assignment column per cost database, then fills that tab's check boxes row by
    ''' row. The cost database columns sit right after the Selected column; for example, with
    ''' Selected at column 4 and three databases, columns 5 to 7 are shown. With no cost databases
    ''' the column loop does nothing.
    ''' </summary>
    Private Sub RevealAssignmentCDBCols()
        Dim pumps() As Integer
        Dim numPumps As Integer

        'Reveal cost DB columns
        Dim firstColumn As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
        Dim lastColumn As Integer = (GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count)
        ' The same firstColumn and lastColumn range is also used by SizeAssignmentCDBCols.
        For col As Integer = firstColumn To lastColumn
            Me.GRD_DBAssignments.ColHidden(col) = False
        Next

        'Revealing the cost databases is accompanied by call to LoadAssignGridCDBCheckBoxes; hence, check boxes are initialized in the loading step above
        'Note however that this call is not made in selects from RevealAssignmentEDBCols -- any edb selection changes invoke a GRD_DBAssignment_RowColChange event 
        ' which initializes the checkboxes by calling LoadAssignGridCDBCheckBoxes and LoadAssignGridEDBRadioButtons
        Select Case selectedTab
            Case dbObjectTypeEnum.dbPipes
                ' Rows 0 and 1 are header rows, so the scan starts at row 2.
                For i As Integer = 2 To Me.GRD_DBAssignments.Rows - 1
                    If Me.GRD_DBAssignments.RowData(i) = dbGRDAssignPipeRowTypeEnum.rowRangeSet Then
                        'Offset returned row by -1 since cost database check boxes are applied to group object rather than child object
                        LoadAssignGridCDBCheckBoxesByRow(i - 1, i, True, True)
                    ElseIf Me.GRD_DBAssignments.RowData(i) = dbGRDAssignPipeRowTypeEnum.rowPipe Then
                        ' For a pipe row, the object number passed on is the integer held in that
                        ' row's workspace number column.
                        LoadAssignGridCDBCheckBoxesByRow(GetGridCellDataInteger(Me.GRD_DBAssignments, i, dbGRDAssignPipeColEnum.colWkspNumber), i, True, False)
                    End If
                Next
            ' FillJctArray fills the array from index 1 and returns the count. Junction m is
            ' loaded into grid row m + 1, and junctions with optimization level 0 are skipped.
            Case dbObjectTypeEnum.dbPumps
                Call FillJctArray(ObjSelectEnum.ObjSelectAll, pumps, numPumps, True, -1, JunctionTypeEnum.PUMP)
                For m As Integer = 1 To numPumps
                    If JctObj(pumps(m)).JctOptimizationLevel = 0 Then Continue For
                    LoadAssignGridCDBCheckBoxesByRow(pumps(m), m + 1, True, False)
                Next
            Case dbObjectTypeEnum.dbCVs
                ' The same array variable receives the control valves here, and the same row rule
                ' as for pumps is applied.
                Call FillJctArray(ObjSelectEnum.ObjSelectAll, pumps, numPumps, True, -1, JunctionTypeEnum.CONTROL_VALVE)
                For m As Integer = 1 To numPumps
                    If JctObj(pumps(m)).JctOptimizationLevel = 0 Then Continue For
                    LoadAssignGridCDBCheckBoxesByRow(pumps(m), m + 1, True, False)
                Next
            Case dbObjectTypeEnum.dbJcts
                ' On the junction tab, offset counts the junctions that get no grid row, so that
                ' each later junction moves up by one row per skip.
                Call FillJctArray(ObjSelectEnum.ObjSelectAll, pumps, numPumps, True, -1, 0)
                Dim offset As Integer = 0
                For m As Integer = 1 To numPumps
                    If JctObj(pumps(m)).JctOptimizationLevel = 0 Then
                        offset += 1
                        Continue For
                    End If

                    ' Screen losses, control valves, pumps and orifices are left off this tab's
                    ' rows. For example, with junction 1 a pump and junctions 2 and 3 plain
                    ' junctions, offset becomes 1, so junction 2 goes to row 2 and junction 3 to
                    ' row 3.
                    Select Case JctObj(pumps(m)).JctType
                        Case JunctionTypeEnum.SCREEN_LOSS, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.PUMP, JunctionTypeEnum.ORIFICE
                            offset += 1
                            Continue For
                        Case Else
                            LoadAssignGridCDBCheckBoxesByRow(pumps(m), m + 1 - offset, True, False)
                    End Select
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Gives every cost database column of the assignment grid a fixed width of 150. It covers the
    ''' same column range that RevealAssignmentCDBCols unhides.
    ''' </summary>
    Private Sub SizeAssignmentCDBCols()
        Dim firstColumn As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + 1
        Dim lastColumn As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) + CostDBs.Count

        'Dynamic width of cost database col
        For col As Integer = firstColumn To lastColumn
            Me.GRD_DBAssignments.ColWidth(col) = 150
        Next
    End Sub



    ''' <summary>
    ''' Sizes the energy database columns, which exist only on the pumps tab and follow the cost
    ''' database columns. For example, with Selected at column 4, three cost databases and two
    ''' energy databases, columns 8 and 9 are widened.
    ''' </summary>
    Private Sub SizeAssignmentEDBCols()
        If selectedTab <> dbObjectTypeEnum.dbPumps Then Exit Sub

        ' The pump column enum is used directly here instead of the mapping function; this is
        ' consistent because the method has already returned for every other tab.
        Dim firstColumn As Integer = dbGRDAssignPumpColEnum.colSelectedCDBs + CostDBs.Count + 1
        Dim lastColumn As Integer = dbGRDAssignPumpColEnum.colSelectedCDBs + CostDBs.Count + EnergyDBs.Count
        For col As Integer = firstColumn To lastColumn
            Me.GRD_DBAssignments.ColWidth(col) = 150
        Next
    End Sub

    Private Sub HideAssignmentCDBCols_DEAD()

    End Sub
    Private Sub RevealAssignmentEDBCols_DEAD()

    End Sub
    Private Sub HideAssignmentEDBCols_DEAD()
        If selectedTab <> dbObjectTypeEnum.dbPumps Then Exit Sub
    End Sub
    Private Sub HideModifyDBCols_DEAD(objectType As dbObjectTypeEnum)

    End Sub
    ''' <summary>
    ''' Hides every modify grid column from duration start to duration end, changes the header to
    ''' the caption without units, and moves the unit buttons to match the new column layout.
    ''' </summary>
    Private Sub HideModifyDurationCols()
        For col As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart) To GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd)
            Me.GRD_DBModify.ColHidden(col) = True
            SetModifyDurationHeader(False)
            PlaceUnitButtonsOnModifyGrid()
        Next
    End Sub
    ''' <summary>
    ''' Does the reverse of HideModifyDurationCols: it shows the duration columns, adds the unit
    ''' name to the header and moves the unit buttons.
    ''' </summary>
    Private Sub RevealModifyDurationCols()
        For col As Integer = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart) To GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd)
            Me.GRD_DBModify.ColHidden(col) = False
            SetModifyDurationHeader(True)
            PlaceUnitButtonsOnModifyGrid()
        Next
    End Sub
    ''' <summary>
    ''' Writes the service duration caption into header row 0, across the columns from the duration
    ''' start marker to the end marker.
    ''' </summary>
    Private Sub SetModifyDurationHeader(ByVal showUnits As Boolean)
        Dim crng As CellRange = Me.GRD_DBModify.GetCellRange(0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationStartCol), 0, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol))
        If showUnits Then
            ' The unit name is lowercased, so a ServiceDurationUnits value of "Years" gives
            ' "Service Duration (years)".
            crng.Data = "Service Duration (" & ServiceDurationUnits.ToLower & ")"
        Else
            crng.Data = "Service Duration"
        End If
    End Sub
    ''' <summary>
    ''' Converts a general assignment column into the column of the active tab's enum. It returns -1
    ''' for a general column the tab does not map. If selectedTab matches no case, the function ends
    ''' without a Return and so gives Integer's default of 0.
    ''' </summary>
    Private Function GetAssignGridObjectColFromGeneralCol(generalCol As dbGRDAssignGeneralColEnum) As Integer

        Select Case selectedTab
            Case dbObjectTypeEnum.dbPipes
                Select Case generalCol
                    Case dbGRDAssignGeneralColEnum.colWkspNumber : Return dbGRDAssignPipeColEnum.colWkspNumber
                    ' On every tab, the general name column maps to that tab's group name column.
                    Case dbGRDAssignGeneralColEnum.colName : Return dbGRDAssignPipeColEnum.colGroupName
                    Case dbGRDAssignGeneralColEnum.colAllCDBs : Return dbGRDAssignPipeColEnum.colAllCDBs
                    Case dbGRDAssignGeneralColEnum.colSelectedCDBs : Return dbGRDAssignPipeColEnum.colSelectedCDBs
                    Case Else : Return -1
                End Select
            Case dbObjectTypeEnum.dbPumps
                Select Case generalCol
                    Case dbGRDAssignGeneralColEnum.colWkspNumber : Return dbGRDAssignPumpColEnum.colWkspNumber
                    Case dbGRDAssignGeneralColEnum.colName : Return dbGRDAssignPumpColEnum.colGroupName
                    Case dbGRDAssignGeneralColEnum.colAllCDBs : Return dbGRDAssignPumpColEnum.colAllCDBs
                    Case dbGRDAssignGeneralColEnum.colSelectedCDBs : Return dbGRDAssignPumpColEnum.colSelectedCDBs
                    Case Else : Return -1
                End Select

            Case dbObjectTypeEnum.dbCVs
                Select Case generalCol
                    Case dbGRDAssignGeneralColEnum.colWkspNumber : Return dbGRDAssignValveColEnum.colWkspNumber
                    Case dbGRDAssignGeneralColEnum.colName : Return dbGRDAssignValveColEnum.colGroupName

                    Case dbGRDAssignGeneralColEnum.colAllCDBs : Return dbGRDAssignValveColEnum.colAllCDBs
                    Case dbGRDAssignGeneralColEnum.colSelectedCDBs : Return dbGRDAssignValveColEnum.colSelectedCDBs
                    Case Else : Return -1
                End Select

            Case dbObjectTypeEnum.dbJcts
                Select Case generalCol
                    Case dbGRDAssignGeneralColEnum.colWkspNumber : Return dbGRDAssignJctColEnum.colWkspNumber
                    Case dbGRDAssignGeneralColEnum.colName : Return dbGRDAssignJctColEnum.colGroupName

                    Case dbGRDAssignGeneralColEnum.colAllCDBs : Return dbGRDAssignJctColEnum.colAllCDBs
                    Case dbGRDAssignGeneralColEnum.colSelectedCDBs : Return dbGRDAssignJctColEnum.colSelectedCDBs
                    Case Else : Return -1
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Converts a general modify column into the active tab's column. The function has no As
    ''' clause, so its result is an Object that callers use as an integer. The start and end markers
    ''' map to the first and last real column of each block, so loops from start to end cover the
    ''' whole block.
    ''' </summary>
    Private Function GetModifyGridObjectColFromGeneralCol(generalCol As dbGRDModifyGeneralColEnum)
        Select Case Me.selectedTab
            Case dbObjectTypeEnum.dbPipes
                Select Case generalCol
                    ' On the pipes tab, the workspace number entry maps to the group name column.
                    Case dbGRDModifyGeneralColEnum.colWkspNumber : Return dbGRDModifyPipeColEnum.colGroupName
                    Case dbGRDModifyGeneralColEnum.colMultipliersStartCol : Return dbGRDModifyPipeColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultMaterial : Return dbGRDModifyPipeColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultInstallation : Return dbGRDModifyPipeColEnum.colMultInstallation
                    Case dbGRDModifyGeneralColEnum.colMultMaintenance : Return dbGRDModifyPipeColEnum.colMultMaintenance
                    ' The shared losses/operation multiplier maps to the losses column for pipes
                    ' and to the operation column for pumps. Valves and junctions have no such
                    ' column, so the entry falls through to -1 for them.
                    Case dbGRDModifyGeneralColEnum.colMultLosses_Operation : Return dbGRDModifyPipeColEnum.colMultLosses
                    Case dbGRDModifyGeneralColEnum.colMultipliersEndCol : Return dbGRDModifyPipeColEnum.colMultLosses
                    Case dbGRDModifyGeneralColEnum.colDurationStartCol : Return dbGRDModifyPipeColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurFull : Return dbGRDModifyPipeColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurPartial : Return dbGRDModifyPipeColEnum.colDurPartial
                    Case dbGRDModifyGeneralColEnum.colDurStart : Return dbGRDModifyPipeColEnum.colDurStart
                    Case dbGRDModifyGeneralColEnum.colDurEnd : Return dbGRDModifyPipeColEnum.colDurEnd
                    Case dbGRDModifyGeneralColEnum.colDurationEndCol : Return dbGRDModifyPipeColEnum.colDurEnd
                End Select

            Case dbObjectTypeEnum.dbPumps
                Select Case generalCol
                    Case dbGRDModifyGeneralColEnum.colWkspNumber : Return dbGRDModifyPumpColEnum.colWkspNumber
                    Case dbGRDModifyGeneralColEnum.colMultipliersStartCol : Return dbGRDModifyPumpColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultMaterial : Return dbGRDModifyPumpColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultInstallation : Return dbGRDModifyPumpColEnum.colMultInstallation
                    Case dbGRDModifyGeneralColEnum.colMultMaintenance : Return dbGRDModifyPumpColEnum.colMultMaintenance
                    Case dbGRDModifyGeneralColEnum.colMultLosses_Operation : Return dbGRDModifyPumpColEnum.colMultOperation
                    Case dbGRDModifyGeneralColEnum.colMultipliersEndCol : Return dbGRDModifyPumpColEnum.colMultOperation
                    Case dbGRDModifyGeneralColEnum.colDurationStartCol : Return dbGRDModifyPumpColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurFull : Return dbGRDModifyPumpColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurPartial : Return dbGRDModifyPumpColEnum.colDurPartial
                    Case dbGRDModifyGeneralColEnum.colDurStart : Return dbGRDModifyPumpColEnum.colDurStart
                    Case dbGRDModifyGeneralColEnum.colDurEnd : Return dbGRDModifyPumpColEnum.colDurEnd
                    Case dbGRDModifyGeneralColEnum.colDurationEndCol : Return dbGRDModifyPumpColEnum.colDurEnd
                End Select

            Case dbObjectTypeEnum.dbCVs
                Select Case generalCol
                    Case dbGRDModifyGeneralColEnum.colWkspNumber : Return dbGRDModifyValveColEnum.colWkspNumber
                    Case dbGRDModifyGeneralColEnum.colMultipliersStartCol : Return dbGRDModifyValveColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultMaterial : Return dbGRDModifyValveColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultInstallation : Return dbGRDModifyValveColEnum.colMultInstallation
                    Case dbGRDModifyGeneralColEnum.colMultMaintenance : Return dbGRDModifyValveColEnum.colMultMaintenance
                    ' For valves the multiplier block ends at maintenance; the junction tab below
                    ' works the same way.
                    Case dbGRDModifyGeneralColEnum.colMultipliersEndCol : Return dbGRDModifyValveColEnum.colMultMaintenance
                    Case dbGRDModifyGeneralColEnum.colDurationStartCol : Return dbGRDModifyValveColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurFull : Return dbGRDModifyValveColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurPartial : Return dbGRDModifyValveColEnum.colDurPartial
                    Case dbGRDModifyGeneralColEnum.colDurStart : Return dbGRDModifyValveColEnum.colDurStart
                    Case dbGRDModifyGeneralColEnum.colDurEnd : Return dbGRDModifyValveColEnum.colDurEnd
                    Case dbGRDModifyGeneralColEnum.colDurationEndCol : Return dbGRDModifyValveColEnum.colDurEnd
                End Select

            Case dbObjectTypeEnum.dbJcts
                Select Case generalCol
                    Case dbGRDModifyGeneralColEnum.colWkspNumber : Return dbGRDModifyJctColEnum.colWkspNumber
                    Case dbGRDModifyGeneralColEnum.colMultipliersStartCol : Return dbGRDModifyJctColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultMaterial : Return dbGRDModifyJctColEnum.colMultMaterial
                    Case dbGRDModifyGeneralColEnum.colMultInstallation : Return dbGRDModifyJctColEnum.colMultInstallation
                    Case dbGRDModifyGeneralColEnum.colMultMaintenance : Return dbGRDModifyJctColEnum.colMultMaintenance
                    Case dbGRDModifyGeneralColEnum.colMultipliersEndCol : Return dbGRDModifyJctColEnum.colMultMaintenance
                    Case dbGRDModifyGeneralColEnum.colDurationStartCol : Return dbGRDModifyJctColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurFull : Return dbGRDModifyJctColEnum.colDurFull
                    Case dbGRDModifyGeneralColEnum.colDurPartial : Return dbGRDModifyJctColEnum.colDurPartial
                    Case dbGRDModifyGeneralColEnum.colDurStart : Return dbGRDModifyJctColEnum.colDurStart
                    Case dbGRDModifyGeneralColEnum.colDurEnd : Return dbGRDModifyJctColEnum.colDurEnd
                    Case dbGRDModifyGeneralColEnum.colDurationEndCol : Return dbGRDModifyJctColEnum.colDurEnd
                End Select
        End Select
        ' Reached for any tab or general column that has no mapping above.
        Return -1
    End Function
    Private Sub RevealModifyDBCols_DEAD(objectType As dbObjectTypeEnum)

    End Sub
#End Region

#Region " GRD_DBModify Event Handlers "
    ''' <summary>
    ''' Docks the contracted modify panel to the top. While the assignment panel is expanded and no
    ''' load is running, the splitter is moved to a fixed 900.
    ''' </summary>
    Private Sub PNL_ModifyDB_PanelContracted(p As AFTPanelXpand) Handles PNL_ModifyDB.PanelContracted
        'Buffer flag to prevent recursive invocation
        pnlClickFlag = True

        Me.PNL_ModifyDB.Dock = DockStyle.Top

        If Me.PNL_AssignDB.IsExpanded = True And LoadFlag = False Then
            Me.SPL.SplitPosition = 900
        End If

        'Reset flag to enable recursive invocation
        pnlClickFlag = False
    End Sub

    ''' <summary>
    ''' Fills the remaining space with the expanded modify panel and, if the assignment panel is
    ''' expanded, restores the splitter position stored in previousSplitterPosition.
    ''' </summary>
    Private Sub PNL_ModifyDB_PanelExpanded(p As AFTPanelXpand) Handles PNL_ModifyDB.PanelExpanded
        'Buffer flag to prevent recursive invocation
        pnlClickFlag = True

        Me.PNL_ModifyDB.Dock = DockStyle.Fill

        If Me.PNL_AssignDB.IsExpanded = True Then
            Me.SPL.SplitPosition = Me.previousSplitterPosition
        End If

        'Reset flag to enable recursive invocation
        pnlClickFlag = False
    End Sub

    ''' <summary>
    ''' When the modify panel is locked, stores the click point shifted by 7 pixels each way and
    ''' shows the lock indicator there.
    ''' </summary>
    Private Sub GRD_DBModify_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_DBModify.MouseDown
        If OptimizationData.PanelLockStatus(PanelLockEnum.opt_DB_Modify) = True Then
            MouseX_Mod = e.X + 7
            MouseY_Mod = e.Y - 7

            ShowLockNearMouse(gridTypeEnum.Modify)
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the grid on hover only when no cell editor is open, so an edit in progress
    ''' keeps its focus.
    ''' </summary>
    Private Sub GRD_DBModify_MouseEnter(sender As Object, e As System.EventArgs) Handles GRD_DBModify.MouseEnter
        If Me.GRD_DBModify.Editor Is Nothing Then
            If Me.GRD_DBModify.Focused = False Then
                Me.GRD_DBModify.Focus()
            End If
        End If

        ' The disabled-row tooltip is switched off on entry; MouseEnterCell switches it on again
        ' where it applies.
        Me.TT_DisableInfo.Active = False
    End Sub

    ''' <summary>
    ''' Stores the hovered cell for the Click handlers, which act on mouseRow and mouseCol instead
    ''' of on event arguments.
    ''' </summary>
    Private Sub GRD_DBModify_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_DBModify.MouseEnterCell
        mouseCol = e.Col
        mouseRow = e.Row

        'Added disabling information for pipe grids when using cost opt
        If Me.selectedTab = dbObjectTypeEnum.dbPipes Then
            If OptimizationData.OptimizeLevel <> OptimizationMode.CostOptimization Then
                ' The tooltip applies only to data cells right of column 1 and below header rows 0
                ' to 2, on cost group rows, when cost optimization is not the active mode.
                If e.Col > 1 And e.Row > 2 Then
                    If Me.GRD_DBModify.RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Then
                        ' A cost group row with no check box in column 1 is the case that shows
                        ' the disable tooltip.
                        If Me.GRD_DBModify.GetCellCheck(e.Row, 1) = CheckEnum.None Then
                            Me.TT_DisableInfo.Active = True
                        Else
                            Me.TT_DisableInfo.Active = False
                        End If
                    Else
                        Me.TT_DisableInfo.Active = False
                    End If
                Else
                    Me.TT_DisableInfo.Active = False
                End If
            Else
                Me.TT_DisableInfo.Active = False
            End If
        Else
            Me.TT_DisableInfo.Active = False
        End If
    End Sub

    Private Sub GRD_DBModify_TextChanged(sender As Object, e As EventArgs) Handles GRD_DBModify.TextChanged

    End Sub

    ''' <summary>
    ''' Only the multiplier and duration cells of object rows are typed in; a locked panel edits
    ''' nothing.
    ''' </summary>
    Private Sub GRD_DBModify_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_DBModify.BeforeEdit
        ' Rows 0 to 2 are headers and column 0 is the fixed column, so edits there are cancelled
        ' along with every edit while the cost database panel is locked.
        If OptimizationData.PanelLockStatus(OptimizationPanelsEnum.costDB) = True Or e.Row < 3 Or e.Col < 1 Then
            e.Cancel = True
        ElseIf GRD_DBModify.RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup And selectedTab = dbObjectTypeEnum.dbPipes Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The unit buttons sit on the header cells, so they follow the columns.
    ''' </summary>
    Private Sub GRD_DBModify_AfterScroll(sender As Object, e As EventArgs) Handles GRD_DBModify.AfterScroll, GRD_DBModify.AfterResizeColumn
        PlaceUnitButtonsOnModifyGrid()
    End Sub

    ''' <summary>
    ''' Moves the database panel buttons after a scroll or column resize so they stay over their
    ''' header cells.
    ''' </summary>
    Private Sub GRD_DBAssignments_AfterScroll(sender As Object, e As EventArgs) Handles GRD_DBAssignments.AfterScroll, GRD_DBAssignments.AfterResizeColumn
        PlaceDBPanelButtons()
    End Sub

    ''' <summary>
    ''' The library cells are check boxes and the All and Selected cells a radio pair, set by
    ''' clicking; the header rows and the number and name columns are not edited.
    ''' </summary>
    Private Sub GRD_DBAssignments_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_DBAssignments.BeforeEdit
        ' The leftmost editable column depends on the tab, so the limit is taken from the mapped
        ' All column.
        If OptimizationData.PanelLockStatus(OptimizationPanelsEnum.costDB) = True Or e.Row < 2 Or e.Col < GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs) Then e.Cancel = True
    End Sub

    Private Sub GRD_DBAssignments_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_DBAssignments.MouseDown
        If OptimizationData.PanelLockStatus(OptimizationPanelsEnum.costDB) = True Then
            MouseX_Assign = e.X + 7
            MouseY_Assign = e.Y - 7

            ShowLockNearMouse(gridTypeEnum.Assign)
        End If
    End Sub

    Private Sub GRD_DBAssignments_MouseEnter(sender As Object, e As System.EventArgs) Handles GRD_DBAssignments.MouseEnter
        If Me.GRD_DBAssignments.Editor Is Nothing Then
            If Me.GRD_DBAssignments.Focused = False Then
                Me.GRD_DBAssignments.Focus()
            End If
        End If
        Me.TT_DisableInfo.Active = False
    End Sub

    Private Sub GRD_DBAssignments_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_DBAssignments.MouseEnterCell
        mouseCol = e.Col
        mouseRow = e.Row
    End Sub

    ''' <summary>
    ''' On the pipes tab a click on a library header opens the menu that sets it on all pipes. On an
    ''' object row the All and Selected cells are a radio pair and each library cell a check box;
    ''' the change goes to the object, or to every pipe of a size range row.
    ''' </summary>
    Private Sub GRD_DBAssignments_Click(sender As Object, e As EventArgs) Handles GRD_DBAssignments.Click
        ' A locked panel ignores the click completely, so no radio button, check box or object
        ' field changes.
        If OptimizationData.PanelLockStatus(OptimizationPanelsEnum.costDB) = True Then Exit Sub
        Dim AllCol As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs)
        Dim SelectedCol As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs)
        Dim IsRangeSet As Boolean = False
        Dim DBIndex As Integer

        With GRD_DBAssignments
            ' Only clicks from row 1 down, and from the All column through the last cost database
            ' column, are handled.
            If mouseRow < 1 Or mouseRow > .Rows - 1 Or mouseCol < AllCol Or mouseCol > SelectedCol + CostDBs.Count Then Exit Sub
            If mouseRow = 1 Then
                ' On the pipes tab, a header click on any handled column except Selected opens the
                ' set-for-all menu for that column; header clicks on other tabs do nothing.
                If selectedTab = dbObjectTypeEnum.dbPipes And mouseCol <> SelectedCol Then SetupMenu(mouseCol)
                Exit Sub
            End If
            ' On the pipes tab, only range-set and pipe rows accept clicks; IsRangeSet tells
            ' UpdateObjectField to apply the change to the whole range.
            If selectedTab = dbObjectTypeEnum.dbPipes Then
                If .RowData(mouseRow) <> dbGRDAssignPipeRowTypeEnum.rowRangeSet And .RowData(mouseRow) <> dbGRDAssignPipeRowTypeEnum.rowPipe Then Exit Sub
                IsRangeSet = (.RowData(mouseRow) = dbGRDAssignPipeRowTypeEnum.rowRangeSet)
            End If

            ' The radio pair is set before the field update: clicking All checks All, and clicking
            ' Selected or any database box checks Selected and clears All.
            SetGridRadioButtonState(GRD_DBAssignments, If(mouseCol = AllCol, Classic.CellCheckedSettings.Checked, Classic.CellCheckedSettings.Unchecked), mouseRow, AllCol)
            SetGridRadioButtonState(GRD_DBAssignments, If(mouseCol = AllCol, Classic.CellCheckedSettings.Unchecked, Classic.CellCheckedSettings.Checked), mouseRow, SelectedCol)
            If mouseCol = AllCol Then
                UpdateObjectField(dbChangeType.dbAssignCBDAll, mouseRow, mouseCol, "", IsRangeSet)
            ElseIf mouseCol = SelectedCol Then
                UpdateObjectField(dbChangeType.dbAssignCBDSelected, mouseRow, mouseCol, "", IsRangeSet)
            Else
                ' The cost database index is zero-based from the column after Selected; with
                ' Selected at 4, a click in column 6 gives index 1, the second database.
                DBIndex = mouseCol - SelectedCol - 1
                ' The cell's current check state decides whether the database is added to the
                ' object or removed from it.
                If .GetCellCheck(mouseRow, mouseCol) = CheckEnum.Checked Then
                    UpdateObjectField(dbChangeType.dbAssignCBDCheckSingle, mouseRow, mouseCol, "", IsRangeSet, CostDBs(DBIndex), DBIndex)
                Else
                    UpdateObjectField(dbChangeType.dbAssignCDBUncheckSingle, mouseRow, mouseCol, "", IsRangeSet, CostDBs(DBIndex), DBIndex)
                End If
            End If
            ' After the object update, the row is checked for an invalid cost database selection.
            CheckForInvalidCDBSelectionByRow(mouseRow)
        End With
    End Sub

#End Region

#Region " PNL_ModifyDB Event Handlers "
    Private Sub BTN_MultipliersUnits_Click(sender As Object, e As EventArgs) Handles BTN_MultipliersUnits.Click
        ' Keeps the old unit, so the comparison below can tell an actual change from no change.
        Dim prevMult As Object = Me.MultiplierUnits

        Dim x As ChangeUnits_Form = New ChangeUnits_Form
        x.StartPosition = FormStartPosition.CenterParent
        x.FormUsage = 1
        x.ObjType = -1

        ' The dialog is modal, and its label text is read only after it closes, before the form is
        ' disposed.
        x.ShowDialog()
        Me.MultiplierUnits = x.LBL_Grid.Text
        x.Dispose()

        'Issue a unit change reflection if prevMult and newMult are different strings and a cancel option was not taken
        If prevMult <> Me.MultiplierUnits And Me.MultiplierUnits <> "cancel" Then
            ' The reflection runs only for a real change that is not "cancel", and the comparison
            ' ignores case.
            Me.ReflectUnitChange(unitChangeType.unitChangeMultipliers)
        End If

        'Reset x.LBL_Grid.Text on a cancel selection
        If Me.MultiplierUnits = "cancel" Then Me.MultiplierUnits = prevMult
    End Sub

    ''' <summary>
    ''' Works like the multiplier unit button, but for service duration units: it places the dialog
    ''' at the button location and reflects a duration unit change.
    ''' </summary>
    Private Sub BTN_DurationUnits_Click(sender As Object, e As EventArgs) Handles BTN_DurationUnits.Click
        Dim prevDurUnit As Object = Me.ServiceDurationUnits

        Dim x As ChangeUnits_Form = New ChangeUnits_Form
        x.Location = Me.BTN_DurationUnits.Location
        x.FormUsage = 1
        x.ObjType = 0
        x.ShowDialog()
        ' On cancel the label holds "cancel", which is replaced by the previous unit two lines
        ' below, after the change check.
        Me.ServiceDurationUnits = x.LBL_Grid.Text
        x.Dispose()

        'Issue a unit change reflection if prevDurUnit and DurationUnits are different strings and a cancel option was not taken
        If prevDurUnit <> Me.ServiceDurationUnits And Me.ServiceDurationUnits <> "cancel" Then
            Me.ReflectUnitChange(unitChangeType.unitChangeDuration)
        End If
        'Reset x.LBL_Grid.Text on a cancel selection
        If Me.ServiceDurationUnits = "cancel" Then Me.ServiceDurationUnits = prevDurUnit
    End Sub

    ''' <summary>
    ''' Expands every cost group and no-cost group row below the three header rows.
    ''' </summary>
    Private Sub OPT_DisplayDBModify_All_Click(sender As Object, e As EventArgs) Handles OPT_SetDBModify_All.Click
        With Me.GRD_DBModify
            For r As Integer = 3 To .Rows - 1
                If .RowData(r) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(r) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    .IsCollapsed(r) = False
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Collapses every cost group and no-cost group row below the header rows.
    ''' </summary>
    Private Sub OPT_DisplayDBModify_CollapseAll_Click(sender As Object, e As EventArgs) Handles OPT_SetDBModify_CollapseAll.Click
        With Me.GRD_DBModify
            For r As Integer = 3 To .Rows - 1

                If Me.selectedTab = dbObjectTypeEnum.dbPipes Then
                    ' On the pipes tab, rows without a check box in column 1 are skipped, so those
                    ' groups stay as they are.
                    If .GetCellCheck(r, 1) = CheckEnum.None Then Continue For
                End If

                If .RowData(r) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(r) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    .IsCollapsed(r) = True
                End If
            Next
        End With
    End Sub

#End Region

End Class
