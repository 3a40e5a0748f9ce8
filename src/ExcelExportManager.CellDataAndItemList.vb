' Helpers for writing simulation output into Excel sheets and for managing ExcelExportItemList,
' the export manager's list of export items. Cost parameters map either to one stored value index
' or to a sum of several, all read through FileIO_Mod.GetSingleExcelExportValue. Before a cell is
' written, CheckForCellData reports when the cell already holds data, or when an earlier export
' item wrote the same address; the second check uses CollisionOverwriteList, a per-sheet list of
' A1 addresses that persists across calls. Text-only and header lookups choose the output
' parameter table that matches the source object type. The Friend members retag items, save and
' restore apply flags by item ID, and find items that match a grid click.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraSpreadsheet.Services
Imports C1.C1Excel
Imports DevExpress.Utils
Imports OptiSTEntities
Imports DevExpress.Office.History
Imports OutputColors = iTpa.OutputColors
Imports DataGridColor = iTpa.OutputColors.DataGridColor
Imports System.Runtime.Serialization.Formatters.Binary

Partial Friend Class ExcelExportManager

    '' THESE ARE THE "NOT AVAILABLE" ETC TEXTS FOR USE ON EXPORT COMBO LISTS

    '' IF THESE ARE CHANGED FOR EDITING, SO MUST THE VALUES IN SUBROUTINE 
    '' GETSPECIFICPARAMETERUNITS IN cOutput.vb

    Private Function GetCostValueForExcel(ByVal ExportParamID As Integer, ByVal SourceObjectType As ComponentData.objtypesEnum, ByVal ExportObjTag As Integer, ByVal ExportObjIndex As Integer, ByVal TransFileIndex As Integer, ByVal TimeStep As Integer) As Single

        Dim optobjCostType As optobjCostTypeEnum

        ' IDs 12, 16 and 17 are composite and return sums directly. Every other listed ID selects
        ' one cost type and falls through to the single read at the end.
        Select Case ExportParamID
            Case 10
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
            Case 11
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
            Case 12
                ' Sum of stored value indices 1 and 2 for the same object and time step.
                Return FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 1, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 2, TimeStep)
            Case 13
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
            Case 14
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeDowntime
            Case 15
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation
            Case 16
                ' Sum of stored indices 3, 9 and 4. The order of the additions does not change the
                ' result.
                Return FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 3, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 9, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 4, TimeStep)
            Case 17
                ' Equals case 12 plus case 16. For example, if indices 1 and 2 hold 5 and 7 and
                ' indices 3, 9 and 4 hold 1, 2 and 3, case 17 returns 18.
                Return FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 1, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 2, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 3, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 9, TimeStep) _
                        + FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, 4, TimeStep)
            Case 20
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume
            Case 21
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface
            Case 22
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight
            Case 23
                optobjCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight
        End Select
        ' The single-cost cases arrive here and use the enum's numeric value as the stored value
        ' index.
        Return FileIO_Mod.GetSingleExcelExportValue(TransFileIndex, SourceObjectType, ExportObjTag, ExportObjIndex, optobjCostType, TimeStep)

    End Function

    ''' <summary>
    ''' Runs two independent checks. Both report through AddError and never stop the write. Callers
    ''' must call it before writing the cell, otherwise the first check sees the new value and the
    ''' address is recorded too late.
    ''' </summary>
    Private Sub CheckForCellData(ByVal ExcelWorkbookName As String, ByRef ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal OverwrittenData As WhatDataIsOverwritten, ByVal ExcelExportItemRow As Integer, ByVal ExcelRow As Integer, ByVal ExcelColumn As Integer)

        Dim ExcelA1String As String

        '' GET E.G. N13 FROM ROW 13, COLUMN 14
        ExcelA1String = CommonStrings.BuildExcelA1String(ExcelRow, ExcelColumn)

        '' CHECK TO SEE IF CELL ALREADY HAS DATA OR A COMMENT
        If ShowSheetCellOverwrites Then
            ' Value2 of an empty cell is Nothing. With Option Strict Off it becomes a Nothing
            ' string, which VB treats as equal to "", so empty cells are not reported.
            Dim DataText As String = ExcelWorksheet.Cells(ExcelRow, ExcelColumn).Value2
            ' For Comments the check passes whatever the cell's value is. ProcessComments only
            ' calls this when a comment already exists.
            If DataText <> "" Or OverwrittenData = WhatDataIsOverwritten.Comments Then

                Select Case OverwrittenData
                    Case WhatDataIsOverwritten.Data
                        AddError("Excel Export Row " & ExcelExportItemRow & " data output overwrote the data in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                    Case WhatDataIsOverwritten.Header
                        AddError("Excel Export Row " & ExcelExportItemRow & " header output overwrote the data in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                    Case WhatDataIsOverwritten.Units
                        AddError("Excel Export Row " & ExcelExportItemRow & " units output overwrote the data in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                    Case WhatDataIsOverwritten.Comments
                        AddError("Excel Export Row " & ExcelExportItemRow & " comment output overwrote the comments in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                    Case WhatDataIsOverwritten.GuideData
                        AddError("Excel Export Guide output overwrote the data in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                End Select

            End If
        End If


        ' The list for a sheet is created on the first write to it. Keys are sheet names only, so
        ' sheets with the same name in different workbooks share one list.
        If Not CollisionOverwriteList.ContainsKey(ExcelWorksheet.Name) Then
            Dim ListOfCells As New List(Of String)
            CollisionOverwriteList.Add(ExcelWorksheet.Name, ListOfCells)
        End If
        ' An address is stored only the first time. Every later write to it, by any item or by the
        ' guide, is reported as a collision with an earlier export item.
        If CollisionOverwriteList(ExcelWorksheet.Name).Contains(ExcelA1String) Then
            Select Case OverwrittenData
                Case WhatDataIsOverwritten.Data
                    AddError("Excel Export Row " & ExcelExportItemRow & " data output overwrote the data from a previous export item in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                Case WhatDataIsOverwritten.Header
                    AddError("Excel Export Row " & ExcelExportItemRow & " header output overwrote the data from a previous export item in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                Case WhatDataIsOverwritten.Units
                    AddError("Excel Export Row " & ExcelExportItemRow & " units output overwrote the data from a previous export item in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                Case WhatDataIsOverwritten.Comments
                    AddError("Excel Export Row " & ExcelExportItemRow & " comment output overwrote the data from a previous export item in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
                Case WhatDataIsOverwritten.GuideData
                    AddError("Excel Export Guide output overwrote the data from a previous export item in cell """ & ExcelA1String & """ in Excel Workbook """ & ExcelWorkbookName & """ on Sheet """ & ExcelWorksheet.Name & """.")
            End Select
        Else
            CollisionOverwriteList(ExcelWorksheet.Name).Add(ExcelA1String)
        End If

    End Sub

    ''' <summary>
    ''' Builds comment text such as "Pressure in psia" from Parameter "Pressure" and Units "psia".
    ''' If the units are a placeholder or empty, the comment is only the parameter text.
    ''' </summary>
    Private Sub ProcessComments(ByVal ExcelWorksheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal ExportItemRow As Integer, ByVal ExcelRow As Integer, ByVal ExcelColumn As Integer, ByVal Parameter As String, ByVal Units As String)

        Dim ExcelCommentsText As String
        ExcelCommentsText = Parameter

        Select Case Units
            Case NONE_STRING, NA_STRING, ALL_STRING
            Case Else
                If Units <> "" Then
                    ExcelCommentsText = ExcelCommentsText & " in " & Units
                End If
        End Select

        ' An existing comment is reported as overwritten and then cleared, so that AddComment is
        ' applied to a cell with no comment.
        If Not ExcelWorksheet.Cells(ExcelRow, ExcelColumn).Comment Is Nothing Then

            ' Uses the class's ExcelWorkbook field for the workbook name, not a parameter of this
            ' method.
            CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Comments, ExportItemRow, ExcelRow, ExcelColumn)
            ExcelWorksheet.Cells(ExcelRow, ExcelColumn).ClearComments()

        End If

        ExcelWorksheet.Cells(ExcelRow, ExcelColumn).AddComment(ExcelCommentsText)

    End Sub

    ''' <summary>
    ''' Results come back only through the ByRef flags. The header choice turns on headers and
    ''' parameter labels together, so the two can never differ.
    ''' </summary>
    Private Sub SetProcessBools(ByRef ExportItem As ExcelExportItem, ByRef NeedToProcessHeaders As Boolean, ByRef NeedToProcessParameters As Boolean, ByRef NeedToProcessUnits As Boolean, ByRef NeedToProcessComments As Boolean)

        '' SET THE FLAGS BASED ON USER CHOICES IN EXPORT LIST
        If ExportItem.ExcelHeader Then
            NeedToProcessHeaders = True
            NeedToProcessParameters = True
        Else
            NeedToProcessHeaders = False
            NeedToProcessParameters = False
        End If

        If ExportItem.ExcelUnits Then
            NeedToProcessUnits = True
        Else
            NeedToProcessUnits = False
        End If

        If ExportItem.ExcelComments Then
            NeedToProcessComments = True
        Else
            NeedToProcessComments = False
        End If

    End Sub

    ''' <summary>
    ''' Reports whether a parameter is exported as text only.
    ''' </summary>
    Private Function CheckExportTextOnlyType(ByVal SourceObjectType As ComponentData.objtypesEnum, ByVal ParameterIDToGet As Integer) As Boolean

        '' RETURNS TRUE OR FALSE DEPENDING IF THIS OUTPUT PARAMETER IS A TEXT ONLY TYPE FOR EXPORT

        Select Case ParameterIDToGet
            ' Placeholder IDs count as text only and return before any table lookup, so they never
            ' index into a parameter table.
            Case ALL_VALUE, NA_VALUE, -1
                Return True
            Case Else

        End Select

        ' Each object type reads its own parameter table. Pipe transient and its max/min form
        ' share one table, and AddLoss shares the cost report table with both cost report types.
        Select Case SourceObjectType

            Case ComponentData.objtypesEnum.objtypePipe
                Return ComponentData.PipeOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                Return ComponentData.PipeHTOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypePipeInternal
                Return ComponentData.PipeInternalParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                Return ComponentData.SlurryOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeJct
                Return ComponentData.JctOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypePumpSummary
                Return ComponentData.PumpSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeValveSummary
                Return ComponentData.ValveSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeHexSummary
                Return ComponentData.HexSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeTankSummary
                Return ComponentData.TankSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                Return ComponentData.PipeTransOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                Return ComponentData.SlurryTransOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeJctTransient
                Return ComponentData.JctTransOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypePumpTransient
                Return ComponentData.PumpTransSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeValveTransient
                Return ComponentData.ValveTransSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeHexTransient
                Return ComponentData.HexTransSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeTankTransient
                Return ComponentData.TankTransSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeForceSet
                Return ComponentData.ForceSumOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeSizingSizingTable
                Return ComponentData.PipeOptOutputParams(ParameterIDToGet).TextOnlyOutput

            Case ComponentData.objtypesEnum.objtypeAddLoss, ComponentData.objtypesEnum.objtypeCostReportPipes, ComponentData.objtypesEnum.objtypeCostReportJcts
                Return ComponentData.CostReportOutputParams(ParameterIDToGet).TextOnlyOutput

        End Select

        ' An object type not listed returns Nothing, which as a Boolean is False.
        Return Nothing

    End Function

    ''' <summary>
    ''' Uses the same type-to-table mapping as CheckExportTextOnlyType but returns the header text.
    ''' Placeholder IDs give "".
    ''' </summary>
    Private Function GetParameterHeaderNoUnits(ByVal SourceObjectType As ComponentData.objtypesEnum, ByVal ParameterIDToGet As Integer) As String

        Select Case ParameterIDToGet
            Case ALL_VALUE, NA_VALUE, -1
                Return ""
            Case Else

        End Select

        ' An object type not listed falls out of the Select with no Return, so the function yields
        ' Nothing.
        Select Case SourceObjectType

            Case ComponentData.objtypesEnum.objtypePipe
                Return ComponentData.PipeOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                Return ComponentData.PipeHTOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypePipeInternal
                Return ComponentData.PipeInternalParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                Return ComponentData.SlurryOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeJct
                Return ComponentData.JctOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypePumpSummary
                Return ComponentData.PumpSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeValveSummary
                Return ComponentData.ValveSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeHexSummary
                Return ComponentData.HexSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeTankSummary
                Return ComponentData.TankSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                Return ComponentData.PipeTransOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                Return ComponentData.SlurryTransOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeJctTransient
                Return ComponentData.JctTransOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypePumpTransient
                Return ComponentData.PumpTransSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeValveTransient
                Return ComponentData.ValveTransSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeHexTransient
                Return ComponentData.HexTransSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeTankTransient
                Return ComponentData.TankTransSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeForceSet
                Return ComponentData.ForceSumOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeSizingSizingTable
                Return ComponentData.PipeOptOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeCostReportPipes
                Return ComponentData.CostReportOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeCostReportJcts
                Return ComponentData.CostReportOutputParams(ParameterIDToGet).HeaderNoUnits

            Case ComponentData.objtypesEnum.objtypeAddLoss
                Return ComponentData.CostReportOutputParams(ParameterIDToGet).HeaderNoUnits

        End Select

    End Function

    '' THIS IS CALLED IN ORDER TO CORRECTLY SELECT COMPONENT GRIDS FOR
    '' EXPORTING PROCESSING

    Friend Function GetSummaryGridFromTag(ByVal Tag As String) As Output_Form.SummaryGrid

        ' Returns the first grid in FORMOutput.GRDLST_Summary whose Tag equals the argument,
        ' skipping empty slots. If nothing matches, the result is Nothing.
        For Each QuickGrid As Output_Form.SummaryGrid In GlobalDeclarations.FORMOutput.GRDLST_Summary

            If QuickGrid IsNot Nothing Then

                If QuickGrid.Tag = Tag Then
                    Return QuickGrid
                End If

            End If

        Next

    End Function

