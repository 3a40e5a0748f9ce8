' Writes transient results and per-pipe axial-point results from the solver's result objects into
' an Excel worksheet through Office Interop. Each routine first turns one export item into an
' ordered map from object tag to object index and three parallel parameter lists, then writes
' optional header and unit rows, then fills a block with one column per parameter and one row per
' time step or axial point for each object in turn. Every cell write is preceded by a
' CheckForCellData call for the same row and column, tagged as header, units or data. When the
' item asks for comments, each data cell also gets a label built from the object, parameter and
' row.
Imports System.Collections.Generic
Imports DevExpress.Spreadsheet.Charts

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports DevExpress.XtraSpreadsheet.Model.History
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Import.Xlsx
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Utils

Partial Friend Class ExcelExportManager

#Region "ExcelVariables"
#End Region


#Region "TransientExcelExport"

    'Export Time Varying data 04/02/07
    Friend Sub ProcessExcelExportItemXTS(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet,
                                             ByVal ExportItem As ExcelExportItem,
                                             ByVal ExportItemRow As Integer)
        ' Handles time-varying export only. The output is a vertical stack with one block of
        ' TotalTimeSteps + 1 rows per object, in ascending tag order, and one column per
        ' parameter, optionally with a label column on the left and header and unit rows on top.
        Dim ValueArray() As Single
        Dim ValueArraySize As Integer

        Dim StringValue As String

        ' Maps object tag to object index. Being a SortedList, it fixes the vertical order of
        ' object blocks by ascending tag, and a second Add with the same tag would throw.
        Dim ObjectIndexSortedList As New System.Collections.Generic.SortedList(Of Integer, Integer)
        Dim ParamIndexList As New List(Of Integer)
        Dim ParamUnitFamilyList As New List(Of Integer)
        Dim ParamUnitsStringList As New List(Of String)

        Dim RangeStartCol As Integer
        Dim RangeStartRow As Integer
        Dim RangeSheetName As String
        Dim Component As String
        Dim VariableIndex As Integer
        Dim TextCommentCell As String
        Dim Units As String
        Dim HeaderRows As Integer
        Dim HeaderCols As Integer
        Dim UnitRows As Integer
        Dim UnitCols As Integer
        Dim TextOnlyParameter As Boolean
        Dim ComponentName As String

        Dim I As Integer
        Dim J As Integer

        Dim ParamString As String

        'This code ONLY exports time varying data.
        'First, determine the number of items to be exported.
        Dim TransientType As Integer = 1

        'Within this Export Item, determine the number of pipes and number of
        'variables.
        With ExportItem
            ' The four export types are the combinations of one or all objects with one or all
            ' parameters. Each case fills the same map and lists, so the writing code below does
            ' not depend on the export type.
            Select Case .ExportType
                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeOneObjectOneParameter

                    Select Case .SourceObjectType
                        Case ComponentData.objtypesEnum.objtypePipeTransient,
                                ComponentData.objtypesEnum.objtypeSlurryTransient
                            ' Pipe tags map through PipeIndexFromTag. All other types go through
                            ' JctIndexFromTag.
                            VariableIndex = PipeIndexFromTag(.ObjectTag)
                        Case Else
                            ' The absolute value is used because the sign of a valve tag carries
                            ' direction: a negative ObjectTag is read further down as the reverse
                            ' direction.
                            VariableIndex = JctIndexFromTag(System.Math.Abs(.ObjectTag))

                    End Select


                    ' A single-object export still uses the map, with exactly one entry, so the
                    ' later loops run once for the object.
                    ObjectIndexSortedList.Add(.ObjectTag, VariableIndex)

                    ParamIndexList.Add(.ParameterID)
                    ParamUnitFamilyList.Add(.UnitFamily)
                    ParamUnitsStringList.Add(.Units)

                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeAllObjectsOneParameter

                    ' Replaces the empty map with the full, tag-sorted list for the source object
                    ' type.
                    ObjectIndexSortedList = GetSortedTagIndexList(.SourceObjectType)

                    ParamIndexList.Add(.ParameterID)
                    ParamUnitFamilyList.Add(.UnitFamily)
                    ParamUnitsStringList.Add(.Units)

                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeOneObjectAllParameters

                    Select Case .SourceObjectType
                        Case ComponentData.objtypesEnum.objtypePipeTransient,
                                ComponentData.objtypesEnum.objtypeSlurryTransient
                            VariableIndex = PipeIndexFromTag(.ObjectTag)
                        Case Else
                            VariableIndex = JctIndexFromTag(System.Math.Abs(.ObjectTag))

                    End Select

                    ObjectIndexSortedList.Add(.ObjectTag, VariableIndex)

                    ' Fills the parameter ID, unit family and unit string lists in step. Every
                    ' later loop indexes all three by the same ParamCount, so they must stay the
                    ' same length and order.
                    GetListOfOutputParams(.SourceObjectType, ParamIndexList, ParamUnitFamilyList, ParamUnitsStringList, 0)

                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeAllObjectsAllParameters

                    ObjectIndexSortedList =
                        GetSortedTagIndexList(.SourceObjectType)

                    GetListOfOutputParams(.SourceObjectType, ParamIndexList, ParamUnitFamilyList, ParamUnitsStringList, 0)
            End Select

            Component = ""
            HeaderRows = 0
            HeaderCols = 0
            Units = ""
            UnitRows = 0
            UnitCols = 0
            TextCommentCell = ""

            ' Parses the item's start cell reference into the numeric row and column that every
            ' later cell address is offset from.
            CommonStrings.ConvertExcelCellReferenceToRC(ExportItem.StartCell, RangeStartRow, RangeStartCol, RangeSheetName)

            If .ExcelHeader = True Then
                'If the results are to be displayed as header text, the additional rows and
                'columns are created here.
                HeaderRows = 1
                ' One header row holds the parameter names, and one header column holds the object
                ' and time labels. Data therefore starts one row down and one column right of
                ' StartCell.
                HeaderCols = 1
            End If

            If .ExcelUnits = True Then
                ' The units row sits under the header row. UnitCols stays 0, so unit strings line
                ' up with the parameter columns and no extra column is added.
                UnitRows = 1
                UnitCols = 0
            End If

            If .ExcelHeader = True Then

                Dim ObjectCount As Integer = 0

                ' Writes the row labels down the label column. ObjectCount counts finished
                ' objects, so each object's labels start TotalTimeSteps + 1 rows below the
                ' previous object's labels.
                For Each ObjKey As Integer In ObjectIndexSortedList.Values

                    VariableIndex = ObjKey
                    ' Runs 0 To TotalTimeSteps inclusive, giving TotalTimeSteps + 1 rows per
                    ' object, the same count the data loop writes.
                    For TimeIndex As Integer = 0 To ComponentData.TransientControl.TotalTimeSteps

                        Select Case .SourceObjectType
                            Case ComponentData.objtypesEnum.objtypePipeTransient,
                                    ComponentData.objtypesEnum.objtypeSlurryTransient
                                Component = CType(PipeObj(VariableIndex), Pipe_Cls).NumberAndName(True, 1, False)

                            Case ComponentData.objtypesEnum.objtypeValveTransient

                                ' For the relief valve junction type, the label adds the attached
                                ' pipe number in brackets. The sign of the item's ObjectTag
                                ' selects PipeNumber(3) for the reverse direction or PipeNumber(2)
                                ' for the forward direction.
                                If CType(JctObj(VariableIndex), JunctionCommon).JctType = GlobalDeclarations.JctTypeEnum.jtypeValveRV Then

                                    If .ObjectTag < 0 Then
                                        'Valve in the reverse direction
                                        ComponentName = " " & CommonStrings.AddBrackets("P" & CommonStrings.ToSTR(Math.Abs(CType(JctObj(VariableIndex), JunctionCommon).PipeNumber(3))), False)

                                    Else
                                        'Valve in the forward direction
                                        ComponentName = " " & CommonStrings.AddBrackets("P" & CommonStrings.ToSTR(Math.Abs(CType(JctObj(VariableIndex), JunctionCommon).PipeNumber(2))), False)
                                    End If
                                Else
                                    ComponentName = ""
                                End If
                                Component = CType(JctObj(VariableIndex), JunctionCommon).NumberAndName(True, 1, False) & ComponentName

                            Case Else
                                Component = CType(JctObj(VariableIndex), JunctionCommon).NumberAndName(True, 1, False)
                        End Select

                        ' The time-step index is appended, for example "(3)" for the fourth row of
                        ' the object's block.
                        Component = Component & " (" & TimeIndex & ")"
                        ' The row is start + header + unit rows + time index + (TotalTimeSteps +
                        ' 1) × objects already written. With TotalTimeSteps = 10, start row 5,
                        ' header and units on, object 2 at time 3, the row is 5 + 1 + 1 + 3 + 11 ×
                        ' 2 = 32.
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + TimeIndex + (ComponentData.TransientControl.TotalTimeSteps + 1) * ObjectCount, RangeStartCol)
                        ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + TimeIndex + (ComponentData.TransientControl.TotalTimeSteps + 1) * ObjectCount, RangeStartCol).Value2 = Component

                    Next

                    ObjectCount += 1
                Next

                ' Parameter names go across the start row, shifted right by HeaderCols so they sit
                ' above their data columns.
                For ParamCount As Integer = 0 To ParamIndexList.Count - 1
                    Component = GetParameterHeaderNoUnits(ExportItem.SourceObjectType, ParamIndexList.Item(ParamCount))

                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, RangeStartRow, RangeStartCol + HeaderCols + ParamCount)
                    ExcelWorksheet.Cells(RangeStartRow, RangeStartCol + HeaderCols + ParamCount).Value2 = Component
                Next
            End If

            If .ExcelUnits = True Then
                For ParamCount As Integer = 0 To ParamIndexList.Count - 1

                    ' Placeholder unit strings are skipped, so those unit cells are left untouched
                    ' rather than written.
                    Select Case ParamUnitsStringList.Item(ParamCount)
                        Case "None", "N/A", "ALL"
                            Continue For

                    End Select
                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, RangeStartRow + HeaderRows, RangeStartCol + HeaderCols + ParamCount)
                    ExcelWorksheet.Cells(RangeStartRow + HeaderRows, RangeStartCol + HeaderCols + ParamCount).Value2 = ParamUnitsStringList.Item(ParamCount)
                Next
            End If

            ' Columns are filled one parameter at a time. Inside each column, objects are stacked
            ' in the same order as the labels.
            For ParamCount As Integer = 0 To ParamIndexList.Count - 1

                'This calculates row and col offsets that are used to locate the
                'data array in the worksheet for the different parameters and units.
                TextOnlyParameter = CheckExportTextOnlyType(ExportItem.SourceObjectType, ParamIndexList.Item(ParamCount))

                ' For each object, values are fetched once and then written for every time row.
                For ObjectCount As Integer = 0 To ObjectIndexSortedList.Count - 1

                    StringValue = ""

                    If TextOnlyParameter = False Then

                        ' The map's key (tag) and value (index) are both passed. The fetched
                        ' values land in ValueArray, and ValueArraySize receives the size or an
                        ' error code.
                        GetRangeExcelExportValues(TransientType, .SourceObjectType,
                                                      ObjectIndexSortedList.Keys.Item(ObjectCount), ObjectIndexSortedList.Values.Item(ObjectCount),
                                                      ParamIndexList.Item(ParamCount), ValueArray, ValueArraySize, ParamUnitsStringList.Item(ParamCount), False, True)

                        ' A size of -1 or -2 is treated as a failed fetch. StringValue then holds
                        ' the localized "Error" text.
                        If ValueArraySize = -2 Or ValueArraySize = -1 Then
                            StringValue = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Error", "", "", "", "", "", "")
                        End If
                    End If

                    For RowCount As Integer = 1 To ComponentData.TransientControl.TotalTimeSteps + 1

                        I = RowCount - 1
                        ' J is the row offset of this object's block, with the same
                        ' (TotalTimeSteps + 1) × ObjectCount rule used for the labels.
                        J = ((ComponentData.TransientControl.TotalTimeSteps + 1) * ObjectCount)

                        If (TextOnlyParameter = False) Then

                            ' Values at or below the special-output flag threshold are coded
                            ' markers rather than results. They are written as the text
                            ' GetSpecialOutputText returns for them.
                            If (ValueArray(RowCount) <= Common_Mod.GetSpecialOutputFlags(0, True)) Then

                                'Retrieve the text
                                StringValue = Common_Mod.GetSpecialOutputText(ValueArray(RowCount))

                            ElseIf ValueArraySize <> -2 And ValueArraySize <> -1 Then
                                ' The reset happens only when the fetch succeeded. After a failed
                                ' fetch, the "Error" text therefore persists and is written into
                                ' every time row of that object.
                                StringValue = ""
                            End If
                        End If

                        ' Text takes priority over numbers. A text-only parameter is then fetched
                        ' as a string per row, and anything else is written as the raw Single
                        ' value.
                        If StringValue.Length > 0 Then

                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount)
                            ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).Value2 = StringValue

                        ElseIf (TextOnlyParameter = True) Then


                            ' Text-only parameters have no numeric array. Each time row asks
                            ' GetStringExcelExportValue for its string using the 1-based RowCount.
                            ParamString = FileIO_Mod.GetStringExcelExportValue(ExportItem.SourceObjectType, ObjectIndexSortedList.Keys.Item(ObjectCount), ObjectIndexSortedList.Values.Item(ObjectCount), ParamIndexList.Item(ParamCount), RowCount)
                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount)
                            ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).Value2 = ParamString

                        Else

                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount)
                            ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).Value2 = ValueArray(RowCount)
                        End If
                        ' The number format is applied to every data cell, including cells that
                        ' received text.
                        ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).NumberFormat = EXCELNUMBERFORMAT


                        ' Cell comments use the same row and column as the data cell they
                        ' annotate.
                        If .ExcelComments = True Then

                            VariableIndex = ObjectIndexSortedList.Values.Item(ObjectCount)

                            Select Case .SourceObjectType
                                ' This list also accepts pipe types that are not transient. Every
                                ' other type is treated as a junction and read from JctObj.
                                Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypeSlurryOutput,
                                         ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypePipeInternal,
                                         ComponentData.objtypesEnum.objtypeSlurryTransient
                                    TextCommentCell = CType(PipeObj(VariableIndex), Pipe_Cls).NumberAndName(True, 1, False)

                                Case Else
                                    TextCommentCell = CType(JctObj(VariableIndex), JunctionCommon).NumberAndName(True, 1, False)

                                    ' The relief valve direction suffix is built with the same
                                    ' rule as the row labels, so the comment names the same pipe
                                    ' as the label.
                                    If .SourceObjectType = ComponentData.objtypesEnum.objtypeValveTransient And CType(JctObj(VariableIndex), JunctionCommon).JctType = GlobalDeclarations.JctTypeEnum.jtypeValveRV Then

                                        If .ObjectTag < 0 Then
                                            'Valve in the reverse direction
                                            ComponentName = " " & CommonStrings.AddBrackets("P" & CommonStrings.ToSTR(Math.Abs(CType(JctObj(VariableIndex), JunctionCommon).PipeNumber(3))), False)

                                        Else
                                            'Valve in the forward direction
                                            ComponentName = " " & CommonStrings.AddBrackets("P" & CommonStrings.ToSTR(Math.Abs(CType(JctObj(VariableIndex), JunctionCommon).PipeNumber(2))), False)
                                        End If
                                    Else
                                        ComponentName = ""
                                    End If
                                    TextCommentCell = CType(JctObj(VariableIndex), JunctionCommon).NumberAndName(True, 1, False) & ComponentName
                            End Select

                            TextCommentCell = TextCommentCell & " " & GetParameterHeaderNoUnits(.SourceObjectType, ParamIndexList.Item(ParamCount))
                            ' The time shown is (RowCount - 1) times TimeStep. With TimeStep = 0.5,
                            ' RowCount = 5 and units of s, the text ends "(4) (2 s)".
                            TextCommentCell = TextCommentCell & " (" & I & ")" & " (" & (I * ComponentData.TransientControl.TimeStep) & " " & ComponentData.TransientControl.TimeStepUnits & ")"

                            ' The parameter's unit string is passed along with the label text, so
                            ' ProcessComments can refer to the units of the annotated value.
                            ProcessComments(ExcelWorksheet, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount, TextCommentCell, ParamUnitsStringList.Item(ParamCount))

                        End If
                    Next
                Next
            Next
        End With
    End Sub
