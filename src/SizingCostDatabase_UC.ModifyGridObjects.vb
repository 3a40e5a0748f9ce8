' Fills the GRD_DBModify grid with one row for each cost-optimized object of the requested kind.
' Each row gets the object's material, installation, maintenance and, where shown, operation cost
' multipliers, plus its service start and end, all as text. Pipes at any level other than 2 form
' an outline: a parent row for each common-size group with its optimized pipes beneath it, then a
' "Not in Group" parent for the rest. At level 2 pipes form a flat list, and pumps, CVs and
' junctions always come from FillJctArray as flat lists with their own column layouts. The grid is
' sized and SetModifyGridDisableState applied only after all rows exist; Option Compare Text makes
' string comparisons here case-insensitive.
Option Compare Text

Imports ParametricDataDotNetStandard


Partial Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

#Region "Methods"


#Region "Modify Pipes"

    ''' <summary>
    ''' Set up the modify items grid
    ''' </summary>
    ''' <param name="objectType"></param>
    ''' <remarks></remarks>
    Private Sub Setup_ModifyGrid_Objects(objectType As dbObjectTypeEnum)

        ' i walks grid rows in the collapse pass, j walks groups or pipe indices, and k walks the
        ' pipes inside one group.
        Dim i As Integer
        Dim j As Integer
        Dim GroupRow As Integer
        Dim GroupHasOptimizePipe As Boolean
        ' GroupPipesFlag(p) becomes True once pipe p has been placed under a common-size group, so
        ' the later "Not in Group" passes skip it; it is indexed by pipe number from 0 to
        ' MaxPipeIndex.
        Dim GroupPipesFlag() As Boolean
        ' skipk counts the groups passed over because they are not common-size, so the numbers
        ' stored in column 0 of group rows stay consecutive.
        Dim skipk As Integer
        Dim k As Integer
        Dim NoGroupHasPipes As Boolean
        ' ObjList receives junction indices from FillJctArray in slots 1 to ObjNum, and ObjNum is
        ' the count it reports back.
        Dim ObjList() As Integer
        Dim ObjNum As Integer
        Dim j_thisobj As Integer

        With GRD_DBModify

            ' No case clears existing rows; each only appends new rows with AddItem.
            Select Case objectType
                Case dbObjectTypeEnum.dbPipes
                    '------------------------------------------------
                    'create a list of flags for whether the pipes have been added
                    '(in case some pipes exist but aren't in a group
                    '------------------------------------------------
                    ReDim GroupPipesFlag(MaxPipeIndex)
                    ' Every flag starts False, so any pipe not met in a group loop stays eligible
                    ' for the ungrouped section.
                    For k = 0 To GroupPipesFlag.Length - 1
                        GroupPipesFlag(k) = False
                    Next

                    '----------------------------------------------------------
                    'Pipes that are set to optimize will have selectable minimum increment fields
                    '----------------------------------------------------------
                    .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None

                    ' Any OptimizeLevel other than 2 builds the grouped outline, and level 2 takes
                    ' the flat list in the Else branch.
                    If Not OptimizationData.OptimizeLevel = 2 Then

                        '---------------------------------------------
                        'First, add the pipes that are in groups
                        '---------------------------------------------

                        skipk = 0
                        ' With no groups this block is skipped, and every optimized pipe lands
                        ' under "Not in Group".
                        If WkspGroups.NumGroups > 0 Then


                            For j = 1 To WkspGroups.NumGroups
                                ' Only common-size groups get a parent row. Other group types only
                                ' raise skipk, and their pipes stay unflagged, so those pipes can
                                ' still appear under "Not in Group".
                                If WkspGroups.Group(j).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then

                                    ' The group parent row is a subtotal at outline level -1, and
                                    ' its pipe rows follow at level 1; the outline bar enabled
                                    ' after all rows are built nests them this way.
                                    .AddItem("")
                                    .InitCellDataStructForRow(.Rows - 1)
                                    .IsSubtotal(.Rows - 1) = True
                                    .RowOutlineLevel(.Rows - 1) = -1
                                    .TextMatrix(.Rows - 1, 0) = "        " & WkspGroups.Group(j).GroupName
                                    ' Group rows hold a row-type enum value in RowData, while pipe
                                    ' rows hold a pipe index; the collapse pass below tells
                                    ' headers apart by this value.
                                    .RowData(.Rows - 1) = dbGRDModifyPipeRowTypeEnum.rowCostGroup
                                    ' Example: group 1 is common-size, group 2 is another type and
                                    ' group 3 is common-size. Group 1 stores 1-1-0 = 0, group 2
                                    ' raises skipk to 1, and group 3 stores 3-1-1 = 1, so the
                                    ' numbers run over common-size groups only.
                                    SetGridCellDataInteger(GRD_DBModify, j - 1 - skipk, .Rows - 1, 0)
                                    ' Every new group row gets columns 1 and 6 checked and radio 7
                                    ' selected over radio 8. Because both checks are set here, the
                                    ' collapse pass below folds this group.
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 6) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 7)
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 8)
                                    ' GroupRow keeps the parent row's position so
                                    ' SetModifyGridGroupRowFields can receive it after the child
                                    ' rows have been appended.
                                    GroupRow = .Rows - 1

                                    '--------------------------------------
                                    'Now add the pipes in this group after the group row
                                    '--------------------------------------
                                    GroupHasOptimizePipe = False

                                    ' Pipes are listed in the order the group's PipeIndex holds
                                    ' them, from 1 to NumPipes.
                                    For k = 1 To WkspGroups.Group(j).NumPipes
                                        ' Only pipes whose OptimizeFlag exceeds 1 are listed, and
                                        ' flagging them here keeps them out of the ungrouped
                                        ' section.
                                        If PipeObj(WkspGroups.Group(j).PipeIndex(k)).OptimizeFlag > 1 Then
                                            GroupPipesFlag(WkspGroups.Group(j).PipeIndex(k)) = True
                                            GroupHasOptimizePipe = True
                                            .AddItem("")
                                            .InitCellDataStructForRow(.Rows - 1)
                                            .IsSubtotal(.Rows - 1) = False
                                            .RowOutlineLevel(.Rows - 1) = 1
                                            ' Pipe labels use the same eight-space indent as group
                                            ' labels; the level-2 flat list uses no indent.
                                            .TextMatrix(.Rows - 1, 0) = "        " & PipeObj(WkspGroups.Group(j).PipeIndex(k)).NumberAndName(True, 1, True)

                                            ' A pipe row's RowData is the pipe's index into
                                            ' PipeObj, which ties the row back to its pipe.
                                            .RowData(.Rows - 1) = WkspGroups.Group(j).PipeIndex(k)

                                            'cost settings from pipe database
                                            .TextMatrix(.Rows - 1, 2) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                                            .TextMatrix(.Rows - 1, 3) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                                            .TextMatrix(.Rows - 1, 4) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString
                                            .TextMatrix(.Rows - 1, 5) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation).ToString

                                            ' On group rows, columns 7 and 8 carry radio buttons,
                                            ' but on pipe rows they are only shaded.
                                            SetGridCellColor(GRD_DBModify, SystemColors.ControlLight, .Rows - 1, 7, .Rows - 1, 8)

                                            ' A ServiceStart of -9999 or below counts as unset and
                                            ' falls back to "0". For example, ServiceStart 5
                                            ' writes "5", while ServiceStart -9999 writes "0".
                                            If PipeObj(WkspGroups.Group(j).PipeIndex(k)).ServiceStart > -9999.0# Then
                                                .TextMatrix(.Rows - 1, 9) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).ServiceStart.ToString()
                                            Else
                                                .TextMatrix(.Rows - 1, 9) = "0"

                                            End If

                                            ' An unset ServiceEnd falls back to the system life: a
                                            ' pipe with ServiceEnd -9999 and SystemLife 50 shows
                                            ' "50" in column 10.
                                            If PipeObj(WkspGroups.Group(j).PipeIndex(k)).ServiceEnd > -9999.0# Then
                                                .TextMatrix(.Rows - 1, 10) = PipeObj(WkspGroups.Group(j).PipeIndex(k)).ServiceEnd.ToString()
                                            Else
                                                .TextMatrix(.Rows - 1, 10) = CostSettings.SystemLife.ToString()
                                            End If

                                        End If

                                    Next k

                                    ' A group with no optimized pipes still gets one child row.
                                    ' That row is a hidden placeholder with RowData -2, shaded
                                    ' across every column, so the group row never has zero rows
                                    ' beneath it.
                                    If Not GroupHasOptimizePipe Then

                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .IsSubtotal(.Rows - 1) = False

                                        .TextMatrix(.Rows - 1, 0) = "        No pipes in group"
                                        .RowData(.Rows - 1) = -2 '(no pipes)
                                        SetGridCellColor(GRD_DBModify, SystemColors.ControlLight, .Rows - 1, 0, .Rows - 1, .Cols - 1)
                                        .RowHidden(.Rows - 1) = True
                                    End If

                                    ' This call runs only after the group's child rows, or its
                                    ' placeholder, are in place.
                                    SetModifyGridGroupRowFields(GroupRow)

                                Else
                                    skipk += 1
                                End If
                            Next j

                        End If 'If .NumGroups > 0 Then

                        '---------------------------------------------------
                        'Now other pipes not in a group
                        '---------------------------------------------------
                        NoGroupHasPipes = False
                        ' This first pass only detects whether any optimized pipe is still
                        ' unflagged. Exit For stops at the first one, so the "Not in Group" header
                        ' is added only when it will have at least one child.
                        For j = 1 To MaxPipeIndex   'this checks if there is a pipe that is not in a group
                            If Not GroupPipesFlag(j) Then
                                If PipeObj(j).OptimizeFlag > 1 Then
                                    NoGroupHasPipes = True
                                    Exit For
                                End If
                            End If
                        Next j

                        ' The ungrouped header is built like a group row, except that it stores
                        ' rowNoCostGroup in RowData and sets its text through the Cell property.
                        If NoGroupHasPipes Then 'if there are pipes that are not in a group, then add them
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            .IsSubtotal(.Rows - 1) = True
                            .RowOutlineLevel(.Rows - 1) = -1
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, .Rows - 1, 0) = "        Not in Group"
                            .RowData(.Rows - 1) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup
                            ' Its number follows on from the group rows. With 3 groups of which 1
                            ' was skipped, NumGroups - skipk = 2, one past the last group row's
                            ' value of 1.
                            SetGridCellDataInteger(GRD_DBModify, WkspGroups.NumGroups - skipk, .Rows - 1, 0)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, .Rows - 1, 6) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 7)
                            SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 8)

                            GroupRow = .Rows - 1
                            ' This second pass repeats the same flag and OptimizeFlag tests, now
                            ' adding the rows in pipe-index order.
                            For j = 1 To MaxPipeIndex   'finally, add the pipes not in the group after the group label
                                If Not GroupPipesFlag(j) Then
                                    If PipeObj(j).OptimizeFlag > 1 Then
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .IsSubtotal(.Rows - 1) = False
                                        .RowOutlineLevel(.Rows - 1) = 1
                                        .TextMatrix(.Rows - 1, 0) = "        " & PipeObj(j).NumberAndName(True, 1, True)

                                        ' Pipe index j goes into RowData, just as for grouped pipe
                                        ' rows.
                                        .RowData(.Rows - 1) = j

                                        'costs from pipe database
                                        '-----------------------------------------------------------------------------
                                        .TextMatrix(.Rows - 1, 2) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                                        .TextMatrix(.Rows - 1, 3) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                                        .TextMatrix(.Rows - 1, 4) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString
                                        .TextMatrix(.Rows - 1, 5) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation).ToString

                                        ' Unlike grouped pipe rows, ungrouped ones also get italic
                                        ' text in columns 7 and 8.
                                        SetGridCellItalic(GRD_DBModify, True, .Rows - 1, 7, .Rows - 1, 8)
                                        SetGridCellColor(GRD_DBModify, SystemColors.ControlLight, .Rows - 1, 7, .Rows - 1, 8)

                                        ' These use the same fallbacks as grouped pipes: an unset
                                        ' start becomes "0" and an unset end becomes
                                        ' CostSettings.SystemLife.
                                        If PipeObj(j).ServiceStart > -9999.0# Then
                                            .TextMatrix(.Rows - 1, 9) = PipeObj(j).ServiceStart.ToString()
                                        Else
                                            .TextMatrix(.Rows - 1, 9) = "0"
                                        End If

                                        If PipeObj(j).ServiceEnd > -9999.0# Then
                                            .TextMatrix(.Rows - 1, 10) = PipeObj(j).ServiceEnd.ToString()
                                        Else
                                            .TextMatrix(.Rows - 1, 10) = CostSettings.SystemLife.ToString()
                                        End If

                                    End If
                                End If
                            Next j
                            SetModifyGridGroupRowFields(GroupRow) 'save next id fro this group for subsequent additions
                        End If

                        ' The outline bar is put on column 0 only after every row exists.
                        .OutlineCol = 0
                        .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
                        ' Rows below index 3 are not examined. A header row collapses only when
                        ' both column 1 and column 6 are checked, so each header added above at
                        ' row 3 or later starts collapsed.
                        For i = 3 To .Rows - 1
                            If .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                If .GetCellCheck(i, 1) = C1.Win.C1FlexGrid.CheckEnum.Checked And .GetCellCheck(i, 6) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                    .IsCollapsed(i) = True
                                End If
                            End If
                        Next
                    Else
                        '------------------------------------------------------------------------
                        'LK optimization
                        '------------------------------------------------------------------------
                        .ColHidden(1) = True
                        ' Level 2 hides check columns 1 and 6 and the button frame, and it shows
                        ' no group rows at all.
                        .ColHidden(6) = True
                        FRM_DBModify_Buttons.Visible = False

                        ' The level-2 list uses OptimizeFlag > 0, a wider test than the > 1 used
                        ' by the grouped view, and it sets no outline levels.
                        For j = 1 To MaxPipeIndex
                            If PipeObj(j).OptimizeFlag > 0 Then
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)

                                .TextMatrix(.Rows - 1, 0) = PipeObj(j).NumberAndName(True, 1, True)
                                .RowData(.Rows - 1) = j
                                .TextMatrix(.Rows - 1, 2) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                                .TextMatrix(.Rows - 1, 3) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                                .TextMatrix(.Rows - 1, 4) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString
                                .TextMatrix(.Rows - 1, 5) = PipeObj(j).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation).ToString

                                ' Here the radio pair follows ServiceStart. A set start selects
                                ' column 8, while an unset start (-9999 or below) writes "0" and
                                ' selects column 7.
                                If PipeObj(j).ServiceStart > -9999.0# Then
                                    .TextMatrix(.Rows - 1, 9) = PipeObj(j).ServiceStart.ToString()
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 7)
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 8)
                                Else
                                    .TextMatrix(.Rows - 1, 9) = "0"
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 7)
                                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 8)
                                End If

                                If PipeObj(j).ServiceEnd > -9999.0# Then
                                    .TextMatrix(.Rows - 1, 10) = PipeObj(j).ServiceEnd.ToString()
                                Else
                                    .TextMatrix(.Rows - 1, 10) = CostSettings.SystemLife.ToString()
                                End If

                            End If
                        Next j

                    End If

                ' Pump rows use a shifted layout: no type text in column 1, service start in
                ' column 8, end in column 9, and radios in columns 6 and 7.
                Case dbObjectTypeEnum.dbPumps

                    '-------------------------------------------------------------------
                    'Assemble the pump list (note that the CostType optJctType_Pump now includes pump Stations)
                    '-------------------------------------------------------------------
                    ReDim ObjList(MaxJctIndex)
                    ' FillJctArray fills ObjList and ObjNum. The pump, CV and junction branches
                    ' differ in their calls only by the last argument.
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, ObjList, ObjNum, True, -1, 17)

                    'add the pumps to the list, pumps with optimization turned on (level 2) only
                    '-------------------------------------------------------------
                    For j_thisobj = 1 To ObjNum
                        ' Rows are added only for junctions whose JctOptimizationLevel exceeds 1,
                        ' and these rows set no RowData.
                        If JctObj(ObjList(j_thisobj)).JctOptimizationLevel > 1 Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)

                            .TextMatrix(.Rows - 1, 0) = JctObj(ObjList(j_thisobj)).NumberAndName(True, 1, True)
                            .TextMatrix(.Rows - 1, 2) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                            .TextMatrix(.Rows - 1, 3) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                            .TextMatrix(.Rows - 1, 4) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString
                            .TextMatrix(.Rows - 1, 5) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation).ToString

                            ' As in the level-2 pipe list, the radio pair tracks whether a start
                            ' is set. A set start selects column 7, while an unset start writes
                            ' "0" and selects column 6.
                            If JctObj(ObjList(j_thisobj)).ServiceStart > -9999.0# Then
                                .TextMatrix(.Rows - 1, 8) = JctObj(ObjList(j_thisobj)).ServiceStart.ToString()
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 6)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 7)
                            Else
                                .TextMatrix(.Rows - 1, 8) = "0"
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 6)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 7)
                            End If

                            If JctObj(ObjList(j_thisobj)).ServiceEnd > -9999.0# Then
                                .TextMatrix(.Rows - 1, 9) = JctObj(ObjList(j_thisobj)).ServiceEnd.ToString()
                            Else
                                .TextMatrix(.Rows - 1, 9) = CostSettings.SystemLife.ToString()
                            End If

                        End If
                    Next j_thisobj

                ' CVs fill only three cost columns (2 to 4), with radios in columns 5 and 6, start
                ' in column 7 and end in column 8.
                Case dbObjectTypeEnum.dbCVs
                    '-------------------------------------------------------------------
                    'Assemble the CV list
                    '-------------------------------------------------------------------
                    ReDim ObjList(MaxJctIndex)
                    ' This is the same call as the pump branch with last argument 9, and ObjList
                    ' is re-dimensioned first so no pump entries carry over.
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, ObjList, ObjNum, True, -1, 9)

                    'add the CVs to the list, CVs with optimization turned on (level 2) only
                    '------------------------------------------------------------------------------
                    For j_thisobj = 1 To ObjNum
                        If JctObj(ObjList(j_thisobj)).JctOptimizationLevel > 1 Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)

                            .TextMatrix(.Rows - 1, 0) = JctObj(ObjList(j_thisobj)).NumberAndName(True, 1, True)
                            .TextMatrix(.Rows - 1, 2) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                            .TextMatrix(.Rows - 1, 3) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                            .TextMatrix(.Rows - 1, 4) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString

                            If JctObj(ObjList(j_thisobj)).ServiceStart > -9999.0# Then
                                .TextMatrix(.Rows - 1, 7) = JctObj(ObjList(j_thisobj)).ServiceStart.ToString()
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 5)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 6)
                            Else
                                .TextMatrix(.Rows - 1, 7) = "0"
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 5)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 6)
                            End If

                            If JctObj(ObjList(j_thisobj)).ServiceEnd > -9999.0# Then
                                .TextMatrix(.Rows - 1, 8) = JctObj(ObjList(j_thisobj)).ServiceEnd.ToString()
                            Else
                                .TextMatrix(.Rows - 1, 8) = CostSettings.SystemLife.ToString()
                            End If

                        End If 'JctObj(objlist(j_thisobj)).JctOptimizationLevel > 1
                    Next j_thisobj

                Case dbObjectTypeEnum.dbJcts
                    '************************************************************
                    'NOTE: junctions have been moved to the FRM_JunctionOptions form
                    '************************************************************

                    '-------------------------------------------------------------------
                    'Assemble the junction list
                    '-------------------------------------------------------------------
                    ReDim ObjList(MaxJctIndex)
                    ' The junction branch calls FillJctArray with last argument 0 and then filters
                    ' by type itself in the loop.
                    Call FillJctArray(ObjSelectEnum.ObjSelectAll, ObjList, ObjNum, True, -1, 0)

                    'add the Jcts to the list, Jcts with optimization turned on (level 2) only
                    '----------------------------------------------------------------------------
                    For j_thisobj = 1 To ObjNum
                        'skip junction types that are handled separately
                        Select Case JctObj(ObjList(j_thisobj)).JctType
                            ' Junction types 9, 17, 19 and 28 are passed over, and Continue For
                            ' moves on before any row is added for them.
                            Case 9, 17, 19, 28
                                Continue For
                        End Select

                        ' As for pumps and CVs, only JctOptimizationLevel above 1 adds a row.
                        If JctObj(ObjList(j_thisobj)).JctOptimizationLevel > 1 Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)

                            .TextMatrix(.Rows - 1, 0) = JctObj(ObjList(j_thisobj)).NumberAndName(True, 1, True)
                            ' Only the junction view writes text into column 1, taking the type
                            ' name from ComponentData.JunctionTypeText.
                            .TextMatrix(.Rows - 1, 1) = ComponentData.JunctionTypeText(JctObj(ObjList(j_thisobj)).JctType)

                            .TextMatrix(.Rows - 1, 2) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial).ToString
                            .TextMatrix(.Rows - 1, 3) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation).ToString
                            .TextMatrix(.Rows - 1, 4) = JctObj(ObjList(j_thisobj)).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance).ToString

                            If JctObj(ObjList(j_thisobj)).ServiceStart > -9999.0# Then
                                .TextMatrix(.Rows - 1, 7) = JctObj(ObjList(j_thisobj)).ServiceStart.ToString()
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 5)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 6)
                            Else
                                .TextMatrix(.Rows - 1, 7) = "0"
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, .Rows - 1, 5)
                                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, .Rows - 1, 6)
                            End If

                            If JctObj(ObjList(j_thisobj)).ServiceEnd > -9999.0# Then
                                .TextMatrix(.Rows - 1, 8) = JctObj(ObjList(j_thisobj)).ServiceEnd.ToString()
                            Else
                                .TextMatrix(.Rows - 1, 8) = CostSettings.SystemLife.ToString()
                            End If

                            ' RowData here holds the position in ObjList rather than the junction
                            ' index ObjList contains, and it is set after the other cells.
                            .RowData(.Rows - 1) = j_thisobj

                        End If 'JctObj(objlist(j_thisobj)).JctOptimizationLevel > 1
                    Next j_thisobj

            End Select

            ' The flat horizontal grid lines and the sizing apply to every object type once its
            ' rows are built.
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            SizeGridGeneric(GRD_DBModify, 10, 0, False, False)

            ' This runs after all rows are built, so it acts on the complete grid.
            Call SetModifyGridDisableState()

            ' Pump and CV rows leave column 1 empty, so its width is set to zero for them; pipes
            ' and junctions keep it.
            If objectType = dbObjectTypeEnum.dbCVs Or objectType = dbObjectTypeEnum.dbPumps Then
                .ColWidth(1) = 0 'don't show type column
            ElseIf objectType = dbObjectTypeEnum.dbPipes Then
            End If

        End With

    End Sub


#End Region


#End Region


End Class
