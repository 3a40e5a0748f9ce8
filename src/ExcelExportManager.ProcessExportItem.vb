' Writes one export item into an Excel worksheet through Office interop, in three stages: it works
' out which objects and parameters the item covers, writes the optional row labels, parameter
' names and units, and then fills the value grid. The first stage hands its plan to the later
' stages through four collections. OutputTagList maps object tags to array indexes. ParamIDList,
' UnitFamilyList and UnitsList line up by position. Every cell position is an offset from the row
' and column parsed from the item's start cell, and each Value2 write is preceded by a
' CheckForCellData call on the same cell.
Option Strict Off
Option Explicit On

Imports DevExpress.Spreadsheet
Imports CodeBase.ComponentData
Imports CodeBase.Units_Mod
Imports CodeBase.CommonConstants
Imports CodeBase.CommonStrings
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Workspace_Mod
Imports CodeBase.FileIO_Mod
Imports CodeBase.Optimization_Mod
Imports CodeBase.ComponentData.ExcelErrors_Mod
Imports CodeBase.Common_Mod
Imports Microsoft.Office.Interop

Partial Friend Class ExcelExportManager

    ''' <summary>
    ''' ExportItemRow is never used for layout; it is only passed on to CheckForCellData and
    ''' ProcessComments along with each target cell.
    ''' </summary>
    Friend Sub ProcessExcelExportItem(ByRef ExcelWorksheet As Excel.Worksheet, ExportItem As ExcelExportItem, ExportItemRow As Integer)

        '-----------------------------------------------------------------------
        'export the data starting at the first column in ExportItem.StartCell
        'and starting on the first row export the labels for the column
        'values.
        '
        'If the header extends over more than one row then the assumption
        'is that the last row is the lowest level detail label and each
        'level up from that is a higher level grouping.
        'The data follows the header row and if there are multiple series,
        'e.g., the output folder tree expansion is greater than 1, then each
        'series follows the previous - down the column (for default) or
        'across the row (if transposed)
        Dim MultFactor As Single
        ' Set per parameter from the unit family: pressure and temperature values go through their
        ' own converters instead of being multiplied by MultFactor.
        Dim IsPressGauge, IsTempGauge As Boolean
        ' Reference pressure handed to ConvertPressure: ambient pressure when the user's units are
        ' not absolute, otherwise 0.
        Dim refPOut As Single
        Dim ConversionUnits As String
        Dim Index As Integer
        ' These stay at 1 and 0 for the whole method and are passed unchanged to every
        ' GetSingleExcelExportValue call and to CalculateSingleExcelExportValue.
        Dim IncrementBy, StartWithTagOrIndex As Integer 'for series of data
        Dim outStr As String
        Dim row, col As Integer
        Dim Address As String
        ' Keys are object tags and values are the matching array indexes. Because this is a
        ' SortedList, Keys(j), Values(j) and For Each all follow ascending tag order, which sets
        ' the row order of the export. Add throws if a tag is added twice.
        Dim OutputTagList As New SortedList(Of Integer, Integer)
        ' These three lists are matched by position: entry L of each describes parameter L, and L
        ' also selects the output column, or the output row for goals and variables.
        Dim ParamIDList As New List(Of Integer)
        Dim UnitFamilyList As New List(Of Integer)
        Dim UnitsList As New List(Of String)
        Dim Dvalue As Single
        Dim TextValue As String
        Dim IsTextOnly As Boolean
        Dim TitleHdr As String
        Dim eCostParam As optobjCostTypeEnum
        IncrementBy = 1
        StartWithTagOrIndex = 0

        'develop list of object tags/indexes, solver param ids, and corresponding unit families/user units 
        With ExportItem
            ' Each export type fills the lists differently. A transposed table has one object and
            ' one parameter. A series column has all objects and one parameter. An output folder
            ' table has one object and all parameters. A data table has all objects and all
            ' parameters.
            Select Case .ExportType
                Case Is = exportTypesEnum.exportTransposedTable
                    Select Case .SourceObjectType
                        Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal,
                            objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypeSizingSizingTable,
                            objtypesEnum.objtypeCostReportPipes

                            ' Pipe-based source types look the pipe up by the tag exactly as
                            ' stored on the item.
                            Index = PipeIndexFromTag(.ObjectTag)

                        Case objtypesEnum.objtypeGSCGoal
                            ' Linear search over the 1-based goal array for a matching GoalID. If
                            ' nothing matches, Index stays at 0, its initial value, and 0 is
                            ' stored against the tag.
                            For GoalIndex As Integer = 1 To GSCManager.NumGoals
                                If GSCManager.GoalObj(GoalIndex).GoalID = .ObjectTag Then
                                    Index = GoalIndex
                                    Exit For
                                End If
                            Next

                        Case objtypesEnum.objtypeGSCVariable
                            For VarIndex As Integer = 1 To GSCManager.NumVariables
                                If GSCManager.VariableObj(VarIndex).VariableID = .ObjectTag Then
                                    Index = VarIndex
                                    Exit For
                                End If
                            Next

                        ' The tag may be negative; the valve-summary label later uses that sign to
                        ' choose a pipe leg. So the junction lookup uses the absolute value, while
                        ' the list key keeps the signed tag.
                        Case Else
                            'ObjtypeJctAll, ObjtypeJctFlowBoundary
                            'ObjtypeJctPressBoundary, ObjtypeJctSizingGrade, ObjtypeJctSinglePumpSS,
                            'objtypeTank, objtypeValveSummary, objtypeJctCostReports
                            Index = JctIndexFromTag(System.Math.Abs(.ObjectTag))
                    End Select
                    ' A transposed table always produces exactly one entry in each of the four
                    ' collections.
                    OutputTagList.Add(.ObjectTag, Index)
                    ParamIDList.Add(.ParameterID)
                    UnitFamilyList.Add(.UnitFamily)
                    UnitsList.Add(.Units)

                Case Is = exportTypesEnum.exportSeriesColumn
                    Select Case .SourceObjectType

                        ' For goals, only those with Apply set are listed. Each brings its own
                        ' parameter type and units, so the lists stay parallel with one entry per
                        ' applied goal.
                        Case objtypesEnum.objtypeGSCGoal
                            For GoalIndex As Integer = 1 To GSCManager.NumGoals
                                If GSCManager.GoalObj(GoalIndex).Apply Then
                                    OutputTagList.Add(GSCManager.GoalObj(GoalIndex).GoalID, GoalIndex)
                                    ParamIDList.Add(GSCManager.GoalObj(GoalIndex).ParameterType)
                                    ' The unit family is derived from the goal's own unit name
                                    ' rather than taken from the export item.
                                    UnitFamilyList.Add(GetUnitFamilyIndexFromUnitName(GSCManager.GoalObj(GoalIndex).GoalValueUnits))
                                    UnitsList.Add(GSCManager.GoalObj(GoalIndex).GoalValueUnits)
                                End If
                            Next
                        Case objtypesEnum.objtypeGSCVariable
                            Dim UnitName As String
                            Dim UnitValue As Single
                            For VarIndex As Integer = 1 To GSCManager.NumVariables
                                If GSCManager.VariableObj(VarIndex).Apply Then
                                    OutputTagList.Add(GSCManager.VariableObj(VarIndex).VariableID, VarIndex)
                                    ParamIDList.Add(GSCManager.VariableObj(VarIndex).ParameterType)

                                    ' A variable's units come from asking its owning object, a
                                    ' pipe when ObjectType is 0 and otherwise a junction, for its
                                    ' solver value in user units. That call fills UnitName.
                                    Select Case GSCManager.VariableObj(VarIndex).ObjectType
                                        Case 0 'pipe
                                            With PipeObj(PipeIndexFromTag(GSCManager.VariableObj(VarIndex).ObjectTag))
                                                .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCManager.VariableObj(VarIndex).ParameterType, UnitName, UnitValue)
                                            End With

                                        Case Else
                                            With JctObj(JctIndexFromTag(GSCManager.VariableObj(VarIndex).ObjectTag))
                                                .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCManager.VariableObj(VarIndex).ParameterType, UnitName, UnitValue)
                                            End With

                                    End Select

                                    UnitFamilyList.Add(GetUnitFamilyIndexFromUnitName(UnitName))
                                    UnitsList.Add(UnitName)
                                End If
                            Next
                        Case Else
                            ' Replaces the empty list with the sorted tag/index list of every
                            ' object of the source type; the single parameter is then applied to
                            ' each of those objects.
                            OutputTagList = GetSortedTagIndexList(.SourceObjectType)
                            ParamIDList.Add(.ParameterID)
                            UnitFamilyList.Add(.UnitFamily)
                            UnitsList.Add(.Units)
                    End Select

                Case Is = exportTypesEnum.exportOutputFolderTable
                    Select Case .SourceObjectType
                        Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal,
                            objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypeSizingSizingTable,
                            objtypesEnum.objtypeCostReportPipes

                            ' One pipe, with every output parameter for the source type appended
                            ' by GetListOfOutputParams into the three parallel lists.
                            Index = PipeIndexFromTag(.ObjectTag)
                            OutputTagList.Add(.ObjectTag, Index)
                            GetListOfOutputParams(.SourceObjectType, ParamIDList, UnitFamilyList, UnitsList, 0)

                        ' Goals and variables are not expanded into a parameter list; the item's
                        ' single parameter, family and units are used, after the same GoalID
                        ' search as the transposed case.
                        Case objtypesEnum.objtypeGSCGoal
                            For GoalIndex As Integer = 1 To GSCManager.NumGoals
                                If GSCManager.GoalObj(GoalIndex).GoalID = .ObjectTag Then
                                    Index = GoalIndex
                                    Exit For
                                End If
                            Next
                            OutputTagList.Add(.ObjectTag, Index)
                            ParamIDList.Add(.ParameterID)
                            UnitFamilyList.Add(.UnitFamily)
                            UnitsList.Add(.Units)
                        Case objtypesEnum.objtypeGSCVariable
                            For VarIndex As Integer = 1 To GSCManager.NumVariables
                                If GSCManager.VariableObj(VarIndex).VariableID = .ObjectTag Then
                                    Index = VarIndex
                                    Exit For
                                End If
                            Next
                            OutputTagList.Add(.ObjectTag, Index)
                            ParamIDList.Add(.ParameterID)
                            UnitFamilyList.Add(.UnitFamily)
                            UnitsList.Add(.Units)
                        Case Else
                            ' Same absolute-tag junction lookup as the transposed case, but with
                            ' all output parameters of the source type.
                            Index = JctIndexFromTag(System.Math.Abs(.ObjectTag))
                            OutputTagList.Add(.ObjectTag, Index)
                            GetListOfOutputParams(.SourceObjectType, ParamIDList, UnitFamilyList, UnitsList, 0)
                    End Select

                ' The full grid: every object of the source type against every output parameter,
                ' except goals and variables, which again list only applied items with their own
                ' parameters.
                Case Is = exportTypesEnum.exportDataTable
                    Select Case .SourceObjectType
                        Case objtypesEnum.objtypeGSCGoal
                            For GoalIndex As Integer = 1 To GSCManager.NumGoals
                                If GSCManager.GoalObj(GoalIndex).Apply Then
                                    OutputTagList.Add(GSCManager.GoalObj(GoalIndex).GoalID, GoalIndex)
                                    ParamIDList.Add(GSCManager.GoalObj(GoalIndex).ParameterType)
                                    UnitFamilyList.Add(GetUnitFamilyIndexFromUnitName(GSCManager.GoalObj(GoalIndex).GoalValueUnits))
                                    UnitsList.Add(GSCManager.GoalObj(GoalIndex).GoalValueUnits)
                                End If
                            Next

                        Case objtypesEnum.objtypeGSCVariable
                            Dim UnitName As String
                            Dim UnitValue As Single
                            For VarIndex As Integer = 1 To GSCManager.NumVariables
                                If GSCManager.VariableObj(VarIndex).Apply Then
                                    OutputTagList.Add(GSCManager.VariableObj(VarIndex).VariableID, VarIndex)
                                    ParamIDList.Add(GSCManager.VariableObj(VarIndex).ParameterType)

                                    Select Case GSCManager.VariableObj(VarIndex).ObjectType
                                        Case 0 'pipe
                                            With PipeObj(PipeIndexFromTag(GSCManager.VariableObj(VarIndex).ObjectTag))
                                                .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCManager.VariableObj(VarIndex).ParameterType, UnitName, UnitValue)
                                            End With

                                        Case Else
                                            With JctObj(JctIndexFromTag(GSCManager.VariableObj(VarIndex).ObjectTag))
                                                .GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCManager.VariableObj(VarIndex).ParameterType, UnitName, UnitValue)
                                            End With

                                    End Select

                                    UnitFamilyList.Add(GetUnitFamilyIndexFromUnitName(UnitName))
                                    UnitsList.Add(UnitName)
                                End If
                            Next
                        Case Else
                            OutputTagList = GetSortedTagIndexList(.SourceObjectType)
                            GetListOfOutputParams(.SourceObjectType, ParamIDList, UnitFamilyList, UnitsList, 0)
                    End Select
            End Select

            ' All offsets start at 0. With neither header nor units requested, the first data
            ' value goes into the start cell itself.
            outStr = ""
            Dim StartAdjRow As Integer = 0
            Dim StartAdjCol As Integer = 0
            Dim HeaderAddress As String = ""
            Dim UnitsAdjRow As Integer = 0 'units are on the same row as the header
            Dim UnitsAdjCol As Integer = 0
            Dim DataAddress As String = ""

            'check header and units flags
            ConvertExcelCellReferenceToRC(ExportItem.StartCell, row, col, Address)

            ' row and col were just filled from StartCell. Goals, variables and transposed tables
            ' put labels in the first column and data one column to the right. The default layout
            ' also reserves a top row for parameter names.
            If ExportItem.ExcelHeader Then
                Select Case .SourceObjectType
                    Case objtypesEnum.objtypeGSCGoal, objtypesEnum.objtypeGSCVariable
                        StartAdjRow = 0
                        StartAdjCol = 1
                    Case Else
                        Select Case .ExportType
                            Case Is = exportTypesEnum.exportTransposedTable
                                StartAdjRow = 0
                                StartAdjCol = 1
                            Case Else
                                StartAdjRow = 1
                                StartAdjCol = 1
                        End Select
                End Select
            End If

            ' Only the default, non-transposed layout adds a units row, placed below the
            ' parameter-name row. Goal, variable and transposed layouts put units in a column
            ' right of the data, so they add no data offset.
            If ExportItem.ExcelUnits Then
                Select Case .SourceObjectType
                    Case objtypesEnum.objtypeGSCGoal, objtypesEnum.objtypeGSCVariable
                        UnitsAdjRow = 0
                        UnitsAdjCol = 0
                    Case Else
                        Select Case .ExportType
                            Case Is = exportTypesEnum.exportTransposedTable
                                UnitsAdjRow = 0
                                UnitsAdjCol = 0
                            Case Else
                                'not transposed one units column per series
                                UnitsAdjRow = 1
                                UnitsAdjCol = 0
                        End Select
                End Select
            End If

            ' Shared counter for the parameter-name and units loops.
            Dim itmp As Integer
            'export text parameter names as a table header
            If ExportItem.ExcelHeader Then
                ' Idx counts labels in the same ascending-tag order used for data rows, so label
                ' Idx lines up with data row Idx.
                Dim Idx As Integer = 0
                ' Row labels are built in two steps: the first Select picks the object's number
                ' and name, and the second appends parameter or goal/variable text.
                For Each Index In OutputTagList.Values
                    Select Case .SourceObjectType
                        Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal,
                            objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypeSizingSizingTable,
                            objtypesEnum.objtypeCostReportPipes

                            outStr = PipeObj(Index).NumberAndName(True, 1, False)
                        Case objtypesEnum.objtypeValveSummary
                            Dim TempStr As String
                            ' Three-way valves get the pipe leg appended. A negative item tag
                            ' selects PipeNumber(3), otherwise PipeNumber(2), giving for example
                            ' the name followed by a bracketed P plus that number.
                            If JctObj(Index).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
                                If .ObjectTag < 0 Then
                                    TempStr = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(Index).PipeNumber(3))), False)
                                Else
                                    TempStr = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(Index).PipeNumber(2))), False)
                                End If
                            Else
                                TempStr = ""
                            End If
                            outStr = JctObj(Index).NumberAndName(True, 1, False) & TempStr
                        Case objtypesEnum.objtypeGSCGoal
                            ' Goal labels depend on ObjectType: -2 and -1 are groups named by
                            ' Object1Tag, 0 is a pipe, and positive values are junctions.
                            ' Object1Tag is a string and is converted with CInt for the pipe and
                            ' junction lookups.
                            Select Case GSCManager.GoalObj(Index).ObjectType
                                Case -2
                                    outStr = "Group Max/Min : " & GSCManager.GoalObj(Index).Object1Tag
                                Case -1
                                    outStr = "Group Sum : " & GSCManager.GoalObj(Index).Object1Tag
                                Case 0
                                    Dim tmp As Integer

                                    tmp = PipeIndexFromTag(CInt(GSCManager.GoalObj(Index).Object1Tag))
                                    outStr = PipeObj(tmp).NumberAndName(True, 1, False)
                                    ' A differential pipe goal with a real second object appends
                                    ' that pipe's name after a colon. Both conditions are
                                    ' evaluated because And does not short-circuit.
                                    If GSCManager.GoalObj(Index).Differential And GSCManager.GoalObj(Index).Object2Tag <> "None" Then
                                        Dim tmp2 As Integer
                                        Dim TempStr As String

                                        tmp2 = CInt(GSCManager.GoalObj(Index).Object2Tag)
                                        TempStr = PipeObj(PipeIndexFromTag(tmp2)).NumberAndName(True, 1, False)
                                        outStr = outStr & " : " & TempStr
                                    End If
                                Case Is > 0 '(JUNCTIONS)
                                    Dim tmp As Integer

                                    tmp = JctIndexFromTag(CInt(GSCManager.GoalObj(Index).Object1Tag))
                                    outStr = JctObj(tmp).NumberAndName(True, 1, False)
                            End Select
                        Case objtypesEnum.objtypeGSCVariable
                            ' Variables are labelled by their owning pipe (ObjectType 0) or
                            ' junction (positive ObjectType).
                            Select Case GSCManager.VariableObj(Index).ObjectType
                                Case 0 'pipe
                                    Dim tmp As Integer

                                    tmp = PipeIndexFromTag(GSCManager.VariableObj(Index).ObjectTag)
                                    outStr = PipeObj(tmp).NumberAndName(True, 1, False)
                                Case Is > 0 '(JUNCTIONS)
                                    Dim tmp As Integer

                                    tmp = JctIndexFromTag(GSCManager.VariableObj(Index).ObjectTag)
                                    outStr = JctObj(tmp).NumberAndName(True, 1, False)
                            End Select
                        Case Else
                            outStr = JctObj(Index).NumberAndName(True, 1, False)
                    End Select

                    ' Second step: append the goal, variable or parameter description to the name
                    ' built above.
                    Select Case .SourceObjectType
                        Case objtypesEnum.objtypeGSCGoal
                            Dim GoalType As Integer = GSCManager.GoalObj(Index).ObjectType
                            Select Case GoalType
                                Case -2
                                    Dim TempType As Integer, GroupNum As Integer

                                    ' For group max/min goals, the text is chosen by the group's
                                    ' type. It is appended only when GetGroupType returns 0 or
                                    ' more.
                                    GroupNum = ComponentData.WkspGroups.GetGroupNameIndex(GSCManager.GoalObj(Index).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral)
                                    TempType = GetGroupType(GroupNum, True)

                                    If TempType >= 0 Then
                                        outStr = outStr & " " & GetGSCGoalText(TempType, GSCManager.GoalObj(Index).ParameterType)
                                    End If
                                Case Else
                                    outStr = outStr & " " & GetGSCGoalText(GoalType, GSCManager.GoalObj(Index).ParameterType)
                            End Select
                        Case objtypesEnum.objtypeGSCVariable
                            outStr = outStr & " " & GetGSCVarText(GSCManager.VariableObj(Index).ObjectType, GSCManager.VariableObj(Index).ParameterType)
                        Case Else
                            ' A transposed table has no parameter-name row, so the parameter name
                            ' is folded into the single row label here.
                            If ExportItem.ExportType = exportTypesEnum.exportTransposedTable Then
                                outStr = outStr & " " & GetParameterHeaderNoUnits(.SourceObjectType, ParamIDList(Idx))
                            End If
                    End Select
                    'Check for data that has been overwritten
                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, row + StartAdjRow + UnitsAdjRow + Idx, col)
                    ' Labels go down column col, starting below the header and units rows. Example
                    ' in the default layout with both flags set and row 2: the first label lands
                    ' on row 2+1+1 = 4, level with the first data row.
                    ExcelWorksheet.Cells(row + StartAdjRow + UnitsAdjRow + Idx, col).Value2 = outStr
                    Idx = Idx + 1
                Next
                ' The parameter-name row is written only for the default layout. Names go across
                ' the start row, beginning one column right of the label column.
                If ExportItem.ExportType <> exportTypesEnum.exportTransposedTable And Not ((ExportItem.SourceObjectType = objtypesEnum.objtypeGSCGoal) Or (ExportItem.SourceObjectType = objtypesEnum.objtypeGSCVariable)) Then
                    For itmp = 0 To (ParamIDList.Count - 1)
                        outStr = GetParameterHeaderNoUnits(.SourceObjectType, ParamIDList(itmp))
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, row, col + StartAdjCol + itmp)
                        ExcelWorksheet.Cells(row, col + StartAdjCol + itmp).Value2 = outStr
                    Next
                End If
            End If
            'export the units of the parameters
            If ExportItem.ExcelUnits Then
                For itmp = 0 To ParamIDList.Count - 1
                    ' Parameters whose units are None, N/A or ALL get no units cell at all; their
                    ' column or row is left untouched.
                    Select Case UnitsList(itmp)
                        Case Is = "None", "N/A", "ALL"
                            Continue For
                    End Select
                    Select Case ExportItem.SourceObjectType
                        '+1 adj col for source.
                        Case objtypesEnum.objtypeGSCGoal,
                            objtypesEnum.objtypeGSCVariable
                            ' Goal and variable units sit beside each value: row+itmp matches data
                            ' row L, and the column is one past the data column. With the header
                            ' flag set, that is col+2.
                            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, row + itmp, col + StartAdjCol + 1)

                            ExcelWorksheet.Cells(row + itmp, col + StartAdjCol + 1).Value2 = UnitsList(itmp)
                        Case Else
                            Select Case ExportItem.ExportType
                                Case Is = exportTypesEnum.exportTransposedTable
                                    ' A transposed table has a single parameter, so its units go
                                    ' once into the cell after the data cell.
                                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, row, col + StartAdjCol + 1)
                                    ExcelWorksheet.Cells(row, col + StartAdjCol + 1).Value2 = UnitsList(itmp)
                                Case Else
                                    ' Default layout: units run across the row directly beneath
                                    ' the parameter names, over each parameter's data column.
                                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, row + StartAdjRow, col + StartAdjCol + itmp)

                                    ExcelWorksheet.Cells(row + StartAdjRow, col + StartAdjCol + itmp).Value2 = UnitsList(itmp)
                            End Select
                    End Select
                Next itmp
            End If


            ' Main data loop. The outer loop picks parameter L, and the inner loop walks the
            ' objects that parameter is written for.
            For L As Integer = 0 To ParamIDList.Count - 1
                ' For each parameter, add a column
                Dim StartJ, EndJ, jcol As Integer
                ' Text-only parameters skip unit handling entirely and are fetched as strings
                ' further down.
                IsTextOnly = CheckExportTextOnlyType(.SourceObjectType, ParamIDList(L))

                If Not IsTextOnly Then
                    'Not text only, look at pressure and temperature - those are converted separately
                    IsPressGauge = False
                    IsTempGauge = False
                    ' Family -1 means no conversion. Family 6 (pressure) and family 7
                    ' (temperature) are handled by their own converters because they need more
                    ' than a multiplier. Every other family uses a single factor from the family's
                    ' base unit to the user's unit.
                    Select Case UnitFamilyList(L)
                        Case -1
                            MultFactor = 1
                        Case 6 'pressure
                            IsPressGauge = True
                        Case 7 'temperature
                            IsTempGauge = True
                        Case Else
                            ConversionUnits = Units_Mod.UnitFamily(UnitFamilyList(L)).BaseUnit
                            ' Example: if the factor comes back as 2.5, a raw value of 10 is
                            ' written as 25 at the multiplication below.
                            MultFactor = GetConversionFactor(UnitFamilyList(L), ConversionUnits, UnitsList(L))
                    End Select
                End If

                'note: this specific case as a way to specify if applying the special
                'equation is needed is unique for slurry output.
                Select Case .SourceObjectType
                    ' For these slurry parameter ids, the factor returned by the Units_Mod
                    ' converter for the named unit is folded into MultFactor. The raw value is
                    ' therefore multiplied by both factors before it is written.
                    Case objtypesEnum.objtypeSlurryOutput
                        Select Case ParamIDList(L)
                            Case Is = 4, 6
                                MultFactor = MultFactor * Units_Mod.Convert_To_lbm_ft3("S.G. water")
                            Case Is = 5
                                MultFactor = MultFactor * Units_Mod.Convert_To_lbm_ft3("kg/m3")
                            Case Is = 11
                                MultFactor = MultFactor * Units_Mod.Convert_To_lbm_p_sec_ft("Pa-sec")
                            Case Is = 16, 17
                                MultFactor = MultFactor * Units_Mod.Convert_To_Feet("mm")
                            Case Is = 12, 13, 14, 48, 51, 52
                                MultFactor = MultFactor * Units_Mod.Convert_to_FPS("meters/sec")
                        End Select
                End Select

                ' By default every object is written for this parameter, in column L.
                StartJ = 0
                EndJ = OutputTagList.Count - 1
                jcol = L
                Select Case ExportItem.SourceObjectType
                    Case objtypesEnum.objtypeGSCGoal,
                        objtypesEnum.objtypeGSCVariable
                        ' Goals and variables pair entry L of the tag list with parameter L, so
                        ' each writes one cell: row L, in the first data column.
                        StartJ = L
                        EndJ = L
                        jcol = 0
                End Select
                For jrow As Integer = StartJ To EndJ
                    Dim SpecialText As String = ""
                    Dim tmp_row As Integer
                    Dim tmp_col As Integer
                    If IsTextOnly Then
                        ' The string value is fetched by tag, index and parameter id. It is
                        ' written as text and never scaled.
                        TextValue = GetStringExcelExportValue(.SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), ParamIDList(L), -1)
                    Else
                        'For Exporting Cost Report Data need to use indexing.
                        'This value contained in the grid cells index value.
                        'For non Cost Report Objects, the index value contained in the list.
                        If (ExportItem.SourceObjectType = objtypesEnum.objtypeCostReportPipes) Or
                            (ExportItem.SourceObjectType = objtypesEnum.objtypeCostReportJcts) Then

                            ' Cost report parameters are chosen by their control name rather than
                            ' by id. Each name maps to a cost type that GetSingleExcelExportValue
                            ' reads per object.
                            Select Case CostReportOutputParams(ParamIDList(L)).OutputCtrlName
                                Case Is = "Material Costs"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeMaterial
                                Case Is = "Installation Costs"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeInstallation
                                Case Is = "Subtotal of Non-Recurring Costs"
                                    ' Subtotals and the total are built by summing separate
                                    ' fetches, one per cost type. Here material and installation
                                    ' are added together.
                                    Dvalue = GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeMaterial, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeInstallation, StartWithTagOrIndex)
                                Case Is = "Maintenance Costs"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeMaintenance
                                Case Is = "Downtime Costs"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeDowntime
                                Case Is = "Operation Costs"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeOperation
                                Case Is = "Subtotal of Recurring Costs"
                                    Dvalue = GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeMaintenance, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeDowntime, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeOperation, StartWithTagOrIndex)
                                Case Is = "Total Cost for Object"
                                    ' Total = material + installation + maintenance + downtime + operation.
                                    Dvalue = GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeMaterial, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeInstallation, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeMaintenance, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeDowntime, StartWithTagOrIndex) _
                                            + GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), optobjCostTypeEnum.optobjCostTypeOperation, StartWithTagOrIndex)
                                Case Is = "Total Flow Volume"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeFlowVolume
                                Case Is = "Inner Surface Area"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypeInnerSurface
                                Case Is = "Total Pipe Weight"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypePipeWeight
                                Case Is = "Total Pipe and Fluid Weight"
                                    eCostParam = optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                            End Select

                            ' The three summed cases already set Dvalue above and are excluded
                            ' here, so the single fetch does not overwrite them.
                            Select Case CostReportOutputParams(ParamIDList(L)).OutputCtrlName
                                Case Is = "Subtotal of Non-Recurring Costs", "Subtotal of Recurring Costs", "Total Cost for Object"
                                Case Else
                                    Dvalue = GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), eCostParam, StartWithTagOrIndex)
                            End Select

                        Else
                            ' Non-cost sources fetch the value directly by parameter id.
                            Dvalue = GetSingleExcelExportValue(IncrementBy, .SourceObjectType, OutputTagList.Keys(jrow), OutputTagList.Values(jrow), ParamIDList(L), StartWithTagOrIndex)
                        End If

                        ' Values at or below the special-flag threshold are markers, not results.
                        ' A NaN also takes this branch, because the comparison is False.
                        ' If a replacement value can be calculated, it is scaled below like any
                        ' other value. Otherwise the marker's text is written in place of a number.
                        If Not (Dvalue > GetSpecialOutputFlags(0, True)) AndAlso Not CalculateSingleExcelExportValue(ExportItem.SourceObjectType, OutputTagList.Values(jrow), ParamIDList(L), UnitsList(L), StartWithTagOrIndex, Dvalue) Then
                            SpecialText = GetSpecialOutputText(Dvalue)
                        ElseIf IsPressGauge Then
                            'check if absolute check is needed
                            If Not IsPressAbsolute(UnitsList(L)) Then
                                refPOut = SystemData.PAmbientPSIA
                            Else
                                refPOut = 0
                            End If
                            ' The raw value is converted from the "" source unit into the user's
                            ' units, offset by refPOut.
                            Dvalue = ConvertPressure(Dvalue, "", UnitsList(L), refPOut)
                        ElseIf IsTempGauge Then
                            'gauge temps
                            Dvalue = ConvertTemperature(Dvalue, "", UnitsList(L))
                        Else
                            Dvalue = Dvalue * MultFactor
                        End If
                    End If 'If IsTextOnly Then

                    ' The non-text data is always below the header row and to the right of the row label.
                    tmp_row = row + StartAdjRow + UnitsAdjRow
                    ' Data is offset by the header and units adjustments. Example in the default
                    ' layout with both flags set and start row 2, col 2: the first value lands at
                    ' row 4, col 3, and value jrow, L lands at row 4+jrow, col 3+L.
                    tmp_col = col + StartAdjCol + UnitsAdjCol

                    ' Marker text takes priority over text-only and numeric values, because
                    ' SpecialText is reset to empty for each cell and is filled only in the flag
                    ' branch.
                    If SpecialText.Length > 0 Then
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, tmp_row + jrow, tmp_col + jcol)
                        ExcelWorksheet.Cells(tmp_row + jrow, tmp_col + jcol).Value2 = SpecialText
                    ElseIf IsTextOnly Then
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, tmp_row + jrow, tmp_col + jcol)
                        ExcelWorksheet.Cells(tmp_row + jrow, tmp_col + jcol).Value2 = TextValue
                    Else
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, tmp_row + jrow, tmp_col + jcol)
                        ExcelWorksheet.Cells(tmp_row + jrow, tmp_col + jcol).Value2 = Dvalue
                    End If

                    'In case a user enters something in Excel in a cell with our format, reformat the cell to the decimal format
                    'that we are using here in the exporting.
                    ExcelWorksheet.Cells(tmp_row + jrow, tmp_col + jcol).NumberFormat = EXCELNUMBERFORMAT

                    ' Cell comments rebuild the same name-plus-description title as the row
                    ' labels, using the index of this data row.
                    If ExportItem.ExcelComments Then
                        Index = OutputTagList.Values(jrow)
                        Select Case .SourceObjectType
                            Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeInternal,
                                objtypesEnum.objtypeSlurryOutput, objtypesEnum.objtypePipeHTOutput, objtypesEnum.objtypeSizingSizingTable,
                                objtypesEnum.objtypeCostReportPipes

                                ' Pipe-based rows use only the pipe's number and name; unlike the
                                ' junction branch below, no parameter description is added.
                                TitleHdr = PipeObj(Index).NumberAndName(True, 1, False)
                            Case objtypesEnum.objtypeGSCGoal
                                Dim GoalType As Integer = GSCManager.GoalObj(Index).ObjectType
                                Select Case GoalType
                                    Case -2
                                        Dim TempType As Integer, GroupNum As Integer

                                        ' Group max/min titles start with the group name. The goal
                                        ' text for the group's type is added only when that type
                                        ' is 0 or more, as in the label logic above.
                                        TitleHdr = "Group Max/Min : " & GSCManager.GoalObj(Index).Object1Tag

                                        GroupNum = ComponentData.WkspGroups.GetGroupNameIndex(GSCManager.GoalObj(Index).Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral)
                                        TempType = GetGroupType(GroupNum, True)

                                        If TempType >= 0 Then
                                            TitleHdr = TitleHdr & " " & GetGSCGoalText(TempType, GSCManager.GoalObj(Index).ParameterType)
                                        End If

                                    Case -1
                                        TitleHdr = "Group Sum : " & GSCManager.GoalObj(Index).Object1Tag
                                        TitleHdr = TitleHdr & " " & GetGSCGoalText(GoalType, GSCManager.GoalObj(Index).ParameterType)

                                    Case 0
                                        Dim tmp As Integer

                                        tmp = PipeIndexFromTag(CInt(GSCManager.GoalObj(Index).Object1Tag))
                                        TitleHdr = PipeObj(tmp).NumberAndName(True, 1, False)
                                        ' As in the label, a differential pipe goal whose second
                                        ' object is not None adds the second pipe's name after a
                                        ' colon, before the goal text.
                                        If GSCManager.GoalObj(Index).Differential And GSCManager.GoalObj(Index).Object2Tag <> "None" Then

                                            Dim tmp2 As Integer
                                            Dim TempStr As String

                                            tmp2 = CInt(GSCManager.GoalObj(Index).Object2Tag)
                                            TempStr = PipeObj(PipeIndexFromTag(tmp2)).NumberAndName(True, 1, False)
                                            TitleHdr = TitleHdr & " : " & TempStr
                                        End If
                                        TitleHdr = TitleHdr & " " & GetGSCGoalText(GoalType, GSCManager.GoalObj(Index).ParameterType)

                                    Case Is > 0 '(JUNCTIONS)
                                        Dim tmp As Integer

                                        tmp = JctIndexFromTag(CInt(GSCManager.GoalObj(Index).Object1Tag))
                                        TitleHdr = JctObj(tmp).NumberAndName(True, 1, False)
                                        TitleHdr = TitleHdr & " " & GetGSCGoalText(GoalType, GSCManager.GoalObj(Index).ParameterType)
                                End Select
                            Case objtypesEnum.objtypeGSCVariable
                                Select Case GSCManager.VariableObj(Index).ObjectType
                                    Case 0 'pipe
                                        Dim tmp As Integer

                                        tmp = PipeIndexFromTag(GSCManager.VariableObj(Index).ObjectTag)
                                        TitleHdr = PipeObj(tmp).NumberAndName(True, 1, False)
                                    Case Is > 0 '(JUNCTIONS)
                                        Dim tmp As Integer

                                        tmp = JctIndexFromTag(GSCManager.VariableObj(Index).ObjectTag)
                                        TitleHdr = JctObj(tmp).NumberAndName(True, 1, False)
                                End Select
                                ' The variable text is appended whatever ObjectType matched, so it
                                ' is present for both pipe and junction owners.
                                TitleHdr = TitleHdr & " " & GetGSCVarText(GSCManager.VariableObj(Index).ObjectType, GSCManager.VariableObj(Index).ParameterType)

                            Case Else
                                TitleHdr = JctObj(Index).NumberAndName(True, 1, False)
                                Dim TempStr As String
                                ' The three-way valve leg suffix is added only for valve-summary
                                ' exports. The sign of the item's tag chooses between
                                ' PipeNumber(3) and PipeNumber(2), as in the row label.
                                If ExportItem.SourceObjectType = objtypesEnum.objtypeValveSummary And JctObj(Index).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
                                    If .ObjectTag < 0 Then
                                        TempStr = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(Index).PipeNumber(3))), False)
                                    Else
                                        TempStr = " " & AddBrackets("P" & ToSTR(System.Math.Abs(JctObj(Index).PipeNumber(2))), False)
                                    End If
                                Else
                                    TempStr = ""
                                End If
                                TitleHdr = JctObj(Index).NumberAndName(True, 1, False) & TempStr
                                ' Junction titles end with the parameter name so that each cell's
                                ' comment identifies both the object and the quantity.
                                TitleHdr = TitleHdr & " " & GetParameterHeaderNoUnits(.SourceObjectType, ParamIDList(L))
                        End Select

                        ' The comment is attached to the same cell that was just written, together
                        ' with that parameter's unit name.
                        ProcessComments(ExcelWorksheet, ExportItemRow, tmp_row + jrow, tmp_col + jcol, TitleHdr, UnitsList(L))

                    End If
                Next
            Next L
        End With

    End Sub

End Class