#End Region


#Region ""

    ''' <summary>
    ''' Writes results for internal pipe points. Each pipe gets ActualPipeResultsSegments + 1 rows,
    ''' indexed 0 through the segment count, stacked in tag order with one column per parameter.
    ''' Single-object exports of any type other than internal pipe return before anything is
    ''' written.
    ''' </summary>
    Friend Sub ProcessExcelExportItemAxialPoints(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal ExportItem As ExcelExportItem, ByVal ExportItemRow As Integer)

        Dim ValueArray() As Single
        Dim StringValue As String

        Dim ObjectIndexSortedList As New System.Collections.Generic.SortedList(Of Integer, Integer)
        Dim ParamIndexList As New System.Collections.Generic.List(Of Integer)
        Dim ParamUnitFamilyList As New System.Collections.Generic.List(Of Integer)
        Dim ParamUnitsStringList As New System.Collections.Generic.List(Of String)

        Dim RangeStartCol As Integer
        Dim RangeStartRow As Integer
        Dim RangeSheetName As String
        Dim Component As String
        Dim VariableIndex As Integer
        Dim TextCommentCell As String
        Dim Units As String
        Dim HeaderRows As Integer
        Dim HeaderCols As Integer
        Dim UnitRows As Integer
        Dim UnitCols As Integer
        Dim TextOnlyParameter As Boolean

        Dim I As Integer
        Dim J As Integer

        With ExportItem
            Select Case .ExportType
                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeOneObjectOneParameter

                    ' Only the internal-pipe object type is accepted for single-object exports.
                    Select Case .SourceObjectType
                        Case ComponentData.objtypesEnum.objtypePipeInternal
                            VariableIndex = PipeIndexFromTag(.ObjectTag)

                        Case Else
                            ' Leaves the sheet untouched for other object types.
                            Exit Sub

                    End Select

                    ObjectIndexSortedList.Add(.ObjectTag, VariableIndex)
                    ParamIndexList.Add(.ParameterID)
                    ParamUnitFamilyList.Add(.UnitFamily)
                    ParamUnitsStringList.Add(.Units)


                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeAllObjectsOneParameter

                    ' The all-objects cases do not check the type; they take whatever
                    ' GetSortedTagIndexList returns for the source type.
                    ObjectIndexSortedList =
                        GetSortedTagIndexList(.SourceObjectType)

                    ParamIndexList.Add(.ParameterID)
                    ParamUnitFamilyList.Add(.UnitFamily)
                    ParamUnitsStringList.Add(.Units)


                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeOneObjectAllParameters

                    Select Case .SourceObjectType
                        Case ComponentData.objtypesEnum.objtypePipeInternal
                            VariableIndex = PipeIndexFromTag(.ObjectTag)

                        Case Else
                            Exit Sub

                    End Select

                    ObjectIndexSortedList.Add(.ObjectTag, VariableIndex)


                    GetListOfOutputParams(.SourceObjectType, ParamIndexList, ParamUnitFamilyList,
                                              ParamUnitsStringList, 0)

                Case Global.CodeBase.ExcelExportItem.ExportTypeEnum.exporttypeAllObjectsAllParameters

                    ObjectIndexSortedList =
                        GetSortedTagIndexList(.SourceObjectType)

                    GetListOfOutputParams(.SourceObjectType, ParamIndexList, ParamUnitFamilyList,
                                              ParamUnitsStringList, 0)

            End Select

            Component = ""
            HeaderRows = 0
            HeaderCols = 0
            Units = ""
            UnitRows = 0
            UnitCols = 0
            TextCommentCell = ""

            ' The start cell and the header and unit offsets below follow the same layout as the
            ' transient export.
            CommonStrings.ConvertExcelCellReferenceToRC(ExportItem.StartCell, RangeStartRow, RangeStartCol, RangeSheetName)

            If .ExcelHeader = True Then
                'If the results are to be displayed as header text, the additional rows and
                'columns are created here.
                HeaderRows = 1
                HeaderCols = 1
            End If

            If .ExcelUnits = True Then
                UnitRows = 1
                UnitCols = 0
            End If

            If .ExcelHeader = True Then
                ' AxialPointCount is the running total of rows already used by earlier pipes.
                ' Pipes have different segment counts, so a fixed block size can't be used.
                Dim AxialPointCount As Long = 0
                Dim actualResultsSegments As Long

                For Each ObjKey As Integer In ObjectIndexSortedList.Values

                    VariableIndex = ObjKey
                    ' A pipe with 4 segments gets 5 rows, numbered 0 to 4.
                    actualResultsSegments = ActualPipeResultsSegments(VariableIndex)
                    For RowCount As Long = 0 To actualResultsSegments

                        Select Case .SourceObjectType
                            Case ComponentData.objtypesEnum.objtypePipeInternal
                                Component = CType(PipeObj(VariableIndex), Pipe_Cls).NumberAndName(True, 1, False)

                        End Select

                        ' Labels look like "name -- 2", where 2 is the zero-based point number
                        ' within the pipe.
                        Component = Component & " -- " & RowCount.ToString()
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, CInt(RangeStartRow + HeaderRows + UnitRows + RowCount + AxialPointCount), RangeStartCol)

                        ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + RowCount + AxialPointCount, RangeStartCol).Value2 = Component
                    Next
                    ' The offset advances by segments + 1. With pipes of 4 and 6 segments, the
                    ' second pipe's rows start 5 rows below the first.
                    AxialPointCount += ActualPipeResultsSegments(VariableIndex) + 1

                Next

                ' Parameter headers go across the start row, exactly as in the transient export.
                For ParamCount As Integer = 0 To ParamIndexList.Count - 1
                    Component = GetParameterHeaderNoUnits(.SourceObjectType, ParamIndexList.Item(ParamCount))

                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, RangeStartRow, RangeStartCol + HeaderCols + ParamCount)

                    ExcelWorksheet.Cells(RangeStartRow, RangeStartCol + HeaderCols + ParamCount).Value2 = Component
                Next

            End If

            If .ExcelUnits = True Then

                For ParamCount As Integer = 0 To ParamIndexList.Count - 1

                    ' Placeholder unit strings leave their unit cells untouched.
                    Select Case ParamUnitsStringList.Item(ParamCount)

                        Case "None", "N/A", "ALL"
                            Continue For
                    End Select

                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, RangeStartRow + HeaderRows, RangeStartCol + HeaderCols + ParamCount)

                    ExcelWorksheet.Cells(RangeStartRow + HeaderRows, RangeStartCol + HeaderCols + ParamCount).Value2 = ParamUnitsStringList.Item(ParamCount)
                Next
            End If

            ' Each parameter column repeats the same row layout as the labels, so the offset
            ' restarts for every parameter.
            For ParamCount As Integer = 0 To ParamIndexList.Count - 1

                'This calculates row and col offsets that are used to locate the
                'data array in the worksheet for the different parameters and units.

                TextOnlyParameter = CheckExportTextOnlyType(.SourceObjectType, ParamIndexList(ParamCount))

                ' OffSetCount plays the role of AxialPointCount for this column and must advance
                ' by the same amounts to keep data aligned with the labels.
                Dim OffSetCount As Long = 0
                Dim nrSegments As Long

                For ObjectCount As Integer = 0 To ObjectIndexSortedList.Count - 1

                    StringValue = ""

                    ' The segment count for this pipe sizes the value array and the row loop.
                    nrSegments = SolveMod.ActualPipeResultsSegments(ObjectIndexSortedList.Values(ObjectCount))

                    ' The array is sized so that indexes 1 through nrSegments + 1 exist for the
                    ' point loop.
                    ReDim ValueArray(0 To CInt(nrSegments + 1))


                    If TextOnlyParameter = False Then


                        ' Fills ValueArray with the parameter's values along the pipe in the
                        ' requested units. nrSegments is checked afterwards for an error code.
                        SOLVMOD2.GetPipeInternalVars(ValueArray, ParamIndexList(ParamCount),
                                     ParamUnitsStringList(ParamCount), ObjectIndexSortedList.Values(ObjectCount), nrSegments, True)

                        ' -1 and -2 mark a failed fetch and set the localized "Error" text.
                        If nrSegments = -2 Or nrSegments = -1 Then

                            StringValue = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Error", "", "", "", "", "", "")
                        End If
                    End If

                    For RowCount As Long = 1 To nrSegments + 1
                        I = CInt(RowCount - 1)
                        J = CInt(OffSetCount)

                        If TextOnlyParameter = False Then

                            ' Coded marker values at or below the special-output threshold are
                            ' written as their text, as in the transient export.
                            If (ValueArray(CInt(RowCount)) <= Common_Mod.GetSpecialOutputFlags(0, True)) Then

                                'Retrieve the text
                                StringValue = Common_Mod.GetSpecialOutputText(ValueArray(CInt(RowCount)))

                            Else
                                ' Unlike the transient export, StringValue is cleared here on
                                ' every non-marker row. No earlier text carries over to later
                                ' points.
                                StringValue = ""
                            End If
                        End If

                        ' Both branches write the same cell, either the marker text or the numeric
                        ' value.
                        If StringValue.Length > 0 Then
                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount)

                            ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).Value2 = StringValue
                        Else
                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount)
                            ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).Value2 = ValueArray(CInt(RowCount))

                        End If

                        ' The number format is applied to every data cell, whether it received
                        ' text or a number.
                        ExcelWorksheet.Cells(RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount).NumberFormat = EXCELNUMBERFORMAT

                        ' When comments are requested, each cell's comment names the pipe, the
                        ' parameter and the zero-based point number.
                        If .ExcelComments = True Then

                            VariableIndex = ObjectIndexSortedList.Values.Item(ObjectCount)

                            Select Case .SourceObjectType
                                Case ComponentData.objtypesEnum.objtypePipeInternal
                                    TextCommentCell = CType(PipeObj(VariableIndex), Pipe_Cls).NumberAndName(True, 1, False)

                            End Select

                            TextCommentCell = TextCommentCell & " " & GetParameterHeaderNoUnits(.SourceObjectType, ParamIndexList.Item(ParamCount))

                            ' Matches the " -- n" suffix used in the row labels.
                            TextCommentCell = TextCommentCell & " -- " & (RowCount - 1).ToString()

                            ProcessComments(ExcelWorksheet, ExportItemRow, RangeStartRow + HeaderRows + UnitRows + I + J, RangeStartCol + HeaderCols + UnitCols + ParamCount, TextCommentCell, ParamUnitsStringList.Item(ParamCount))

                        End If
                    Next
                    ' The offset advances with a fresh call to ActualPipeResultsSegments, the same
                    ' source the header loop uses. This keeps data rows aligned with the labels.
                    OffSetCount += SolveMod.ActualPipeResultsSegments(ObjectIndexSortedList.Values(ObjectCount)) + 1

                Next
            Next

        End With
    End Sub

    ''' <summary>
    ''' Takes the same arguments as the other export routines but has an empty body, so calling it
    ''' writes nothing to the worksheet.
    ''' </summary>
    Private Sub ProcessExcelExportItemMaxMinSummary(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal ExportItem As ExcelExportItem, ByVal ExportItemRow As Integer)

    End Sub
    ''' <summary>
    ''' Has an empty body, so calling it writes nothing to the worksheet.
    ''' </summary>
    Private Sub ProcessExcelExportItemMaxMinDetailed(ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal ExportItem As ExcelExportItem, ByVal ExportItemRow As Integer)

    End Sub

#End Region


End Class
