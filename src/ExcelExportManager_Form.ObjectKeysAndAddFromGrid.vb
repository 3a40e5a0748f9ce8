' Converts between object keys and display strings for the export list, and appends one export row
' to GRD_ExportObjs describing where the user clicked in an output grid. AddFromGrid first works
' out the source object type from the grid's name or tag. It then picks an export type from the
' mouse-down row and column (table, column, row or single value). Finally it fills columns 0 to
' 12, storing display text beside an integer set with SetGridCellDataInteger, and uses
' GetObjectFromKey for the object name. The sentinel keys -1, -1000 and -999/-9999/-99999 map to
' NONE_STRING, ALL_STRING and NA_STRING, and GetKeyFromObject maps those strings back to -1, -1000
' and -99999.
Imports System.IO
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid.Classic.CellPropertySettings
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Data.ExpressionEditor
Imports System.Data.SqlTypes

Partial Friend Class ExcelExportManager_Form
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Key is ByRef because a failed lookup rewrites it to -99999. The caller's stored key then
    ''' agrees with the NA_STRING text that is returned. Sentinel keys are checked before the export
    ''' type, so they win even for graph exports.
    ''' </summary>
    Private Function GetObjectFromKey(ByVal ExportType As ExcelExportManager.ExportTypeEnum, SourceObjectType As objtypesEnum, ByRef Key As Integer, Optional ByVal GraphName As String = "") As String
        If Key = -1 Then
            Return ExcelExportManager.NONE_STRING
        ElseIf Key = -999 Or Key = -9999 Or Key = -99999 Then
            Return ExcelExportManager.NA_STRING ' Used as a placeholder for now in situations where N/A can used but are valid Keys...
        ElseIf Key = -1000 Then
            Return ExcelExportManager.ALL_STRING
        ElseIf ExportType = ExcelExportManager.ExportTypeEnum.grdExportTypeGraph Then
            'Exporting graph
            GetUserGraphsIntoList(SourceObjectType)
            ' With no graph name, Key is used as a position in ListOfGraphItems rather than as an
            ' object ID. ListOfGraphItems is read only after the GetUserGraphsIntoList call above.
            If GraphName = "" Then
                Return ListOfGraphItems(Key)
            Else
                ' Matching is by substring, and the first entry containing GraphName wins. If no
                ' entry matches, the loop ends without a Return and the function gives back the
                ' String default, Nothing.
                For Each s In ListOfGraphItems
                    If s.Contains(GraphName) Then
                        Return s
                    End If
                Next
            End If
        Else
            'Fix for CR28390
            Try
                ' A key missing from the list for this type raises an exception. The catch turns
                ' that into NA_STRING and sets the caller's key to -99999.
                Return ObjLists(SourceObjectType).Item(Key) 'Need try to catch when value doesn't exist in object type.
            Catch ex As Exception
                Key = -99999
                Return ExcelExportManager.NA_STRING
            End Try
        End If

    End Function
    ''' <summary>
    ''' Reverse of GetObjectFromKey for the export grid's text cells. The three sentinel strings are
    ''' tested before any list lookup, so they never reach ObjLists.
    ''' </summary>
    Private Function GetKeyFromObject(ByVal ObjectType As objtypesEnum, ByVal ObjectString As String) As Integer
        'Takes the Object String and object type and converts it to an Object ID which can be used in program logic
        'We have to worry about GetObjectPHCBCKeyfromComboBox because it's a two way combobox, but for simple output objects where just
        'Writing a string we can just do a lookup in the collection.  If someone issues the same Object name for two objects in the same order
        'I feel safe in not worrying about that.
        If ObjectString = ExcelExportManager.NONE_STRING Then
            Return -1
        ElseIf ObjectString = ExcelExportManager.NA_STRING Then
            Return -99999
        ElseIf ObjectString = ExcelExportManager.ALL_STRING Then
            Return -1000
        Else
            ' IndexOfValue finds the position of the first entry whose value equals ObjectString,
            ' and the key at that same position is returned. If two objects share a name, the one
            ' earlier in key order is chosen.
            Return ObjLists(ObjectType).Keys(ObjLists(ObjectType).IndexOfValue(ObjectString)) ' used to be .IndexOfKey
        End If
    End Function

    ''' <summary>
    ''' Returns the name of the first object with a positive key, in the list's key order. Zero and
    ''' negative keys are skipped, which keeps sentinel entries out.
    ''' </summary>
    Private Function GetFirstObject(ByVal SourceObjectType As objtypesEnum) As String
        Dim ObjectKey As Integer
        ' A type with no list, or an empty list, yields NA_STRING. If every key is zero or below,
        ' the loop finishes with no Return and the result is Nothing.
        If Not ObjLists.ContainsKey(SourceObjectType) OrElse ObjLists(SourceObjectType).Count = 0 Then Return ExcelExportManager.NA_STRING
        For Each ObjectKey In ObjLists(SourceObjectType).Keys
            If ObjectKey > 0 Then Return ObjLists(SourceObjectType).Item(ObjectKey)
        Next
    End Function
    ''' <summary>
    ''' Follows the same sentinel scheme as GetObjectFromKey, but only -999 maps to NA here. There
    ''' is no exception handling, so a missing ParameterID raises to the caller.
    ''' </summary>
    Private Function GetParameterOutputControlNamefromKey(ByVal SourceObjectType As objtypesEnum, ByVal ParameterID As Integer) As String
        If ParameterID = -1 Then
            Return ExcelExportManager.NONE_STRING
        ElseIf ParameterID = -999 Then
            Return ExcelExportManager.NA_STRING
        ElseIf ParameterID = -1000 Then
            Return ExcelExportManager.ALL_STRING
        Else
            Return ObjLists(SourceObjectType).Item(ParameterID)
        End If
    End Function

    'SHOULD REPLACE THIS WITH GETTING TAG INSTEAD OF PASSING GRID
    Private Sub AddFromGrid(ByRef QuickGrid As RENVEVIAGrid)

        Dim GridTableRow As Integer
        Dim MouseDownLocation As Integer = QuickGrid.MouseRow
        Dim MouseDownColumn As Integer = QuickGrid.MouseCol

        'Id rather not ignore the mouse down col... It's causing problems we can't fix easily and isn't producing the expected results.  Don't do it.  More trouble than it's worth... 
        If EXE_Mode Then On Error Resume Next

        Dim ExportTypeInteger As ExcelExportManager.ExportTypeEnum 'stuff we need to find
        Dim EndingRowMouseDown, StartingRowMouseDown, StartingColMouseDown, EndingColMouseDown As Integer
        Dim SourceObjectType As objtypesEnum

        'find the object source
        Select Case QuickGrid.Name
            ' The grid name is checked first, and the tag is consulted only for grids not named
            ' here.
            Case "GRD_GSCGoals"
                SourceObjectType = objtypesEnum.objtypeGSCGoal
            Case "GRD_GSCVariables"
                SourceObjectType = objtypesEnum.objtypeGSCVariable
            Case "GRD_CostReport"
                SourceObjectType = objtypesEnum.objtypeCostReport
            Case Else
                Select Case QuickGrid.Tag
                    Case FORMOutput.GridTagPipe
                        SourceObjectType = objtypesEnum.objtypePipe
                    Case FORMOutput.GridTagPipeTransient
                        SourceObjectType = objtypesEnum.objtypePipeTransient
                    Case FORMOutput.GridTagJctTransient
                        SourceObjectType = objtypesEnum.objtypeJctTransient
                    Case FORMOutput.GridTagPipeHeatTransfer
                        SourceObjectType = objtypesEnum.objtypePipeHTOutput
                    Case FORMOutput.GridTagForceSummary
                        SourceObjectType = objtypesEnum.objtypeForceSet
                    Case FORMOutput.GridTagPipeSlurry
                        SourceObjectType = objtypesEnum.objtypeSlurryOutput
                    Case FORMOutput.GridTagPipeSlurryTransient
                        SourceObjectType = objtypesEnum.objtypeSlurryTransient
                    Case FORMOutput.GridTagPipeMaxMinSummary
                        SourceObjectType = objtypesEnum.objtypePipeTransientMaxMin
                    Case FORMOutput.GridTagPipeInternal
                        SourceObjectType = objtypesEnum.objtypePipeInternal
                    Case FORMOutput.GridTagPipeOptimization
                        SourceObjectType = objtypesEnum.objtypeSizingSizingTable
                    Case FORMOutput.GridTagPipeConstraints
                        SourceObjectType = objtypesEnum.objtypeSizingPipeDesignReq
                    ' The database-source and junction-optimization tags leave SourceObjectType at
                    ' its initial value.
                    Case FORMOutput.GridTagPipeDatabaseSource
                        'Do NOOP because we never have this one already
                    Case FORMOutput.GridTagJctOptimization
                        'Do NOOP because we never have this one already
                    Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.None)
                        SourceObjectType = objtypesEnum.objtypeSizingJctDesignReq
                    Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.PUMP)
                        SourceObjectType = objtypesEnum.objtypeSizingPumpDesignReq
                    Case FORMOutput.GridTagJctConstraints(JunctionTypeEnum.CONTROL_VALVE)
                        SourceObjectType = objtypesEnum.objtypeSizingControlValveDesignReq
                    Case FORMOutput.GridTagJctDatabaseSource
                        'Do NOOP because we never have this one already
                    Case FORMOutput.GridTagJct
                        SourceObjectType = objtypesEnum.objtypeJct
                    Case Else
                        ' Tags 1 to 29 of GridTagJctAll are compared, and the first match marks
                        ' the grid as a junction grid.
                        For JctGridTagIndex = 1 To 29
                            If FORMOutput.GridTagJctAll(JctGridTagIndex) = QuickGrid.Tag Then
                                SourceObjectType = objtypesEnum.objtypeJct
                                Exit For
                            End If
                        Next
                        ' The summary tags are searched only when the junction loop left
                        ' SourceObjectType equal to objtypeBoth.
                        If (SourceObjectType = objtypesEnum.objtypeBoth) Then
                            For SummaryGridTagIndex = 1 To 11
                                If FORMOutput.GridTagSummary(SummaryGridTagIndex) = QuickGrid.Tag Then
                                    ' Odd indexes 1, 3, 5 and 7 map to steady summaries, and even
                                    ' indexes 2, 4, 6 and 8 map to the matching transient types. A
                                    ' match on 9 to 11 sets nothing. The loop keeps running after
                                    ' a match.
                                    Select Case SummaryGridTagIndex
                                        Case 1
                                            SourceObjectType = objtypesEnum.objtypePumpSummary
                                        Case 3
                                            SourceObjectType = objtypesEnum.objtypeValveSummary
                                        Case 5
                                            SourceObjectType = objtypesEnum.objtypeHexSummary
                                        Case 7
                                            SourceObjectType = objtypesEnum.objtypeTankSummary
                                        Case 2
                                            SourceObjectType = objtypesEnum.objtypePumpTransient
                                        Case 4
                                            SourceObjectType = objtypesEnum.objtypeValveTransient
                                        Case 6
                                            SourceObjectType = objtypesEnum.objtypeHexTransient
                                        Case 8
                                            SourceObjectType = objtypesEnum.objtypeTankTransient
                                    End Select
                                End If
                            Next
                        End If
                End Select
        End Select

        'SELECT BOX FOR EMPTY GRID...
        'ADDING SELECTED ITEMS...
        Select Case True

            ' Select Case True takes the first true case. Row 0 and column 0 are headers, so a
            ' click on the corner cell exports the whole table from rows 1 to Rows-1 and columns 1
            ' to Cols-1. For example, a click on the header of column 3 gives a column export
            ' limited to column 3. A mouse-down row or column below zero matches no case, leaving
            ' the export type at its default.
            Case QuickGrid.MouseDownRow = 0 And QuickGrid.MouseDownCol = 0
                StartingRowMouseDown = 1
                EndingRowMouseDown = QuickGrid.Rows - 1
                StartingColMouseDown = 1
                EndingColMouseDown = QuickGrid.Cols - 1
                ExportTypeInteger = ExcelExportManager.ExportTypeEnum.grdExportTypeTable

            Case QuickGrid.MouseDownRow = 0 And QuickGrid.MouseDownCol > 0
                StartingRowMouseDown = 1
                EndingRowMouseDown = QuickGrid.Rows - 1
                StartingColMouseDown = QuickGrid.MouseDownCol
                EndingColMouseDown = QuickGrid.MouseDownCol
                ExportTypeInteger = ExcelExportManager.ExportTypeEnum.grdExportTypeColumn

            Case QuickGrid.MouseDownRow > 0 And QuickGrid.MouseDownCol = 0
                StartingRowMouseDown = QuickGrid.MouseDownRow
                EndingRowMouseDown = QuickGrid.MouseDownRow
                StartingColMouseDown = 1
                EndingColMouseDown = QuickGrid.Cols - 1
                ExportTypeInteger = ExcelExportManager.ExportTypeEnum.grdExportTypeRow

            Case QuickGrid.MouseDownRow > 0 And QuickGrid.MouseDownCol > 0
                StartingRowMouseDown = QuickGrid.MouseDownRow
                EndingRowMouseDown = QuickGrid.MouseDownRow
                StartingColMouseDown = QuickGrid.MouseDownCol
                EndingColMouseDown = QuickGrid.MouseDownCol
                ExportTypeInteger = ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue

        End Select


        ' Appends one row to GRD_ExportObjs, and GridTableRow becomes its last index. Row 0 is
        ' left as the header, since data rows are counted from 1.
        GRD_ExportObjs.Rows = GRD_ExportObjs.Rows + 1
        GridTableRow = GRD_ExportObjs.Rows - 1

        'CHECKBOX
        GRD_ExportObjs.TextMatrix(GridTableRow, 0) = GridTableRow
        ' Each row carries an ID taken from ExcelExportMgr in RowData, separate from the row
        ' number written to column 0.
        GRD_ExportObjs.RowData(GridTableRow) = ExcelExportMgr.GetNextExportItemIDToUse 'WE STORE A UNIQUE IDENTIFIER IN THE ROW WHICH WE CAN USE FOR THINGS
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, GridTableRow, 1) = CellCheckedSettings.flexChecked
        ' A checked state is mirrored as -1 in the cell's integer data and unchecked as 0. The
        ' same pairing is used for columns 10 to 12.
        SetGridCellDataInteger(GRD_ExportObjs, -1, GridTableRow, 1)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, GridTableRow, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter
        'EXPORT TYPE
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, GridTableRow, 2) = ExcelExportManager.GetExportTypeFromKey(ExportTypeInteger)
        ' Every data column keeps readable text for display and an integer key for logic. Code
        ' that reads the row back should use the integer.
        SetGridCellDataInteger(GRD_ExportObjs, CInt(ExportTypeInteger), GridTableRow, 2)
        'SOURCE
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, GridTableRow, 3) = GetSourceFromKey(SourceObjectType, ExportTypeInteger)
        SetGridCellDataInteger(GRD_ExportObjs, CInt(SourceObjectType), GridTableRow, 3)

        'OBJECT NAME
        Select Case ExportTypeInteger
            ' A single cell names one object, taken from the clicked row's RowData.
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue
                Dim ObjectInteger As Integer = 0
                Select Case SourceObjectType
                    ' For every pipe-based output type, RowData of the clicked row indexes
                    ' PipeObj, and that pipe's Number becomes the object key.
                    Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal, objtypesEnum.objtypeSizingSizingTable, objtypesEnum.objtypeSizingPipeDesignReq, objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypePipeTransientMaxMin, objtypesEnum.objtypePipeTransient, objtypesEnum.objtypeSlurryTransient
                        ObjectInteger = PipeObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                    Case objtypesEnum.objtypeGSCVariable, objtypesEnum.objtypeGSCGoal
                        ObjectInteger = ConvertObjectGSCGoalID(SourceObjectType, QuickGrid.RowData(QuickGrid.MouseDownRow))
                    ' The junction number is negated when GetMSValveSumOutput for the row is below
                    ' zero. The negative key then passes through GetObjectFromKey's sentinel
                    ' tests. For example, junction 1 becomes -1 and shows as NONE_STRING, and
                    ' junction 999 becomes -999 and shows as NA_STRING.
                    Case objtypesEnum.objtypeValveSummary
                        'TRACK THAT AN OUTLET JCT IS DEALING WITH A FLOW DIVIDER NETWORK (BACKFLOW)
                        If GetMSValveSumOutput(QuickGrid.MouseDownRow) < 0 Then ObjectInteger = -JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number Else ObjectInteger = JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                    Case Else
                        ObjectInteger = JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                End Select
                ' ObjectInteger goes in ByRef. If the lookup fails it comes back as -99999, so the
                ' next line stores the same key that the NA_STRING text represents.
                GRD_ExportObjs.TextMatrix(GridTableRow, 4) = GetObjectFromKey(ExportTypeInteger, SourceObjectType, ObjectInteger, "")
                SetGridCellDataInteger(GRD_ExportObjs, ObjectInteger, GridTableRow, 4)

                'PARAMETER AND UNITS
                SetParamAndUnitsFromOutput(QuickGrid, SourceObjectType)

            ' A column export covers all objects, stored as -1000. GSC grids get ALL for parameter
            ' and units. Other grids take the parameter and units from the clicked column through
            ' SetParamAndUnitsFromOutput.
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn
                GRD_ExportObjs.TextMatrix(GridTableRow, 4) = ExcelExportManager.ALL_STRING
                SetGridCellDataInteger(GRD_ExportObjs, -1000, GridTableRow, 4)
                If (SourceObjectType = objtypesEnum.objtypeGSCGoal) Or (SourceObjectType = objtypesEnum.objtypeGSCVariable) Then
                    GRD_ExportObjs.TextMatrix(GridTableRow, 5) = ExcelExportManager.ALL_STRING
                    GRD_ExportObjs.TextMatrix(GridTableRow, 6) = ExcelExportManager.ALL_STRING
                Else
                    SetParamAndUnitsFromOutput(QuickGrid, SourceObjectType)
                End If
            ' A row export names the clicked row's object and, outside GSC grids, exports all
            ' parameters. The object key is resolved the same way as for a single value.
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeRow
                'OBJECT NAME
                Dim ObjectInteger As Integer = 0
                Select Case SourceObjectType
                    Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal, objtypesEnum.objtypeSlurryTransient, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypePipeTransient, objtypesEnum.objtypePipeTransientMaxMin, objtypesEnum.objtypeSizingSizingTable, objtypesEnum.objtypeSizingPipeDesignReq, objtypesEnum.objtypeSlurryOutput
                        ObjectInteger = PipeObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                    Case objtypesEnum.objtypeGSCVariable, objtypesEnum.objtypeGSCGoal
                        ObjectInteger = ConvertObjectGSCGoalID(SourceObjectType, QuickGrid.RowData(QuickGrid.MouseDownRow))
                        ' Only GSC grids fill columns 5 and 6 from the output grid here. Other
                        ' types get ALL_STRING just below.
                        SetParamAndUnitsFromOutput(QuickGrid, SourceObjectType)
                    Case objtypesEnum.objtypeValveSummary
                        'TRACK THAT AN OUTLET JCT IS DEALING WITH A FLOW DIVIDER NETWORK (BACKFLOW)
                        If GetMSValveSumOutput(QuickGrid.MouseDownRow) < 0 Then ObjectInteger = -JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number Else ObjectInteger = JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                    Case Else
                        ObjectInteger = JctObj(QuickGrid.RowData(QuickGrid.MouseDownRow)).Number
                End Select

                GRD_ExportObjs.TextMatrix(GridTableRow, 4) = GetObjectFromKey(ExportTypeInteger, SourceObjectType, ObjectInteger, "")
                SetGridCellDataInteger(GRD_ExportObjs, ObjectInteger, GridTableRow, 4)
                If (SourceObjectType <> objtypesEnum.objtypeGSCGoal) And (SourceObjectType <> objtypesEnum.objtypeGSCVariable) Then
                    'PARAMETER
                    GRD_ExportObjs.TextMatrix(GridTableRow, 5) = ExcelExportManager.ALL_STRING
                    'UNITS
                    GRD_ExportObjs.TextMatrix(GridTableRow, 6) = ExcelExportManager.ALL_STRING
                End If
            ' A table export marks the object, parameter and units all as ALL. Only the object
            ' column gets its -1000 integer here, and the parameter and units integers are
            ' resolved below.
            Case ExcelExportManager.ExportTypeEnum.grdExportTypeTable
                'OBJECT NAME
                GRD_ExportObjs.TextMatrix(GridTableRow, 4) = ExcelExportManager.ALL_STRING
                SetGridCellDataInteger(GRD_ExportObjs, -1000, GridTableRow, 4)
                'PARAMETER
                GRD_ExportObjs.TextMatrix(GridTableRow, 5) = ExcelExportManager.ALL_STRING
                'UNITS
                GRD_ExportObjs.TextMatrix(GridTableRow, 6) = ExcelExportManager.ALL_STRING

        End Select

        'PARAMETER AND UNITS SET ABOVE...

        Dim ParameterInteger As Integer
        Dim UnitsInteger As Integer

        ' The parameter ID is derived from the text that one of the branches above wrote into
        ' column 5. Every branch must therefore fill column 5 before this line runs.
        ParameterInteger = GetParameterIDFromOutputControlName(SourceObjectType, GRD_ExportObjs.TextMatrix(GridTableRow, 5))

        Dim UnitsKey As String
        Dim ObjectIntegerForUnits As Integer
        ' The units lookup receives the object key stored in column 4. For column and table
        ' exports that key is -1000, not a real object.
        ObjectIntegerForUnits = GetGridCellDataInteger(GRD_ExportObjs, GridTableRow, 4)
        UnitsKey = GRD_ExportObjs.TextMatrix(GridTableRow, 6)
        UnitsInteger = GetUnitsKeyFromString(UnitsKey, SourceObjectType, ParameterInteger, ObjectIntegerForUnits)
        ' The resolved IDs are written into columns 5 and 6 only after both lookups finish,
        ' because the units lookup depends on the parameter ID.
        SetGridCellDataInteger(GRD_ExportObjs, ParameterInteger, GridTableRow, 5) 'Stash parameter ID Number
        SetGridCellDataInteger(GRD_ExportObjs, UnitsInteger, GridTableRow, 6) 'Stash Units ID Number

        'FILE NAME
        Dim PreviousFileText As String = "Sheet1"
        ' Rows above 2 means at least one earlier data row exists below the header, so the new row
        ' copies its sheet name. For example, after the first append Rows is 2 and the name stays
        ' "Sheet1". After the second append Rows is 3, and row 2 copies row 1.
        If GRD_ExportObjs.Rows > 2 Then
            PreviousFileText = GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, GridTableRow - 1, 7)
        End If
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, GridTableRow, 7) = PreviousFileText

        'EXPORT LOCATION
        GRD_ExportObjs.TextMatrix(GridTableRow, 8) = DetermineStartCell(GridTableRow)

        'PRINT INFORMATION
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, GridTableRow, 10) = CheckEnum.Checked
        SetGridCellDataInteger(GRD_ExportObjs, -1, GridTableRow, 10)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, GridTableRow, 11) = CheckEnum.Checked
        SetGridCellDataInteger(GRD_ExportObjs, -1, GridTableRow, 11)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, GridTableRow, 12) = CheckEnum.Unchecked
        SetGridCellDataInteger(GRD_ExportObjs, 0, GridTableRow, 12)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, GridTableRow, 10) = PictureAlignmentSettings.flexPicAlignCenterCenter
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, GridTableRow, 11) = PictureAlignmentSettings.flexPicAlignCenterCenter
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, GridTableRow, 12) = PictureAlignmentSettings.flexPicAlignCenterCenter

        ' The end cell is computed only after the start cell is in column 8 and all print flags
        ' are set.
        GRD_ExportObjs.TextMatrix(GridTableRow, 9) = DetermineEndCell(GridTableRow)

        'Clear previous end cell background color
        SetGridCellColor(GRD_ExportObjs, System.Drawing.Color.LightGray, GridTableRow, 9)

        'Clear previous error point - move it to correct location
        If ExcelExportManager.CellIsValid(DetermineEndCell(GridTableRow)) Then
            ' The example grid is recoloured only when DetermineEndCell returns a cell that
            ' ExcelExportManager accepts as valid. Otherwise the light gray set on column 9 above
            ' is left in place.
            ColorExampleGrid()
        End If

        'DEFAULT THE EXPORT WIDTHS
        GRD_ExportObjs.AutoSizeCols(1, 1, 0)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13, 0)

    End Sub

    ''' <summary>
    ''' Scans ParameterList in order and returns the OutputControlName of the first entry whose
    ''' ParameterID matches. If none matches, the result stays "".
    ''' </summary>
    Private Function GetParameterTextFromID(ByVal ParameterID As Integer, ByVal ParameterList As List(Of ExcelExportParameterInformation)) As String
        GetParameterTextFromID = ""
        For Each exc In ParameterList
            If exc.ParameterID = ParameterID Then
                GetParameterTextFromID = exc.OutputControlName
                Exit For
            End If
        Next
    End Function

End Class
