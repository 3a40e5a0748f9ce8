' Moves Excel export settings between the export grid and the global export manager in both
' directions. SaveExportItems clears the manager, copies the file-location options and turns every
' grid row into a new export item, while LoadSavedExportItems rebuilds grid rows from the
' manager's stored items and drops those whose source object is gone or whose type is not
' reloaded. Both directions share the grid's column layout and the convention that each cell's
' integer data holds a key, with -1/0 for checked/unchecked and negative sentinels such as -99999
' for N/A. Gs/s goal and variable IDs are remapped on both paths through the GSCManager lists.
' Unit strings are stored as plain words and turned back into the manager's tag strings on load by
' ConvertALLNONENAStrings.
Partial Friend Class ExcelExportManager_Form
    Inherits Form

    ''' <summary>
    ''' Rebuilds the manager's export list from scratch, so any item not currently in the grid is
    ''' lost. The grid is the only source; nothing from the previous item list is merged in.
    ''' </summary>
    Friend Sub SaveExportItems()

        ' Must run before the loop below, because AddExportItem only appends and old items would
        ' otherwise be duplicated.
        GlobalDeclarations.ExcelExportMgr.ClearAllExportItems()
        GlobalDeclarations.ExcelExportMgr.AutoExportAfterRun = CHK_AutoExportAfterRun.Checked

        ' Select Case True takes the first checked option button. For NewWorkbook the workbook
        ' path is not written, so whatever path the manager already held is left as it was.
        Select Case True
            Case OPT_NewWorkbook.Checked
                GlobalDeclarations.ExcelExportMgr.FileLocationType = ExcelExportManager.FileLocationTypeEnum.NewWorkbook
            Case OPT_PreviouslySaved.Checked
                GlobalDeclarations.ExcelExportMgr.FileLocationType = ExcelExportManager.FileLocationTypeEnum.PreviouslySaved
                GlobalDeclarations.ExcelExportMgr.WorkBookPathName = LocalWorkbookPathName
            Case OPT_CurrentlyOpen.Checked
                GlobalDeclarations.ExcelExportMgr.FileLocationType = ExcelExportManager.FileLocationTypeEnum.CurrentlyOpen
                ' For an open instance the path comes from the combo box's selected name text, not
                ' from LocalWorkbookPathName.
                GlobalDeclarations.ExcelExportMgr.WorkBookPathName = CMB_ExistingInstance.RENVEVIAListSelectedNameText
        End Select

        ' Row 0 is skipped, so data rows start at 1. With 4 rows in the grid, rows 1 to 3 become 3
        ' export items.
        For GridRow = 1 To GRD_ExportObjs.Rows - 1
            Dim NewExportItem = New ExcelExportItem
            NewExportItem.ApplyToExport = GetCheckboxCellBool(GridRow, grdExportObjsColEnum.grdExportObjsColApply)
            ' RowData holds the item's ID, which LoadSavedExportItems writes into RowData when it
            ' creates the row, so the ID survives a save/load cycle.
            NewExportItem.ExportItemID = GRD_ExportObjs.RowData(GridRow)
            NewExportItem.ExportType = GetGridCellDataInteger(GRD_ExportObjs, GridRow, grdExportObjsColEnum.grdExportObjsColExportType)
            NewExportItem.SourceObjectType = GetGridCellDataInteger(GRD_ExportObjs, GridRow, grdExportObjsColEnum.grdExportObjsColSource)
            ' ObjectText and GraphListName both take the Object column's displayed text; on load
            ' only GraphListName is read back, for graph rows.
            NewExportItem.ObjectText = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColObject)
            NewExportItem.ObjectTag = GetGridCellDataInteger(GRD_ExportObjs, GridRow, grdExportObjsColEnum.grdExportObjsColObject)
            NewExportItem.GraphListName = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColObject)
            NewExportItem.ParameterID = GetGridCellDataInteger(GRD_ExportObjs, GridRow, grdExportObjsColEnum.grdExportObjsColParameter)

            Dim InputUnitsString As String = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColUnits)
            ' The Units cell's integer key decides how the text is stored. Sentinel keys mean the
            ' text is one of the manager's tag strings, which mode -1 turns into the words "ALL",
            ' "None" or "N/A". LoadSavedExportItems reverses this with mode 1.
            Select Case GetGridCellDataInteger(GRD_ExportObjs, GridRow, grdExportObjsColEnum.grdExportObjsColUnits)
                Case -99999, -1000, -999, -1
                    NewExportItem.Units = ConvertALLNONENAStrings(-1, InputUnitsString)
                Case Else
                    NewExportItem.Units = InputUnitsString
            End Select

            '***********************************************************************************
            'Code that will convert Unit Family Index to current unit family index
            '***********************************************************************************

            If NewExportItem.ParameterID = -1000 Or NewExportItem.ParameterID = -999 _
                Or NewExportItem.ParameterID = -1 Or NewExportItem.ParameterID = -99999 Then
                ' Sentinel parameter IDs have no real unit family, so -1 is stored.
                NewExportItem.UnitFamily = -1
            ElseIf NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCGoal Or
                NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCVariable Then
                ' Gs/s goals and variables carry their own unit text, so the family is looked up
                ' from the unit name rather than from a parameter list.
                NewExportItem.UnitFamily = Units_Mod.GetUnitFamilyIndexFromUnitName(InputUnitsString)
            Else
                ' Takes the family of the first parameter whose ID matches. If none matches,
                ' UnitFamily is not assigned here and keeps whatever value a new ExcelExportItem
                ' starts with.
                For Each Parameter In GetWhichParameterListToUse(NewExportItem.SourceObjectType)
                    If NewExportItem.ParameterID = Parameter.ParameterID Then
                        NewExportItem.UnitFamily = Parameter.UnitFamily
                        Exit For
                    End If
                Next
            End If

            '***********************************************************************************
            'End of code that will convert Unit Family Index
            '***********************************************************************************

            If GlobalDeclarations.FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse And (NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCGoal Or NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCVariable) Then
                'If gsc is in use, and this Excel object is a goal or variable then we need to fix the object tag. We created this data in the lists used to create the
                'grid and store it in a list.  We have create a loop below to find the things needed
                Dim ObjTag As Integer
                ' ObjTid is a String because goals are matched by Object1Tag, which the code
                ' compares as text.
                Dim ObjTid As String

                'Sets ObjectTag=VariableID
                If NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCVariable Then

                    ' First pass: find the variable whose VariableID equals the grid's object key,
                    ' and take the ObjectTag of the model object it belongs to. If none matches,
                    ' ObjTag stays 0.
                    For VariableCount = 1 To GSCManager.NumVariables
                        If GSCManager.VariableObj(VariableCount).VariableID = NewExportItem.ObjectTag Then
                            ObjTag = GSCManager.VariableObj(VariableCount).ObjectTag
                            Exit For
                        End If
                    Next

                    ' Second pass: pick the first variable on the same model object with the same
                    ' parameter and the same user units as this row, and store its VariableID. If
                    ' nothing matches, ObjectTag keeps the grid value.
                    For VariableCount = 1 To GSCManager.NumVariables
                        If ObjTag = GSCManager.VariableObj(VariableCount).ObjectTag _
                            And NewExportItem.ParameterID = GSCManager.VariableObj(VariableCount).ParameterType _
                            And NewExportItem.Units = GSCManager.VariableObj(VariableCount).VariableUserUnits Then
                            ' Example: the grid key 12 is variable 12 on object 7. If variable 15
                            ' on object 7 has this row's parameter and units, 15 is saved instead
                            ' of 12.
                            NewExportItem.ObjectTag = GSCManager.VariableObj(VariableCount).VariableID
                            Exit For
                        End If
                    Next

                End If

                'Set ObjectTag=GoalID
                If NewExportItem.SourceObjectType = ComponentData.objtypesEnum.objtypeGSCGoal Then

                    ' Goal path mirrors the variable path. First find the goal with this GoalID
                    ' and remember its Object1Tag.
                    For GoalCount = 1 To GSCManager.NumGoals
                        If GSCManager.GoalObj(GoalCount).GoalID = NewExportItem.ObjectTag Then
                            ObjTid = GSCManager.GoalObj(GoalCount).Object1Tag
                            Exit For
                        End If
                    Next

                    ' Then take the first goal on that same Object1Tag whose parameter type and
                    ' GoalValueUnits match this row, and save its GoalID.
                    For GoalCount = 1 To GSCManager.NumGoals
                        If ObjTid = GSCManager.GoalObj(GoalCount).Object1Tag _
                            And NewExportItem.ParameterID = GSCManager.GoalObj(GoalCount).ParameterType _
                            And NewExportItem.Units = GSCManager.GoalObj(GoalCount).GoalValueUnits Then
                            NewExportItem.ObjectTag = GSCManager.GoalObj(GoalCount).GoalID
                            Exit For
                        End If

                    Next

                End If

            End If

            ' End Cell is saved as shown, but LoadSavedExportItems does not read it back and
            ' recomputes it with DetermineEndCell.
            NewExportItem.SheetName = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColExcelSheet)
            NewExportItem.StartCell = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColExcelStartCell)
            NewExportItem.EndCell = GRD_ExportObjs.TextMatrix(GridRow, grdExportObjsColEnum.grdExportObjsColexcelEndCell)
            NewExportItem.ExcelHeader = GetCheckboxCellBool(GridRow, grdExportObjsColEnum.grdExportObjsColExcelHeader)
            NewExportItem.ExcelUnits = GetCheckboxCellBool(GridRow, grdExportObjsColEnum.grdExportObjsColExcelUnits)
            NewExportItem.ExcelComments = GetCheckboxCellBool(GridRow, grdExportObjsColEnum.grdExportObjsColExcelComments)
            ' The item is added even when its Apply box is unchecked; ApplyToExport carries that
            ' choice.
            GlobalDeclarations.ExcelExportMgr.AddExportItem(NewExportItem)

        Next GridRow

    End Sub

    ''' <summary>
    ''' Translates between the grid's display words and the manager's tag strings. Mode 1 maps
    ''' "ALL", "None" and "N/A" to the tags, and mode -1 maps the tags back. Any other text passes
    ''' through unchanged. A mode other than 1 or -1 reaches End Function and returns Nothing.
    ''' </summary>
    Private Function ConvertALLNONENAStrings(InputOrOutput As Integer, UnitsString As String) _
        As String

        Select Case InputOrOutput
            Case 1 'StringToEnum
                Select Case UnitsString
                    'Return undefined tags instead of strings.
                    Case "ALL" : Return ExcelExportManager.ALL_STRING
                    Case "None" : Return ExcelExportManager.NONE_STRING
                    Case "N/A" : Return ExcelExportManager.NA_STRING
                    Case Else : Return UnitsString
                End Select
            Case -1 'EnumToString
                Select Case UnitsString 'Return String for undefined tags
                    Case ExcelExportManager.ALL_STRING : Return "ALL"
                    Case ExcelExportManager.NONE_STRING : Return "None"
                    Case ExcelExportManager.NA_STRING : Return "N/A"
                    Case Else : Return UnitsString
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Reads a grid checkbox as a Boolean. Only the Checked state gives True, and every other
    ''' state, including a cell with no checkbox, gives False.
    ''' </summary>
    Private Function GetCheckboxCellBool(GridRow As Integer, GridColumn As grdExportObjsColEnum) As Boolean
        Select Case GRD_ExportObjs.GetCellCheck(GridRow, GridColumn)
            Case C1.Win.C1FlexGrid.CheckEnum.Checked : Return True
            Case C1.Win.C1FlexGrid.CheckEnum.Unchecked : Return False
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Fills the export grid from the manager's saved items, appending one row per kept item. Sets
    ''' LoadFlag for the whole fill and recolours the grid at the end. It only appends rows, so the
    ''' grid is expected to hold just its header row when this is called.
    ''' </summary>
    Private Sub LoadSavedExportItems()

        LoadFlag = True 'Do not raise a cell change event as we are just loading in prev. values

        ' With no saved items, the row loop and column autosizing are skipped entirely, and
        ' LoadFlag is still reset below.
        If GlobalDeclarations.ExcelExportMgr.GetExcelExportItemList.Count > 0 Then

            For Each ExcelExportItem In GlobalDeclarations.ExcelExportMgr.GetExcelExportItemList

                'Only add items to list that are not removed

                Dim boolToremove = False
                ' Decides per source type whether the saved item is skipped. Types listed with an
                ' empty Case, and any type not listed, keep boolToremove False and are reloaded.
                Select Case ExcelExportItem.SourceObjectType
                    Case objtypesEnum.objtypePipe
                        ' A pipe or junction item is dropped when its tag register reports the
                        ' stored tag as OK to use.
                        If ComponentData.PipeTagRegister.IsTagOKToUse(ExcelExportItem.ObjectTag) Then
                            boolToremove = True
                        End If
                    Case objtypesEnum.objtypeJct
                        If ComponentData.JctTagRegister.IsTagOKToUse(ExcelExportItem.ObjectTag) Then
                            boolToremove = True
                        End If
                    Case objtypesEnum.objtypeSlurryOutput
                        boolToremove = True
                    ' VB Select Case does not fall through, so pump system curve graph items are
                    ' kept, while slurry system curve graph items on the next case are dropped.
                    Case objtypesEnum.objTypePumpSystemCurveGraph
                    Case objtypesEnum.objtypeSlurrySystemCurveGraph
                        boolToremove = True
                    Case objtypesEnum.objtypeGSCVariable, objtypesEnum.objtypeGSCGoal
                        ' Gs/s goal and variable items are kept only while the GSC token state is
                        ' checked out.
                        If GlobalDeclarations.GSCTotkenState <> GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut Then
                            'We can remove these items if a gs/s variable/goal
                            'on the user list is no longer available
                            boolToremove = True
                        End If
                    Case objtypesEnum.objtypeSlurryTransient
                        boolToremove = True
                    ' All transient component outputs and the transient graph types here are
                    ' always dropped on load.
                    Case objtypesEnum.objtypePipeTransient, objtypesEnum.objtypeJctTransient, objtypesEnum.objtypePumpTransient,
                         objtypesEnum.objtypeHexTransient, objtypesEnum.objtypeValveTransient, objtypesEnum.objtypeTankTransient,
                         objtypesEnum.objtypeXTSTransientGraph
                        boolToremove = True
                    Case objtypesEnum.objtypePipeInternal
                    Case objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeTankSummary
                    Case objtypesEnum.objtypePipeTransientMaxMin, objtypesEnum.objtypeForceGraph,
                         objtypesEnum.objtypeTransientPipeGraph, objtypesEnum.objtypeTransientJctGraph
                        boolToremove = True
                    Case objtypesEnum.objtypePFAGraph
                        boolToremove = True
                    Case objtypesEnum.objtypePipeOptOutput
                    Case objtypesEnum.objtypePipeJctAnnotation
                    Case objtypesEnum.objtypeSmoothingAnnotation
                    Case objtypesEnum.objtypeAnnotationTextPipeGraph
                    Case objtypesEnum.objtypeAnnotationLinePipeGraph
                    Case objtypesEnum.objtypeAnnotationCirclePipeGraph
                    Case objtypesEnum.objtypeAnnotationSquarePipeGraph
                    Case objtypesEnum.objTypeAnnotationTextNetwork
                    Case objtypesEnum.objTypeAnnotationLineNetwork
                    Case objtypesEnum.objTypeAnnotationCircleNetwork
                    Case objtypesEnum.objTypeAnnotationSquareNetwork
                    Case objtypesEnum.objtypeSummaryTables
                    Case objtypesEnum.objtypePumpSummary
                    Case objtypesEnum.objtypeValveSummary
                    Case objtypesEnum.objtypeCostReport
                    Case objtypesEnum.objtypeOptCalcSummaryGraph
                    Case objtypesEnum.objTypePIDCalcGsvTransientGraph
                    Case objtypesEnum.objTypePIDCalcSystemCurveGraph
                    Case objtypesEnum.objtypePipeHTOutput
                    Case objtypesEnum.objtypePipeRangeSet
                    Case objtypesEnum.objtypeForceSet
                    Case objtypesEnum.objtypeProfileGraph
                End Select

                'Only add items if not to be Removed
                If boolToremove = False Then

                    Dim NewRow As Integer
                    ' Grows the grid by one row, and the new row is the last index. With 3 rows
                    ' (header plus 2), Rows becomes 4 and NewRow is 3.
                    GRD_ExportObjs.Rows += 1
                    NewRow = GRD_ExportObjs.Rows - 1
                    GRD_ExportObjs.TextMatrix(NewRow, 0) = NewRow
                    ' Stores the item ID in RowData, where SaveExportItems reads it back.
                    GRD_ExportObjs.RowData(NewRow) = ExcelExportItem.ExportItemID

                    'Col 1 Checkbox
                    If ExcelExportItem.ApplyToExport = True Then
                        ' Every checkbox column sets both the visible check state and the integer
                        ' data, -1 for checked and 0 for unchecked, so code reading either one
                        ' sees the same value.
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                        SetGridCellDataInteger(GRD_ExportObjs, -1, NewRow, 1)
                    Else
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                        SetGridCellDataInteger(GRD_ExportObjs, 0, NewRow, 1)
                    End If

                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, 1) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                    'Col 2 ExportType
                    GRD_ExportObjs.TextMatrix(NewRow, 2) = ExcelExportManager.GetExportTypeFromKey(ExcelExportItem.ExportType)
                    SetGridCellDataInteger(GRD_ExportObjs, ExcelExportItem.ExportType, NewRow, 2)

                    'Col 3 Source - This is the Object Type of the Source Item
                    ' Example (Gs/s variable, Graph (constant tag Graph Object)
                    BuildSourceTypeDisplaySortedList(ExcelExportItem.ExportType)
                    GRD_ExportObjs.TextMatrix(NewRow, 3) = GetSourceFromKey(ExcelExportItem.SourceObjectType, ExcelExportItem.ExportType)
                    SetGridCellDataInteger(GRD_ExportObjs, ExcelExportItem.SourceObjectType, NewRow, 3)

                    'Col 4 Object
                    Dim GSCGoalUiid As Integer
                    Dim ObjectStringTemp As String
                    If ExcelExportItem.ExportType = ExcelExportManager.ExportTypeEnum.grdExportTypeGraph Then
                        ' For graphs, the object is found by GraphListName, and the cell key
                        ' becomes that text's position in ListOfGraphItems rather than the stored
                        ' tag.
                        GRD_ExportObjs.TextMatrix(NewRow, 4) = GetObjectFromKey(ExcelExportItem.ExportType, ExcelExportItem.SourceObjectType, ExcelExportItem.ObjectTag, ExcelExportItem.GraphListName)
                        SetGridCellDataInteger(GRD_ExportObjs, ListOfGraphItems.IndexOf(GRD_ExportObjs.TextMatrix(NewRow, 4)), NewRow, 4)
                    Else
                        ' Gs/s sources store an ID that is converted to one present in the current
                        ' object lists before being shown. The converted ID, not the saved one,
                        ' becomes the cell key.
                        If IsGSCSearch(GetGridCellDataInteger(GRD_ExportObjs, NewRow, 3)) Then
                            GSCGoalUiid = ConvertObjectGSCGoalID(GetGridCellDataInteger(GRD_ExportObjs, NewRow, 3), ExcelExportItem.ObjectTag)
                            GRD_ExportObjs.TextMatrix(NewRow, 4) = GetObjectFromKey(ExcelExportItem.ExportType, ExcelExportItem.SourceObjectType, GSCGoalUiid, "")
                            SetGridCellDataInteger(GRD_ExportObjs, GSCGoalUiid, NewRow, 4)
                        Else
                            ObjectStringTemp = GetObjectFromKey(ExcelExportItem.ExportType, ExcelExportItem.SourceObjectType, ExcelExportItem.ObjectTag, "")
                            GRD_ExportObjs.TextMatrix(NewRow, 4) = ObjectStringTemp
                            ' When the object resolves to the N/A tag, the cell key is set to the
                            ' -99999 sentinel, except for export type 5, which keeps the stored
                            ' tag.
                            If ObjectStringTemp = ExcelExportManager.NA_STRING AndAlso ExcelExportItem.ExportType <> 5 Then
                                SetGridCellDataInteger(GRD_ExportObjs, -99999, NewRow, 4)
                            Else
                                SetGridCellDataInteger(GRD_ExportObjs, ExcelExportItem.ObjectTag, NewRow, 4)
                            End If
                        End If
                    End If

                    'Col5 Parameter
                    If ExcelExportItem.ObjectTag = -99999 Then
                        ' Tests the item's stored tag, not the cell key set above. An item saved
                        ' with -99999 gets N/A text and -99999 keys in both Parameter and Units.
                        GRD_ExportObjs.TextMatrix(NewRow, 5) = ExcelExportManager.NA_STRING
                        SetGridCellDataInteger(GRD_ExportObjs, -99999, NewRow, 5)
                        GRD_ExportObjs.TextMatrix(NewRow, 6) = ExcelExportManager.NA_STRING
                        SetGridCellDataInteger(GRD_ExportObjs, -99999, NewRow, 6)

                    Else

                        ' The parameter name is resolved against the Object column's key just
                        ' written, which for Gs/s rows is the converted ID.
                        GRD_ExportObjs.TextMatrix(NewRow, 5) = GetOutputControlNameFromParameterID(ExcelExportItem.SourceObjectType, ExcelExportItem.ParameterID, GetGridCellDataInteger(GRD_ExportObjs, NewRow, 4))
                        SetGridCellDataInteger(GRD_ExportObjs, ExcelExportItem.ParameterID, NewRow, 5)

                        'Col6 Units
                        Dim UnitsString As String = ConvertALLNONENAStrings(1, ExcelExportItem.Units)

                        Dim UnitsKey As Integer
                        ' Despite its name, ParameterKey holds the Object column's key, which the
                        ' unit lookups need alongside the parameter ID.
                        Dim ParameterKey As Integer = GetGridCellDataInteger(GRD_ExportObjs, NewRow, 4)

                        Select Case ExcelExportItem.SourceObjectType
                            ' Gs/s and FMU variable rows keep their saved unit text unchanged,
                            ' with a fixed key of 1, instead of being matched against a unit list.
                            Case ComponentData.objtypesEnum.objtypeGSCGoal, ComponentData.objtypesEnum.objtypeGSCVariable,
                        ComponentData.objtypesEnum.objFMUVariable

                                'These items are tagged (use -1) when not found, but when
                                'reloading them back into the grid we don't worry as they
                                'still "Exist", just not visible

                                UnitsKey = 1
                            Case Else
                                ' For other sources, the text is turned into a key and back again,
                                ' so the cell shows the list's own spelling for that key. A unit
                                ' word such as "ALL" was first mapped to the manager tag above.
                                UnitsKey = GetUnitsKeyFromString(UnitsString, ExcelExportItem.SourceObjectType, ExcelExportItem.ParameterID, ParameterKey)
                                UnitsString = GetUnitStringFromKey(ExcelExportItem.SourceObjectType, ExcelExportItem.ParameterID, UnitsKey, ParameterKey)
                        End Select

                        GRD_ExportObjs.TextMatrix(NewRow, 6) = UnitsString
                        SetGridCellDataInteger(GRD_ExportObjs, UnitsKey, NewRow, 6)

                    End If

                    'Col7 Sheet Name
                    GRD_ExportObjs.TextMatrix(NewRow, 7) = ExcelExportItem.SheetName 'Push this data to the grid
                    ' Each sheet name not yet seen is added to UserSheetList, which is re-sorted
                    ' after each addition. Empty names are not added.
                    If UserSheetList.Contains(ExcelExportItem.SheetName) = False And ExcelExportItem.SheetName <> "" Then
                        UserSheetList.Add(ExcelExportItem.SheetName)
                        UserSheetList.Sort()
                    End If

                    'Col8 Start Cell
                    GRD_ExportObjs.TextMatrix(NewRow, 8) = ExcelExportItem.StartCell

                    'End Cell Geted ass Necessay
                    'Column 9
                    'Here the grid is only 4 columns wide for All Solutions Export

                    'Col 10,11,12 & 13
                    If ExcelExportItem.ExportType <> ExcelExportManager.ExportTypeEnum.grdExportTypeOther Then
                        'Exclude the Header 
                        If ExcelExportItem.ExcelHeader = True Then
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 10) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            SetGridCellDataInteger(GRD_ExportObjs, -1, NewRow, 10)
                        Else
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 10) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            SetGridCellDataInteger(GRD_ExportObjs, 0, NewRow, 10)
                        End If
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, 10) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                        'Exclude the units field and comments
                        If ExcelExportItem.ExcelUnits = True Then
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 11) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            SetGridCellDataInteger(GRD_ExportObjs, -1, NewRow, 11)
                        Else
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 11) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            SetGridCellDataInteger(GRD_ExportObjs, 0, NewRow, 11)
                        End If
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, 11) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                        'Exclude the comments field
                        If ExcelExportItem.ExcelComments = True Then
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 12) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            SetGridCellDataInteger(GRD_ExportObjs, -1, NewRow, 12)
                        Else
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 12) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            SetGridCellDataInteger(GRD_ExportObjs, 0, NewRow, 12)
                        End If
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, 12) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                    Else

                        If ExcelExportItem.ExcelComments = True Then
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 12) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            SetGridCellDataInteger(GRD_ExportObjs, -1, NewRow, 12)
                        Else
                            GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, NewRow, 12) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            SetGridCellDataInteger(GRD_ExportObjs, 0, NewRow, 12)
                        End If
                        GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, NewRow, 12) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter

                    End If

                    'Col9 End Cell
                    GRD_ExportObjs.TextMatrix(NewRow, 9) = DetermineEndCell(NewRow)
                    SetGridCellColor(GRD_ExportObjs, Color.LightGray, NewRow, 9)

                End If

            Next

            ' Column 1 and columns 8 to 13 are sized without padding; columns 2 to 7 get
            ' GRIDCELLPADDING.
            GRD_ExportObjs.AutoSizeCols(1, 1, 0)
            GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
            GRD_ExportObjs.AutoSizeCols(8, 13, 0)

        End If

        ' Cleared only after all rows are in, so cell-change handling resumes for user edits.
        ' ColorExampleGrid then runs once for the whole grid.
        LoadFlag = False
        ColorExampleGrid()

    End Sub

    ''' <summary>
    ''' Maps a saved Gs/s goal or variable ID to an ID that exists in ObjLists for that type, using
    ''' the same two-pass search as SaveExportItems. It matches on model object only, not on
    ''' parameter or units. When nothing matches, or for any other object type, it reaches End
    ''' Function and returns 0.
    ''' </summary>
    Private Function ConvertObjectGSCGoalID(ObjectType As ComponentData.objtypesEnum, ObjectTag As Integer) As Integer

        ' The sentinel tags -1, -999 and -1000 are returned unchanged, but -99999 is not among
        ' them and goes through the search.
        If ObjectTag = -1 Then
            Return ObjectTag
        ElseIf ObjectTag = -999 Then
            Return ObjectTag
        ElseIf ObjectTag = -1000 Then
            Return ObjectTag
        End If

        Select Case ObjectType

            Case ComponentData.objtypesEnum.objtypeGSCGoal
                Dim ObjTID As String
                ' First pass finds the goal with this ID and takes its Object1Tag.
                For GoalCount = 1 To GSCManager.NumGoals
                    If GSCManager.GoalObj(GoalCount).GoalID = ObjectTag Then
                        ObjTID = GSCManager.GoalObj(GoalCount).Object1Tag
                        Exit For
                    End If
                Next

                ' Second pass returns the first goal on the same Object1Tag whose GoalID is a key
                ' of ObjLists for this type. This may be the original goal itself if it is still
                ' listed.
                For GoalCount = 1 To GSCManager.NumGoals
                    If ObjTID = GSCManager.GoalObj(GoalCount).Object1Tag _
                        And ObjLists.Item(ObjectType).ContainsKey(GSCManager.GoalObj(GoalCount).GoalID) Then
                        Return GSCManager.GoalObj(GoalCount).GoalID
                    End If
                Next

            Case ComponentData.objtypesEnum.objtypeGSCVariable
                Dim ObjectTagSaved As Integer
                ' Same two passes for variables: find the owning object's tag from the saved
                ' VariableID. If no variable matches, ObjectTagSaved stays 0.
                For VariableCount = 1 To GSCManager.NumVariables
                    If GSCManager.VariableObj(VariableCount).VariableID = ObjectTag Then
                        ObjectTagSaved = GSCManager.VariableObj(VariableCount).ObjectTag
                        Exit For
                    End If
                Next

                ' Returns the first variable on that object whose VariableID is present in
                ' ObjLists for this type.
                For VariableCount = 1 To GSCManager.NumVariables
                    If ObjectTagSaved = GSCManager.VariableObj(VariableCount).ObjectTag _
                        And ObjLists.Item(ObjectType).ContainsKey(GSCManager.VariableObj(VariableCount).VariableID) Then
                        Return GSCManager.VariableObj(VariableCount).VariableID
                    End If
                Next

        End Select

    End Function

End Class
