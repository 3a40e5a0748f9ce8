' Fills two parameter grids on the display-text layer form: the available-parameters grid gets a
' checkable section for each kind of design requirement, and the selected-parameters grid gets one
' row for each parameter combination saved for the focused layer. Every data row's RowData is a
' "group|index" string that the GetParam... helpers split back apart, while the code treats a
' RowData of "0" as a group header row. The mouse handlers keep shared fields for row, column,
' pointer position and collapse state; BeforeMouseDown and MouseEnterCell fill them, and Click,
' SelChange and the tooltip timer read them. The grids must be set up by the Initialize_ routines
' before any rows are loaded. Option Compare Text makes the RowData string tests case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic
Imports System.Math

Partial Friend Class WorkspaceLayers_DisplayText_Form
    Inherits System.Windows.Forms.UserControl

#Region "   Load"

#Region "   Load pipe Parameters"

#Region "       Pipe results grid Handlers"

#End Region

    ''' <summary>
    ''' Adds one row for each pipe design requirement set that at least one pipe references. The
    ''' section header is only added when the first used set is found, so no empty header appears.
    ''' Each row's RowData joins the pipe design requirement group and the 1-based set index i with
    ''' "|", and LoadParameterIntoGrid later reads that index back as ConstraintSet(Index). Example:
    ''' with three sets and only set 2 used by some pipe, the grid gets the header plus a single row
    ''' whose RowData ends in "|2".
    ''' </summary>
    Private Sub LoadPipeDesignRequirementsIntoParamGrid()
        ' With no sets there is nothing to list, so no header is added either.
        If PipeConstraints.NumConstraintSets = 0 Then Exit Sub

        Dim FirstPassFlag As Boolean = False

        Dim NumDesReqSets As Integer = PipeConstraints.NumConstraintSets

        For i = 1 To NumDesReqSets

            Dim PipesUseConstraintSet As Boolean = False
            ' Exit For stops the scan at the first pipe that uses the set, because one user is
            ' enough to list it.
            For j = 1 To MaxPipeIndex
                With PipeObj(j)
                    If .FindConstraint(PipeConstraints.ConstraintSet(i).SetName, 0) Then
                        PipesUseConstraintSet = True
                        Exit For
                    End If
                End With
            Next j

            If PipesUseConstraintSet Then

                If Not FirstPassFlag Then
                    AddCheckBoxGridHeaderSection(GRD_AvailableParameters, "Pipe Design Requirements", 0, 0, True, False)
                    ' The header's check box starts cleared, whatever the helper set it to.
                    GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GRD_AvailableParameters.Rows - 1, 0) = C1.Win.C1FlexGrid.CheckEnum.None

                    FirstPassFlag = True
                End If

                AddCheckBoxGridRow(GRD_AvailableParameters, PipeConstraints.ConstraintSet(i).SetName, 0, 0, 0, "", True, OutputParamGroupEnum.paramGroupPipeDR & "|" & i)
                ' A newly listed set starts unchecked, the same as its header.
                GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GRD_AvailableParameters.Rows - 1, 0) = C1.Win.C1FlexGrid.CheckEnum.None
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Junction version of the pipe loader, driven by DRType. The Select picks the constraint
    ''' manager, the junction type to filter on, the header text and the group value stored in
    ''' RowData. Common junction requirements filter on JctUsesGeneralConstraints instead of a type,
    ''' so JctTypeEnum is left at its default in that case.
    ''' </summary>
    Private Sub LoadJunctionDesignRequirementsIntoParamGrid(ByVal DRType As DesignRequirementTypeEnum)
        Dim ConstraintMgr As DesignRequirementMgr
        Dim JctTypeEnum As JunctionTypeEnum
        Dim HeaderStr As String
        Dim GroupEnum As OutputParamGroupEnum

        Select Case DRType
            Case DesignRequirementTypeEnum.DesReqsJcts
                ConstraintMgr = JctConstraints
                HeaderStr = "Common Junction "
                GroupEnum = OutputParamGroupEnum.paramGroupJctDR
            Case DesignRequirementTypeEnum.DesReqsComp
                ConstraintMgr = PumpConstraints
                JctTypeEnum = JunctionTypeEnum.PUMP
                HeaderStr = "Comp./Fan "
                GroupEnum = OutputParamGroupEnum.paramGroupPmpDR
            Case DesignRequirementTypeEnum.DesReqsCV
                ConstraintMgr = CVConstraints
                JctTypeEnum = JunctionTypeEnum.CONTROL_VALVE
                HeaderStr = "Control Valve "
                GroupEnum = OutputParamGroupEnum.paramGroupVlvDR
        End Select
        If ConstraintMgr.NumConstraintSets = 0 Then Exit Sub
        Dim FirstPassFlag As Boolean = False

        Dim NumDesReqSets As Integer = ConstraintMgr.NumConstraintSets

        For i = 1 To NumDesReqSets

            Dim JctsUseConstraintSet As Boolean = False
            For j = 1 To MaxJctIndex
                ' Compressor/fan and control valve sets only count junctions of the matching
                ' JctType. Common sets count any junction flagged as using general constraints.
                Select Case DRType
                    Case DesignRequirementTypeEnum.DesReqsJcts
                        If JctObj(j).JctUsesGeneralConstraints Then
                            If JctObj(j).SpecificJunctionType.FindConstraint(ConstraintMgr.ConstraintSet(i).SetName) Then
                                JctsUseConstraintSet = True
                                Exit For
                            End If
                        End If
                    Case DesignRequirementTypeEnum.DesReqsComp
                        If JctObj(j).JctType = JctTypeEnum Then
                            If JctObj(j).SpecificJunctionType.FindConstraint(ConstraintMgr.ConstraintSet(i).SetName) Then
                                JctsUseConstraintSet = True
                                Exit For
                            End If
                        End If
                    Case DesignRequirementTypeEnum.DesReqsCV
                        If JctObj(j).JctType = JctTypeEnum Then
                            If JctObj(j).SpecificJunctionType.FindConstraint(ConstraintMgr.ConstraintSet(i).SetName) Then
                                JctsUseConstraintSet = True
                                Exit For
                            End If
                        End If
                End Select
            Next j

            If JctsUseConstraintSet Then

                If Not FirstPassFlag Then
                    AddCheckBoxGridHeaderSection(GRD_AvailableParameters, HeaderStr & "Design Requirements", 0, 0, True, False)
                    GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GRD_AvailableParameters.Rows - 1, 0) = C1.Win.C1FlexGrid.CheckEnum.None

                    FirstPassFlag = True
                End If

                ' CInt turns the group into its number, so RowData is a numeric "group|index" pair
                ' like the pipe rows.
                AddCheckBoxGridRow(GRD_AvailableParameters, ConstraintMgr.ConstraintSet(i).SetName, 0, 0, 0, "", True, CInt(GroupEnum) & "|" & i)
                GRD_AvailableParameters.Cell(CellPropertySettings.flexcpChecked, GRD_AvailableParameters.Rows - 1, 0) = C1.Win.C1FlexGrid.CheckEnum.None
            End If
        Next i
    End Sub