#Region "Properties"

    ''' <summary>
    ''' Default property, so callers can write manager(i). An index outside 0 to Count-1 returns
    ''' Nothing instead of throwing.
    ''' </summary>
    Default Friend ReadOnly Property ExcelExportItem(ByVal Index As Integer) As ExcelExportItem
        Get

            If (Index >= 0) And (Index < ExcelExportItemList.Count) Then
                Return ExcelExportItemList(Index)
            Else
            End If

        End Get
    End Property

#End Region

#Region "Friend Subs and Functions"

    Friend Sub ChangeObjTag(ByRef ObjType As ComponentData.objtypesEnum, ByRef OldTag As Integer, ByRef NewTag As Integer)

        ' Errors are suppressed only in EXE mode. In any other mode an error inside the loop
        ' propagates to the caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim ExportItemIndex As Integer
        ' Updates every item carrying OldTag, not just the first one found.
        For ExportItemIndex = 0 To ExcelExportItemList.Count - 1
            Dim ExportItem As ExcelExportItem = ExcelExportItemList(ExportItemIndex)
            '' WHEN YOU ADD OTHER TYPES, PUT CHECKS ON THE OBJECT TYPE SPECIFIC TO THAT OBJECT
            Select Case ExportItem.SourceObjectType
                ' Pipe items are retagged only when a pipe is renumbered.
                Case ComponentData.objtypesEnum.objtypePipe
                    If ObjType = ComponentData.objtypesEnum.objtypePipe Then
                        If ExportItem.ObjectTag = OldTag Then
                            ExportItem.ObjectTag = NewTag
                        End If
                    End If
                ' Junction and component summary items share the junction tag space. For example,
                ' renumbering junction 5 to 8 also retags a pump summary item tagged 5. Items of
                ' other source types are never changed.
                Case ComponentData.objtypesEnum.objtypeJct, ComponentData.objtypesEnum.objtypePumpSummary, ComponentData.objtypesEnum.objtypeHexSummary, ComponentData.objtypesEnum.objtypeValveSummary, ComponentData.objtypesEnum.objtypeTankSummary
                    If ObjType = ComponentData.objtypesEnum.objtypeJct Then
                        If ExportItem.ObjectTag = OldTag Then
                            ExportItem.ObjectTag = NewTag
                        End If
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Only the six types listed return True. Any other type falls off the end and returns False.
    ''' </summary>
    Friend Function IsValidExcelExportTable(ByVal TableType As ComponentData.objtypesEnum) As Boolean

        '' THIS PROCEDURE CHECKS A GIVEN TABLE (OPTISTENTITIES.COMPONENTDATA ANY OBJECT LISTED IN EXPORTCOMBOSOURCENAME 
        '' IN EXCELEXPORT.VB) TO CHECK IF IT WILL BE A VALID EXPORT TABLE#

        Select Case TableType

            Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypeJct, ComponentData.objtypesEnum.objtypePumpSummary, ComponentData.objtypesEnum.objtypeHexSummary, ComponentData.objtypesEnum.objtypeValveSummary, ComponentData.objtypesEnum.objtypeTankSummary
                Return True

        End Select

    End Function

    ''' <summary>
    ''' Together with SetAppliedItemIDsFromList, saves and restores apply flags by item ID rather
    ''' than by position. IDs are returned in list order.
    ''' </summary>
    Friend Function GetListofAppliedItemIDs() As List(Of Integer)

        Dim ListOfIDs As List(Of Integer) = New List(Of Integer)

        For Each ExportItem As ExcelExportItem In ExcelExportItemList
            If ExportItem.ApplyToExport Then
                ListOfIDs.Add(ExportItem.ExportItemID)
            End If
        Next

        Return ListOfIDs

    End Function

    ''' <summary>
    ''' Sets the flag on every item: items whose ID is in the list are applied and all others are
    ''' cleared. IDs with no matching item are ignored. The function itself returns Nothing.
    ''' </summary>
    Friend Function SetAppliedItemIDsFromList(ByVal LocalIDList As List(Of Integer))

        For Each ExcelExportItem As ExcelExportItem In ExcelExportItemList
            If LocalIDList.Contains(ExcelExportItem.ExportItemID) Then
                ExcelExportItem.ApplyToExport = True
            Else
                ExcelExportItem.ApplyToExport = False
            End If
        Next

    End Function

    ''' <summary>
    ''' Same effect as SetAppliedItemIDsFromList with an empty list.
    ''' </summary>
    Friend Sub ClearAllApplyFlags()

        For Each ExportItem As ExcelExportItem In ExcelExportItemList
            ExportItem.ApplyToExport = False
        Next

    End Sub

    Friend Function ExportItemAlreadyExists(ByRef QuickGrid As RENVEVIAGrid, Optional ByRef LocatedExportItemID As List(Of Integer) = Nothing)

        '' THIS SUB DICTATES HOW TO IDENTIFY IF A GIVEN TABLETAG / ROW / COLUMN INDEX ALREADY EXISTS IN THE DATA EXPORT MANAGER.
        '' IF AN EXPORT ITEM WITH THESE CHARACTERISTICS ALREADY EXISTS, IT RETURNS TRUE AND ADDS ITS ID TO LOCATEDEXPORTITEMID.

        Dim SourceObjectType As ComponentData.objtypesEnum
        ' All of these locals are filled through the ByRef outputs of GetInfoFromGridClick.
        Dim ParameterRowIndex As Integer
        Dim ParameterRowLabel As String
        Dim ParameterColumlabel As String
        Dim SourceObjectIndex As Integer
        Dim UnitsRowValue As String
        Dim ExportType As ExportTypeEnum

        GetInfoFromGridClick(QuickGrid, ExportType, SourceObjectType, SourceObjectIndex, ParameterRowIndex, ParameterRowLabel, ParameterColumlabel)

        Dim ObjectIndex As Integer

        ' Turns placeholder column labels into the unit strings stored on items, for example a
        ' label of "-1" becomes NONE_STRING. Any other label is used as it is.
        UnitsRowValue = ParameterColumlabel
        If ParameterColumlabel = CStr(-1) Then
            UnitsRowValue = NONE_STRING
        End If
        If ParameterColumlabel = CStr(NA_VALUE) Then
            UnitsRowValue = NA_STRING
        End If
        If ParameterColumlabel = CStr(ALL_VALUE) Then
            UnitsRowValue = ALL_STRING
        End If

        ' The list is ByRef, so a list created here reaches the caller. A list passed in is not
        ' cleared, and found IDs are appended to it.
        If LocatedExportItemID Is Nothing Then
            LocatedExportItemID = New List(Of Integer)
        End If

        ' Each item's tag is converted to an index with the lookup for the clicked source type, so
        ' it can be compared with SourceObjectIndex.
        For Each ExcelExportItem As ExcelExportItem In ExcelExportItemList
            '' CHECK FOR OBJ TAG (DIFFERENT OBJECT TYPES NEED DIFFERENT 'TAGTOINDEX) FUNCTIONS HERE AND IN THE DISPLAY GRID SUB
            Select Case SourceObjectType
                Case ComponentData.objtypesEnum.objtypePipe
                    ObjectIndex = Workspace_Mod.PipeIndexFromTag(ExcelExportItem.ObjectTag)
                Case ComponentData.objtypesEnum.objtypeProfileGraph, ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph, ComponentData.objtypesEnum.objtypeForceGraph, ComponentData.objtypesEnum.objtypePFAGraph, ComponentData.objtypesEnum.objtypeTransientPipeGraph, ComponentData.objtypesEnum.objtypeTransientJctGraph
                    ' Graph types skip the lookup, so ObjectIndex keeps the value from the
                    ' previous item, or zero for the first.
                    Exit Select
                Case Else
                    ObjectIndex = Workspace_Mod.JctIndexFromTag(ExcelExportItem.ObjectTag)
            End Select

            ' All five fields must match. Every match is recorded, so duplicate items all add
            ' their IDs.
            If ExcelExportItem.ExportType = ExportType _
                    And ExcelExportItem.SourceObjectType = SourceObjectType _
                    And ObjectIndex = SourceObjectIndex _
                    And ExcelExportItem.ParameterID = ParameterRowIndex _
                    And ExcelExportItem.Units = UnitsRowValue Then

                LocatedExportItemID.Add(ExcelExportItem.ExportItemID)
            End If
        Next

        ' The count includes any IDs the caller's list already held, so a non-empty list passed in
        ' always gives True.
        If LocatedExportItemID.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class