#End Region

    ''' <summary>
    ''' Loads the saved combinations for the layer in the focused tree node into the
    ''' selected-parameters grid. Pipe or junction combinations are chosen by Usage. If the layer
    ''' has no saved spec, no rows are added, but the grids are still resized and highlighted.
    ''' </summary>
    Private Sub LoadSelectedParameters()
        Dim LayerID As Integer = DirectCast(FORMMDI.WorkspaceLayers.TreeList_Layer.FocusedNode.Tag, Workspace_Layers_DS.LayerRow).LayerID

#Region "   Load Active Parameters"
        If DisplayTextSpecByLayer.ContainsKey(LayerID) Then
            If Usage = FormUsage.Pipes Then
                For Each c In DisplayTextSpecByLayer(LayerID).PipeParameterCombinations
                    LoadParameterIntoGrid(c)
                Next
            Else
                For Each c In DisplayTextSpecByLayer(LayerID).JunctionParameterCombinations
                    LoadParameterIntoGrid(c)
                Next
            End If
        End If
        ResizeGrids()

        SetSelectedRowsHighlight()
#End Region 'Active Parameters
    End Sub
    ''' <summary>
    ''' Appends one row to GRD_SelectedParameters: column 0 holds the group icon, column 1 the
    ''' display name and column 2 the units. Column 2's flexcpData holds the unit type, which is -1
    ''' for design requirement rows. RowData is set to the same "group|ID" form the available grid
    ''' uses, so the same parsing helpers work on both grids.
    ''' </summary>
    Friend Sub LoadParameterIntoGrid(ByVal ParamCombo As ParameterCombination)
        Dim GroupEnum As ComponentData.OutputParamGroupEnum = ParamCombo.Group
        Dim Index As Integer = ParamCombo.ID
        Dim UnitsStr As String = ParamCombo.Units

        Select Case GroupEnum
            Case ComponentData.OutputParamGroupEnum.paramGroupJctDR, ComponentData.OutputParamGroupEnum.paramGroupPipeDR,
                 ComponentData.OutputParamGroupEnum.paramGroupPmpDR, ComponentData.OutputParamGroupEnum.paramGroupVlvDR

                Dim ConstraintMgr As DesignRequirementMgr = Nothing
                Select Case GroupEnum
                    Case ComponentData.OutputParamGroupEnum.paramGroupJctDR
                        ConstraintMgr = JctConstraints
                    Case ComponentData.OutputParamGroupEnum.paramGroupPipeDR
                        ConstraintMgr = PipeConstraints
                    Case ComponentData.OutputParamGroupEnum.paramGroupPmpDR
                        ConstraintMgr = PumpConstraints
                    Case ComponentData.OutputParamGroupEnum.paramGroupVlvDR
                        ConstraintMgr = CVConstraints
                End Select
                ' The leading tab leaves column 0 empty for the icon. The name comes from the
                ' stored set index, not from a parameter array.
                GRD_SelectedParameters.AddItem(vbTab & ConstraintMgr.ConstraintSet(Index).SetName & vbTab & UnitsStr)
                GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, GRD_SelectedParameters.Rows - 1, 2) = -1


            Case Else

                ' Abs(Index) is used because the sign of the ID only chooses between Max and Min
                ' below. For example, both 4 and -4 read OCArray(4).
                Dim OCArray() As OutputParameter = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
                Dim SortUnits As Integer = OCArray(Abs(Index)).UnitType

                ' Units are shown only when the saved string exists and the parameter has a unit
                ' type of 0 or more. Otherwise column 2 is blank.
                If UnitsExist(UnitsStr) Then
                    If SortUnits > -1 Then
                        UnitsStr = GetCustomDisplayUnit(SortUnits, UnitsStr)
                    Else
                        UnitsStr = ""
                    End If
                Else
                    UnitsStr = ""
                End If


                ' This branch runs only when GetAppNumber returns 9 or 20 and the group is pipe
                ' transient. The name is then prefixed by a localized Max or Min.
                If (GetAppNumber("") = 9 Or GetAppNumber("") = 20) AndAlso GroupEnum = OutputParamGroupEnum.paramGroupPipeTransient Then

                    ' A positive ID gives "Max <name>". Zero or a negative ID gives "Min <name>".
                    ' For example, -4 shows as Min followed by OCArray(4)'s name.
                    If Index > 0 Then
                        GRD_SelectedParameters.AddItem(vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max", "", "", "", "", "", "") & " " & OCArray(Abs(Index)).OutputCtrlName & vbTab & UnitsStr)
                        GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, GRD_SelectedParameters.Rows - 1, 2) = SortUnits

                    Else
                        GRD_SelectedParameters.AddItem(vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min", "", "", "", "", "", "") & " " & OCArray(Abs(Index)).OutputCtrlName & vbTab & UnitsStr)
                        GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, GRD_SelectedParameters.Rows - 1, 2) = SortUnits

                    End If


                Else
                    GRD_SelectedParameters.AddItem(vbTab & OCArray(Abs(Index)).OutputCtrlName & vbTab & UnitsStr)
                    GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, GRD_SelectedParameters.Rows - 1, 2) = SortUnits

                End If


        End Select

        ' Groups without an entry in Icons leave column 0 empty.
        If Icons.ContainsKey(GroupEnum) Then

            GRD_SelectedParameters.Cell(CellPropertySettings.flexcpPicture, GRD_SelectedParameters.Rows - 1, 0) = Icons(GroupEnum)
            GRD_SelectedParameters.Cell(CellPropertySettings.flexcpPictureAlignment, GRD_SelectedParameters.Rows - 1, 0) = PictureAlignmentSettings.flexPicAlignCenterCenter

        End If

        ' This is written last, so Rows - 1 still points at the row just added on every branch.
        GRD_SelectedParameters.RowData(GRD_SelectedParameters.Rows - 1) = CInt(GroupEnum) & "|" & Index


    End Sub

    ''' <summary>
    ''' Sets up the available-parameters grid as a three-column outline with no fixed rows. Column 0
    ''' carries the outline tree symbols and check boxes, and only column 2 is editable.
    ''' </summary>
    Private Sub Initialize_GRD_Results(ByVal GRD As RENVEVIAGrid)
        With GRD
            .Clear()
            .AllowEditing = True
            .FixedCols = 0
            .FixedRows = 0
            .Rows = 0
            .Cols = 3
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeOutline
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            .ColumnCollection(0).AllowEditing = False
            .ColumnCollection(1).AllowEditing = False
            .ColumnCollection(2).AllowEditing = True
        End With
    End Sub

    ''' <summary>
    ''' Sets up the selected-parameters grid with one fixed caption row and three columns. Sorting,
    ''' resizing and merging are turned off and row dragging is turned on, so the user can reorder
    ''' rows without changing their contents.
    ''' </summary>
    Private Sub Initialize_GRD_Selections(ByVal GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        With GRD
            .Clear()
            .Rows = 1
            .Cols = 3
            .FixedCols = 0
            .FixedRows = 1
            .ColumnCollection(0).AllowEditing = False
            .ColumnCollection(1).AllowEditing = False
            .ColumnCollection(2).AllowEditing = True
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            .AllowEditing = True
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
            .TextMatrix(0, 1) = "Parameter"
            .TextMatrix(0, 2) = "Units"

        End With

    End Sub


    Private Sub GRD_AvailableParameters_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles GRD_AvailableParameters.MouseEnter

    End Sub
    ''' <summary>
    ''' Records the collapse state of the row under the pointer and the pointer position before the
    ''' press takes effect. Click then works from these values, because its EventArgs carry no
    ''' coordinates. MouseRow_AvailableParams here is the row last reported by MouseEnterCell.
    ''' </summary>
    Private Sub GRD_AvailableParameters_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_AvailableParameters.BeforeMouseDown

        Collapsed_PipeResults = GRD_AvailableParameters.IsCollapsed(MouseRow_AvailableParams)
        MouseX_PipeResults = e.X
        MouseY_PipeResults = e.Y

    End Sub
    ''' <summary>
    ''' On entering a different row, the current tooltip is cleared and the timer restarted. TTGrid
    ''' and TTMouseRow tell the timer which grid and row to describe.
    ''' </summary>
    Private Sub GRD_AvailableParameters_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AvailableParameters.MouseEnterCell

        If e.Row <> MouseRow_AvailableParams Then
            ToolTip1.Hide(GRD_AvailableParameters)
            ToolTip1.SetToolTip(GRD_AvailableParameters, "")
            TIM_Tooltip.Stop()
            TTController.HideHint()
            TIM_Tooltip.Start()
            TTGrid = GRD_AvailableParameters
            TTMouseRow = e.Row
        End If

        ' This tests the column of the previous cell, before it is overwritten below, so the timer
        ' stops when the pointer comes from column 0 or from outside the cells.
        If MouseCol_AvailableParams < 1 Then TIM_Tooltip.Stop()

        MouseCol_AvailableParams = e.Col
        MouseRow_AvailableParams = e.Row
    End Sub
    Private Sub GRD_AvailableParameters_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GRD_AvailableParameters.Click

        ' Uses the coordinates saved in BeforeMouseDown to ignore clicks outside the grid's valid
        ' area.
        If Not GridClickedInValidRegion(GRD_AvailableParameters, MouseX_PipeResults, MouseY_PipeResults) Then Exit Sub

        If GRD_AvailableParameters.RowData(MouseRow_AvailableParams) = "0" Then
            ' A header whose collapse state changed between mouse-down and click was toggled by
            ' this press.
            If Collapsed_PipeResults <> GRD_AvailableParameters.IsCollapsed(MouseRow_AvailableParams) Then

                Exit Sub
            End If
        End If

    End Sub
    Private Sub GRD_AvailableParameters_SelChange(ByVal sender As Object, ByVal e As EventArgs) Handles GRD_AvailableParameters.SelChange
        ' Selection changes made while LoadFlag is set, during loading, are ignored.
        If LoadFlag Then Exit Sub

        ' r1 and c1 are negative when nothing is selected. In that case the last known row and
        ' column are kept.
        If GRD_AvailableParameters.Selection.r1 >= 0 Then MouseRow_AvailableParams = GRD_AvailableParameters.Selection.r1
        If GRD_AvailableParameters.Selection.c1 >= 0 Then MouseCol_AvailableParams = GRD_AvailableParameters.Selection.c1

        If GRD_AvailableParameters.RowData(MouseRow_AvailableParams) = "0" Then Exit Sub

    End Sub


    ''' <summary>
    ''' Walks upward from the row above ChildRow until it reaches a row whose RowData is "0" and
    ''' returns that row. For example, with the header at row 3 and child row 6, it checks rows 5, 4
    ''' and 3 and returns 3. A header row must exist above ChildRow.
    ''' </summary>
    Private Function GetGroupHeaderRowFromChildRow(ByVal GRD As RENVEVIAGrid, ByVal ChildRow As Integer) As Integer
        Dim i As Integer = ChildRow - 1
        Do Until GRD.RowData(i) = "0"
            i -= 1
        Loop
        Return i
    End Function

    ''' <summary>
    ''' Sets the header's tri-state check from its child rows, which run from the row after the
    ''' header to the next header or the end of the grid. Some checked gives grayed, all checked
    ''' gives checked, and none gives unchecked. For example, 1 of 3 children checked gives grayed.
    ''' A header with no children keeps AllChecked True and ends up checked.
    ''' </summary>
    Private Sub SetGroupHeaderCheckBox(ByVal GRD As RENVEVIAGrid, ByVal GroupHeaderRow As Integer)
        Dim AllChecked As Boolean = True
        Dim OneChecked As Boolean = False
        For i As Integer = GroupHeaderRow + 1 To GRD.Rows
            ' The loop runs to GRD.Rows inclusive. OrElse stops the test at i = GRD.Rows, so
            ' RowData is never read past the last row.
            If i = GRD.Rows OrElse GRD.RowData(i) = "0" Then
                Exit For
            Else
                If GRD.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    OneChecked = True
                Else
                    AllChecked = False
                End If
            End If
        Next i
        If OneChecked And Not AllChecked Then
            GRD.SetCellCheck(GroupHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSGrayed)
        ElseIf AllChecked Then
            GRD.SetCellCheck(GroupHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
        Else
            GRD.SetCellCheck(GroupHeaderRow, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
        End If
    End Sub
    ''' <summary>
    ''' Turns a row into its OutputParameter by looking up the group's array and taking the entry at
    ''' the absolute value of the stored ID.
    ''' </summary>
    Private Function GetIndividualParamObjFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As OutputParameter

        Dim GroupEnum As OutputParamGroupEnum = GetParamGroupEnumFromRowData(GRD, Row)

        Dim OCArray() As OutputParameter = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
        Dim Index As Integer = GetParamIDFromRowData(GRD, Row)
        Dim ParamObj As OutputParameter = OCArray(Abs(Index))

        Return ParamObj
    End Function

    ''' <summary>
    ''' Returns the group part of "group|ID", for example 12 from "12|-4". Any RowData that does not
    ''' split into exactly two parts, such as a header's "0", returns Nothing, which an Integer
    ''' function returns as 0.
    ''' </summary>
    Private Function GetParamGroupEnumFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowDataStr As String = GRD.RowData(Row)
        Dim RowDataArray() As String = RowDataStr.Split("|"c)
        If RowDataArray.Length <> 2 Then Return Nothing
        Return CInt(RowDataArray(0))

    End Function
    ''' <summary>
    ''' Returns the ID part of "group|ID", which may be negative (the Min form); for example -4 from
    ''' "12|-4". Malformed RowData gives 0.
    ''' </summary>
    Private Function GetParamIDFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowDataStr As String = GRD.RowData(Row)
        Dim RowDataArray() As String = RowDataStr.Split("|"c)
        If RowDataArray.Length <> 2 Then Return Nothing
        Return CInt(RowDataArray(1))

    End Function


    ''' <summary>
    ''' Overload for the selected-parameters grid type, with the same two-part parsing and the same
    ''' 0 result for other shapes.
    ''' </summary>
    Private Function GetParamGroupEnumFromRowData(ByVal GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Row As Integer) As Integer
        Dim RowDataStr As String = GRD.RowData(Row)
        Dim RowDataArray() As String = RowDataStr.Split("|"c)
        If RowDataArray.Length <> 2 Then Return Nothing
        Return CInt(RowDataArray(0))

    End Function
    ''' <summary>
    ''' Overload for the selected-parameters grid type. It returns the signed ID after the "|".
    ''' </summary>
    Private Function GetParamIDFromRowData(ByVal GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Row As Integer) As Integer
        Dim RowDataStr As String = GRD.RowData(Row)
        Dim RowDataArray() As String = RowDataStr.Split("|"c)
        If RowDataArray.Length <> 2 Then Return Nothing
        Return CInt(RowDataArray(1))

    End Function

    ''' <summary>
    ''' Parses RowData the same way as GetParamIDFromRowData and returns the second field, or 0 when
    ''' the string does not have exactly two parts.
    ''' </summary>
    Private Function GetOutputDataDisplayOrderIndexFromRowData(ByVal GRD As RENVEVIAGrid, ByVal Row As Integer) As Integer
        Dim RowDataStr As String = GRD.RowData(Row)
        Dim RowDataArray() As String = RowDataStr.Split("|"c)
        If RowDataArray.Length <> 2 Then Return Nothing

        Return CInt(RowDataArray(1))

    End Function

    ''' <summary>
    ''' Expands every header row and unhides every other row, so the whole list is shown.
    ''' </summary>
    Private Sub OPT_ShowAllPipeResults_CheckedChanged(ByVal sender As System.Object,
                                                      ByVal e As System.EventArgs) Handles OPT_ShowAllPipeResults.CheckedChanged
        For i = 0 To GRD_AvailableParameters.Rows - 1
            If GRD_AvailableParameters.RowData(i) = "0" Then
                GRD_AvailableParameters.IsCollapsed(i) = False
            Else
                GRD_AvailableParameters.RowHidden(i) = False
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Collapses every header row while clearing RowHidden on the child rows, so a later expand
    ''' shows the children again.
    ''' </summary>
    Private Sub OPT_CollapsePipeResults_CheckedChanged(ByVal sender As System.Object,
                                                       ByVal e As System.EventArgs) Handles OPT_CollapsePipeResults.CheckedChanged

        For i = 0 To GRD_AvailableParameters.Rows - 1
            If GRD_AvailableParameters.RowData(i) = "0" Then
                GRD_AvailableParameters.IsCollapsed(i) = True
            Else
                GRD_AvailableParameters.RowHidden(i) = False
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Returns how many objects a parameter group refers to. Pipe groups, general junction groups
    ''' and special groups count as 1. Pump, valve, heat exchanger and tank groups count junctions
    ''' of the matching types in JctObj(1 To MaxJctIndex). A group not listed here returns Nothing,
    ''' because NumObjType is an Object.
    ''' </summary>
    Private Function GetNumObjType(ByVal GroupEnum As OutputParamGroupEnum) As Object
        Dim NumObjType As Object

        Select Case GroupEnum

            Case OutputParamGroupEnum.paramGroupPipeSpecial, OutputParamGroupEnum.paramGroupJctSpecial
                NumObjType = 1

            Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient,
                 OutputParamGroupEnum.paramGroupPipeHT, OutputParamGroupEnum.paramGroupSlurry,
                 OutputParamGroupEnum.paramGroupSlurryTransient, OutputParamGroupEnum.paramGroupPipeSizing
                NumObjType = 1

            Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                NumObjType = 1

            Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient

                Dim CompCount As Integer = 0
                For i = 1 To MaxJctIndex
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then CompCount += 1
                Next i

                NumObjType = CompCount

            Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient

                Dim ValveCount As Integer = 0
                For i = 1 To MaxJctIndex
                    ' The valve groups count six junction types together, including burst disks,
                    ' rupture disks, the PRV/PSV combination and check valves.
                    If JctObj(i).JctType = JunctionTypeEnum.CONTROL_VALVE Or
                     JctObj(i).JctType = JunctionTypeEnum.V_BURSTDISK Or
                    JctObj(i).JctType = JunctionTypeEnum.V_RUPTUREDISK Or
                    JctObj(i).JctType = JunctionTypeEnum.V_PRVPSV_RUPTUREDISK_COMBO Or
                     JctObj(i).JctType = JunctionTypeEnum.CHECK_VALVE Or
                     JctObj(i).JctType = JunctionTypeEnum.VALVE Then ValveCount += 1
                Next i

                NumObjType = ValveCount

            Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient

                Dim HeatExchangerCount As Integer = 0
                For i = 1 To MaxJctIndex
                    If JctObj(i).JctType = JunctionTypeEnum.HEAT_EXCH Then HeatExchangerCount += 1
                Next i

                NumObjType = HeatExchangerCount

            Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient

                Dim TankCount As Integer = 0
                For i = 1 To MaxJctIndex
                    If JctObj(i).JctType = JunctionTypeEnum.TANK Then TankCount += 1
                Next i
                NumObjType = TankCount

        End Select

        Return NumObjType

    End Function
    Private Sub GRD_AvailableParameters_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_AvailableParameters.MouseWheel
        ' tempfix 6.30.09 due to comp bug in old c1flexgrid
        With GRD_AvailableParameters
            ' Each wheel notch moves the view 5 rows. Scrolling up needs TopRow of at least 1, and
            ' scrolling down needs rows left below BottomRow.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With

    End Sub

    ''' <summary>
    ''' Leaves column 0 (check box) and column 2 (units) editable and cancels edits in any other
    ''' column.
    ''' </summary>
    Private Sub GRD_PipeResults_BeforeEdit(ByVal sender As Object, _
                             ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AvailableParameters.BeforeEdit
        Dim Grid As RENVEVIAGrid = CType(sender, RENVEVIAGrid)

        'if a units column, allow edits
        If e.Col = 2 Then
            'disallow edit on other columns

        ElseIf e.Col <> 0 Then
            e.Cancel = True

        End If
    End Sub

    Private Sub GRD_PipeSelections_AfterDragRow(ByVal sender As Object, _
                              ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_SelectedParameters.AfterDragRow

        ' A drop at the row's own position changes nothing, so the handler returns at once.
        If e.Row = e.Position Then Return
        Dim FromRow As Integer = e.Row
        Dim ToPosition As Integer = e.Position

    End Sub

#End Region 'Pipe Results Section

End Class
