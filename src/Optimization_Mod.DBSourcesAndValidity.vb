' Builds two read-only grids on the output form that show which cost database entry each pipe and
' each junction draws on for every cost type. It also holds lookup tables that say which cost
' basis, junction variable and goal index are allowed for each object or junction type. Both
' display routines work the same way: they take column headings from the first object whose
' optimization level is at least 2, clear and resize the grid, leave early when there is nothing
' to show or the cost category is not monetary, then add one tab-delimited row per object in the
' order given by the caller's index map. The lookup functions read only their arguments plus the
' shared ComplexityLevel, PipeObj and PipeSizeRange data.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.ServiceModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports System.ServiceModel.Channels


Partial Module Optimization_Mod

    '----------------------------------------------------------------------
    '       Parameters For Pipe and Junction Optimization 
    '----------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '       General Objective Components for ALL Optimizations
    '------------------------------------------------------------------------------------

    Friend Sub DisplayPipeDBSources(ByRef PipeIndexFromRow As Integer())

        ' In EXE_Mode any runtime error is skipped and the routine carries on with the next
        ' statement, so a partly filled grid is possible there; in other modes errors propagate to
        ' the caller.
        If EXE_Mode Then On Error Resume Next

        Dim PipeIndex As Integer
        Dim LocalPipeIndex As Integer
        Dim strName As String
        Dim strTemp As String
        Dim i As Integer
        Dim strTitle() As String
        Dim ObjType() As objtypesEnum
        Dim ObjCostSource() As Integer
        Dim CostType As optobjCostTypeEnum
        Dim AddLossPresent As Boolean = False
        Dim col As Integer
        Dim NumSources As Integer
        Dim PipeCostSourceStartCol As Integer
        Dim SourceIndex As Integer

        ''Check if Add Loss data is present
        For i = 1 To MaxPipeIndex
            ' The scan stops at the first pipe that has any additional-loss cost amounts, because
            ' a single such pipe is enough to add the fittings column block for every row.
            With PipeObj(i)
                If .NumCostTypeAmounts(objtypesEnum.objtypeAddLoss) > 0 Then
                    AddLossPresent = True
                End If
            End With
            '' No need to count for all rows to breakout
            If AddLossPresent Then Exit For
        Next i
        ' Grid columns 0 and 1 hold the pipe number and name, so cost-source column i is placed at
        ' col + i, from column 2 onward.
        col = 1
        PipeCostSourceStartCol = 0
        NumSources = 0
        '' This has to be set to display costs for objects
        For PipeIndex = 1 To MaxPipeIndex
            ' Headings come only from the first pipe at optimization level 2 or higher, and Exit
            ' For below ends the search there, so all rows share that pipe's cost type layout.
            If PipeObj(PipeIndex).OptimizeFlag >= 2 Then
                With PipeObj(PipeIndex)
                    NumSources = 0
                    For i = 1 To .NumCostTypeAmounts(objtypesEnum.objtypePipe)
                        ' Only cost types other than 9 are counted here, and this count sizes the
                        ' title and lookup arrays filled below.
                        If .CostType(i) <> 9 Then
                            NumSources = NumSources + 1
                        End If
                    Next i

                    ''Set the start column for the add loss cost types
                    If AddLossPresent Then

                        ' With fittings present the pipe block fills source slots 1..n and the
                        ' fittings block fills n+1..2n. Example: 3 counted cost types gives
                        ' PipeCostSourceStartCol = 4 and NumSources = 6, so pipe slots are 1–3 and
                        ' fittings slots are 4–6.
                        PipeCostSourceStartCol = NumSources + 1
                        NumSources = 2 * NumSources
                    End If
                    ' The arrays are 1-based (slot 0 unused); ObjType and ObjCostSource later tell
                    ' the row loop which description accessor and which cost type to read for each
                    ' column.
                    ReDim strTitle(NumSources)
                    ReDim ObjType(NumSources)
                    ReDim ObjCostSource(NumSources)

                    SourceIndex = 0
                    For i = 1 To .NumCostTypeAmounts(objtypesEnum.objtypePipe)
                        CostType = CType(.CostType(i), optobjCostTypeEnum)
                        If CostType <> optobjCostTypeEnum.optobjCostTypeOperation Then
                            SourceIndex = SourceIndex + 1
                            ' Heading is the localized word "Pipe", a line break and the localized
                            ' cost type name; the fittings heading below uses "Fittings" instead.
                            strTitle(SourceIndex) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & vbNewLine & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeName(CostType))
                            ObjType(SourceIndex) = objtypesEnum.objtypePipe
                            ObjCostSource(SourceIndex) = CostType
                            If AddLossPresent Then
                                ' SourceIndex + PipeCostSourceStartCol - 1 mirrors the pipe slot
                                ' into the fittings block. With start column 4, pipe slot 2 maps
                                ' to fittings slot 5.
                                strTitle(SourceIndex + PipeCostSourceStartCol - 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Fittings") & vbNewLine & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeName(CostType))
                                ObjType(SourceIndex + PipeCostSourceStartCol - 1) = objtypesEnum.objtypeAddLoss
                                ObjCostSource(SourceIndex + PipeCostSourceStartCol - 1) = CostType
                            End If
                        End If
                    Next i
                    Exit For
                End With
            End If
        Next PipeIndex

        ' Resetting Rows to 1 keeps only the header row, so rows from an earlier run are removed
        ' even when the routine exits below.
        With FORMOutput.GRD_PipeDBSource
            .Rows = 1
            ' Total columns are the number column, the name column and one per source. For 6
            ' sources with col = 1 that is 8 columns, indices 0–7.
            .Cols = col + 1 + NumSources

            ' With no optimized pipe or no counted cost types, the grid is left as an empty header
            ' with two columns.
            If NumSources = 0 Then Exit Sub

            '' Only display if Auto Sizing is not being used
            If IsAutomatedSizingUsedAny And OptimizationData.ObjectiveCategory <> optobjCategoryEnum.optobjCatMonetary Then
                Exit Sub
            ElseIf (Not IsAutomatedSizingUsedAny) And CostSettings.CostDataType <> optobjCategoryEnum.optobjCatMonetary Then
                Exit Sub
            End If
            'allow resizing of grid explicitly
            .Dock = Windows.Forms.DockStyle.Fill
            ' Grid set-up happens only after the early exits, so a grid that is not going to be
            ' filled is not initialized.
            .InitRENVEVIAGrid(FORMOutput.Name, True)
        End With

        For PipeIndex = 1 To MaxPipeIndex
            ' PipeIndexFromRow maps display position to pipe index, so the rows follow the
            ' caller's ordering instead of the array order; it must hold a valid index for every
            ' position 1..MaxPipeIndex.
            LocalPipeIndex = PipeIndexFromRow(PipeIndex)
            With PipeObj(LocalPipeIndex)
                ' Pipes whose output setting is ShowBasic get no row.
                If .ShowInOutput <> ShowInOutputEnum.ShowBasic Then
                    ' The number is formatted with no grouping or padding, and the closed-pipe
                    ' symbol from the workspace preferences is put in front of it.
                    strName = Format$(.Number, "###0")
                    '' use symbol to indicate pipe is closed.
                    If .SpecialCondition = SpecialConditionEnum.ClosedPipe Then
                        strName = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim & strName
                    End If
                    ' Tabs separate the cells for AddItem, so the string must hold exactly one
                    ' tab-led field per source column after the name for the values to line up
                    ' under their headings.
                    strName = strName & vbTab & .Name

                    For i = 1 To NumSources
                        Select Case ObjType(i)
                            Case objtypesEnum.objtypePipe
                                ' Each pipe's description is looked up by cost type value, not by
                                ' column position, so a pipe whose cost types are in a different
                                ' order still fills the right column.
                                strTemp = .CostTypeDBDesc(ObjCostSource(i))
                            Case objtypesEnum.objtypeAddLoss
                                strTemp = .AddLossCostTypeDBDesc(ObjCostSource(i))
                        End Select

                        ' The literal "None" is shown as an empty cell, but its tab is still
                        ' appended so later columns do not shift left.
                        If strTemp <> "None" Then
                            strName = strName & vbTab & strTemp
                        Else
                            strName = strName & vbTab
                        End If
                    Next i
                    With FORMOutput.GRD_PipeDBSource
                        .AddItem(strName)
                        ' Each added row gets its per-cell data structure right away; Rows - 1 is
                        ' the row AddItem just appended.
                        .InitCellDataStructForRow(.Rows - 1)
                    End With
                End If
            End With
        Next PipeIndex
        With FORMOutput.GRD_PipeDBSource
            ' The tag marks this grid as the pipe database-source grid, so code elsewhere can tell
            ' it apart from other grids on the form.
            .Tag = FORMOutput.GridTagPipeDatabaseSource
            .set_TextMatrix(0, 0, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe"))
            SetGridColAlignment(FORMOutput.GRD_PipeDBSource, TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
            .set_TextMatrix(0, 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Name"))
            SetGridColAlignment(FORMOutput.GRD_PipeDBSource, TextAlignEnum.LeftBottom, 1, 1, TextAlignEnum.CenterCenter)
            For i = 1 To NumSources
                ' Headings go at col + i, matching the cell order built in each row string above.
                .set_TextMatrix(0, col + i, strTitle(i))
                SetGridColAlignment(FORMOutput.GRD_PipeDBSource, TextAlignEnum.LeftBottom, col + i, 1, TextAlignEnum.CenterTop)
            Next i

            ' Column widths are sized to content only after every row and heading is in place, so
            ' the widest text is counted.
            SizeGridGeneric(FORMOutput.GRD_PipeDBSource, 10, 0, False, False)
            '' Set selected to lower left corner (hide selected
            .Row = -1
            ' Row and Col set to -1 clear the selection, and TopRow/LeftCol scroll the view back
            ' to the first data cell.
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

    End Sub

    ''' <summary>
    ''' Junction version of the pipe display. It adds a junction-type column and has no fittings
    ''' block, so column i of the sources is simply the junction's i-th cost type.
    ''' </summary>
    Friend Sub DisplayJctDBSources(ByRef JctIndexFromRow As Integer())

        ' In EXE_Mode errors are skipped and the routine carries on; otherwise they propagate.
        If EXE_Mode Then On Error Resume Next

        Dim JctIndex As Integer
        Dim LocalJctIndex As Integer
        Dim strName As String
        Dim strTemp As String
        Dim i As Integer
        Dim strTitle() As String
        Dim CostType As optobjCostTypeEnum
        Dim col As Integer
        Dim NumSources As Integer

        NumSources = 0
        For JctIndex = 1 To MaxJctIndex
            ' As with pipes, only the first junction at level 2 or higher sets the headings. Every
            ' cost type of that junction is counted, with no cost type left out.
            If JctObj(JctIndex).JctOptimizationLevel >= 2 Then
                With JctObj(JctIndex)
                    NumSources = .NumCostTypeAmounts
                    ReDim strTitle(NumSources)
                    For i = 1 To .NumCostTypeAmounts
                        CostType = CType(.CostType(i), optobjCostTypeEnum)
                        strTitle(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeName(CostType))
                    Next i
                    Exit For
                End With
            End If
        Next JctIndex

        ' Columns 0–2 are number, name and type, so source i lands in column 2 + i. Example: 4
        ' cost types gives Cols = 7, with sources in columns 3–6.
        col = 2

        With FORMOutput.GRD_JunctionDBSource
            ' The grid is reset to its header row before the early exits, so an earlier result
            ' never stays on screen.
            .Rows = 1
            .Cols = col + 1 + NumSources

            If NumSources = 0 Then Exit Sub

            '' Only display if Auto Sizing is not being used
            If IsAutomatedSizingUsedAny And OptimizationData.ObjectiveCategory <> optobjCategoryEnum.optobjCatMonetary Then
                Exit Sub
            ElseIf (Not IsAutomatedSizingUsedAny) And CostSettings.CostDataType <> optobjCategoryEnum.optobjCatMonetary Then
                Exit Sub
            End If

            'allow resizing of grid explicitly
            .Dock = Windows.Forms.DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)
        End With

        For JctIndex = 1 To MaxJctIndex
            ' The caller's index map sets row order; JctIndexFromRow must cover positions
            ' 1..MaxJctIndex with valid junction indices.
            LocalJctIndex = JctIndexFromRow(JctIndex)
            With JctObj(LocalJctIndex)
                If .ShowInOutput <> ShowInOutputEnum.ShowBasic Then
                    strName = Format$(.Number, "###0")
                    '' indicate junction is closed.
                    If .SpecialCondition = SpecialConditionEnum.ClosedJunction _
                            Or .SpecialCondition = SpecialConditionEnum.DisconnectedJunction Then
                        strName = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim & strName
                    End If
                    ' The type cell is the localized text of the junction-type name, looked up
                    ' through ComponentData.
                    strName = strName & vbTab & .Name & vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(.JctType))

                    For i = 1 To NumSources
                        ' Unlike pipes, the description is read by position i, so this relies on
                        ' each junction storing its cost types in the same order as the junction
                        ' used for the headings.
                        strTemp = .CostTypeDBDesc(i)
                        ' "None" becomes an empty cell, and the tab is kept so the columns stay
                        ' aligned.
                        If strTemp <> "None" Then
                            strName = strName & vbTab & strTemp
                        Else
                            strName = strName & vbTab
                        End If
                    Next i
                    With FORMOutput.GRD_JunctionDBSource
                        .AddItem(strName)
                        ' Each appended row's cell data is set up right away, using the last row
                        ' index.
                        .InitCellDataStructForRow(.Rows - 1)
                    End With
                End If
            End With
        Next JctIndex
        With FORMOutput.GRD_JunctionDBSource
            ' The tag marks this grid as the junction database-source grid for other code that
            ' checks grid tags.
            .Tag = FORMOutput.GridTagJctDatabaseSource
            .set_TextMatrix(0, 0, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct"))
            SetGridColAlignment(FORMOutput.GRD_JunctionDBSource, TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
            .set_TextMatrix(0, 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Name"))
            SetGridColAlignment(FORMOutput.GRD_JunctionDBSource, TextAlignEnum.LeftBottom, 1, 1, TextAlignEnum.CenterTop)
            .set_TextMatrix(0, 2, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type"))
            SetGridColAlignment(FORMOutput.GRD_JunctionDBSource, TextAlignEnum.LeftBottom, 2, 1, TextAlignEnum.CenterTop)
            For i = 1 To NumSources
                .set_TextMatrix(0, col + i, strTitle(i))
                SetGridColAlignment(FORMOutput.GRD_JunctionDBSource, TextAlignEnum.LeftBottom, col + i, 1, TextAlignEnum.CenterTop)
            Next i


            ' Widths are sized after the headings and rows are filled so that all the text is
            ' measured.
            SizeGridGeneric(FORMOutput.GRD_JunctionDBSource, 10, 0, False, False)
            '' Set selected to lower left corner (hide selected
            .Row = -1
            ' The selection is cleared and the view is scrolled back to the first data row and
            ' column.
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

    End Sub


    ''' <summary>
    ''' Returns fixed English labels, not localized ones; any level not listed, including
    ''' out-of-range values, gives "N/A".
    ''' </summary>
    Friend Function GetOptimizationLevelText(ByRef LocalLevel As Integer) As String

        Select Case LocalLevel
            Case optLEVELSEnum.optLEVELNone
                Return "None"
            Case optLEVELSEnum.optLEVELdependent
                Return "Dependent Design Case"
            Case optLEVELSEnum.optLEVELreportonly
                Return "Cost Report Only"
            Case optLEVELSEnum.optLEVELsizecost
                Return "Cost Used In Sizing"
            Case optLEVELSEnum.optLEVELconty
                Return "Continous Sizing"
            Case optLEVELSEnum.optLEVELdiscrete
                Return "Discrete Sizing"
            Case Else
                Return "N/A"
        End Select
    End Function

    ''' <summary>
    ''' True when at least one pipe refers to the range set by name and is discrete or dependent in
    ''' sizing. A pipe that names the set but is sized some other way does not count. rangeSetIndex
    ''' must be a valid PipeSizeRange index.
    ''' </summary>
    Friend Function IsRangeSetBeingUsed(ByRef rangeSetIndex As Integer) As Boolean

        If EXE_Mode Then On Error Resume Next

        Dim PipeIndex As Integer
        Dim FoundRangeSet As Boolean

        FoundRangeSet = False

        For PipeIndex = 1 To MaxPipeIndex
            ' Matching is by the range set's Name, so two sets with the same name cannot be told
            ' apart here.
            If PipeObj(PipeIndex).PipeSizeRangeName = PipeSizeRange(rangeSetIndex).Name And PipeObj(PipeIndex).IsPipeDiscreteOrDependent = True Then
                FoundRangeSet = True
                ' The first match is enough, so the scan stops there.
                Exit For
            End If
        Next PipeIndex

        IsRangeSetBeingUsed = FoundRangeSet
    End Function

    ''' <summary>
    ''' Table of allowed cost bases for each object type and cost type; any pairing not listed,
    ''' including any other object type or cost type, returns False. JctType is only read for
    ''' junctions and defaults to 0. Example: a pipe with maintenance cost per length gives False,
    ''' and the same pipe with maintenance cost per time gives True.
    ''' </summary>
    Friend Function IsValidObjCost(ByRef ObjType As objtypesEnum,
                                   ByRef costPerType As costperEnum,
                                   ByRef optobjCost As optobjCostTypeEnum,
                                   Optional ByRef JctType As Integer = 0) As Boolean

        IsValidObjCost = False

        Select Case ObjType
            Case objtypesEnum.objtypePipe
                Select Case optobjCost
                    ' Capital and system costs accept the same bases for pipes: per length or per
                    ' weight.
                    Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeSystem
                        If costPerType = costperEnum.costperLength Then
                            IsValidObjCost = True
                        ElseIf costPerType = costperEnum.costperWeight Then
                            IsValidObjCost = True
                        End If
                    Case optobjCostTypeEnum.optobjCostTypeMaintenance
                        If costPerType = costperEnum.costperTime Then
                            IsValidObjCost = True
                        End If
                End Select
            Case objtypesEnum.objtypeJct
                Select Case optobjCost
                    Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeSystem
                        ' Pumps may be costed per power or per item; every other junction type may
                        ' be costed per item or per diameter.
                        Select Case JctType
                            Case gJctTypeEnum.PUMP
                                If costPerType = costperEnum.costperPower Then
                                    IsValidObjCost = True
                                ElseIf costPerType = costperEnum.costperItem Then
                                    IsValidObjCost = True
                                End If
                            Case Else
                                If costPerType = costperEnum.costperItem Then
                                    IsValidObjCost = True
                                ElseIf costPerType = costperEnum.costperDiameter Then
                                    IsValidObjCost = True
                                End If
                        End Select
                    Case optobjCostTypeEnum.optobjCostTypeMaintenance
                        If costPerType = costperEnum.costperTime Then
                            IsValidObjCost = True
                        End If
                End Select
            ' Additional-loss (fittings) capital and system costs follow the non-pump junction
            ' rule, per item or per diameter; maintenance is per time only.
            Case objtypesEnum.objtypeAddLoss
                Select Case optobjCost
                    Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeSystem
                        If costPerType = costperEnum.costperItem Then
                            IsValidObjCost = True
                        ElseIf costPerType = costperEnum.costperDiameter Then
                            IsValidObjCost = True
                        End If
                    Case optobjCostTypeEnum.optobjCostTypeMaintenance
                        If costPerType = costperEnum.costperTime Then
                            IsValidObjCost = True
                        End If
                End Select

        End Select
    End Function

    ''' <summary>
    ''' Lists which variable indices can be chosen for each junction type; any type or index not
    ''' listed gives False. Some entries are allowed only while the shared ComplexityLevel is below
    ''' 100, so the result can change with that setting.
    ''' </summary>
    Friend Function IsValidVariableForApp(ByRef JunctionType As JunctionTypeEnum, ByRef VarIndex As Integer) As Boolean
        IsValidVariableForApp = False

        Select Case JunctionType
            ' The literal 0 is tested directly rather than through a named JunctionTypeEnum
            ' member; for it indices 0–2 are always allowed and index 3 only below complexity
            ' level 100.
            Case 0
                Select Case VarIndex
                    Case 0, 1, 2
                        IsValidVariableForApp = True
                    Case 3
                        If ComplexityLevel < 100 Then
                            IsValidVariableForApp = True
                        End If
                End Select
            Case JunctionTypeEnum.TANK
                Select Case VarIndex
                    Case 1
                        IsValidVariableForApp = True
                    ' For tanks index 1 is always allowed, index 2 needs complexity below 100, and
                    ' index 0 is never allowed.
                    Case 2
                        If ComplexityLevel < 100 Then
                            IsValidVariableForApp = True
                        End If
                End Select
            Case JunctionTypeEnum.FLOW_KNOWN

                Select Case VarIndex
                    Case 0, 2
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.PRESSURE_KNOWN

                Select Case VarIndex
                    Case 0, 2
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.HEAT_EXCH
                Select Case VarIndex
                    Case 0
                        IsValidVariableForApp = True
                    ' Heat exchangers always allow index 0; indices 1 to 8 all depend on the
                    ' complexity check.
                    Case 1, 2, 3, 4, 5, 6, 7, 8
                        If ComplexityLevel < 100 Then
                            IsValidVariableForApp = True
                        End If
                End Select
            Case JunctionTypeEnum.RELIEF_VALVE
                Select Case VarIndex
                    Case 0, 1
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.VALVE
                Select Case VarIndex
                    Case 0, 2, 3
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.BRANCH 'need to add this to go branch into optimization
                Select Case VarIndex
                    'branch type "BRANCH" will only have one variable "Elev eqv" which is index 0
                    Case 0 'if we don't allow to choose branch type then the branch type will be changing when elev eqv value changing 
                        ' Branch junctions allow only index 0, and only below complexity level
                        ' 100, so at 100 or above no branch variable is valid.
                        If ComplexityLevel < 100 Then
                            IsValidVariableForApp = True
                        End If

                End Select
            Case JunctionTypeEnum.ORIFICE
                Select Case VarIndex
                    Case 0, 1, 3, 4
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.PUMP
                Select Case VarIndex
                    ' Pump index 4 is the only gap in 0–5 and always returns False.
                    Case 0, 1, 2, 3, 5
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.VENTURI
                Select Case VarIndex
                    Case 0, 1
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.SPRAY
                Select Case VarIndex
                    Case 0, 3, 5
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.THREE_WAY_VALVE

                Select Case VarIndex
                    Case 0
                        IsValidVariableForApp = True

                End Select
            Case JunctionTypeEnum.GENCOMP
                Select Case VarIndex
                    Case 0, 1
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.CONTROL_VALVE
                Select Case VarIndex
                    Case 0
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.SCREEN_LOSS
                Select Case VarIndex
                    Case 0, 1, 2
                        IsValidVariableForApp = True
                End Select
            Case JunctionTypeEnum.CHECK_VALVE
                Select Case VarIndex
                    Case 0, 1
                        IsValidVariableForApp = True
                End Select
        End Select
    End Function

    '----------------------------------------------------------------------
    '
    ' PROCEDURE: IsValidGoalForApp_Arrow
    '
    ' DESC:
    '  This procedure returns if goal type is valid for the specified
    '  junction type.
    '
    ' ENTRY VALUES:    Object Type integer
    ' Goal Type integer
    '
    ' EXIT VALUES:     Boolean
    '
    ' RETURNS:         Boolean
    '
    '----------------------------------------------------------------------
    Friend Function IsValidGoalForApp_Arrow(ByVal ObjType As Integer, ByVal GoalIndex As Integer) As Boolean

        ' Result starts False, so any object type or goal index not named below is rejected, and
        ' callers can use this to filter goal lists.
        IsValidGoalForApp_Arrow = False

        Select Case ObjType
            Case -1
                Select Case GoalIndex
                    Case 0, 1, 2, 4
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 0
                Select Case GoalIndex
                    ' Ranges are inclusive: 0 To 6 and 13 To 27 accept both end values, so 6 and
                    ' 27 pass while 7, 8, 11 and 12 do not.
                    Case 0 To 6, 9, 10, 13 To 27
                        IsValidGoalForApp_Arrow = True
                End Select
            ' All nine object types listed on this line share one set of allowed goal indices.
            Case 5, 6, 8, 10, 12, 13, 14, 20, 21
                Select Case GoalIndex
                    Case 1, 2, 3, 4, 7
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 1
                Select Case GoalIndex
                    Case 1, 2, 3, 6
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 9
                Select Case GoalIndex
                    Case 1, 2, 3, 6, 8, 9, 10, 11
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 11
                Select Case GoalIndex
                    Case 0
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 3
                Select Case GoalIndex
                    Case 0, 1
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 15
                Select Case GoalIndex
                    Case 0, 2, 3, 4, 5
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 4
                Select Case GoalIndex
                    Case 1
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 17
                Select Case GoalIndex
                    Case 1, 2, 3, 6, 7, 8, 9, 13
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 2
                Select Case GoalIndex
                    Case 1
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 16
                Select Case GoalIndex
                    Case 1
                        IsValidGoalForApp_Arrow = True
                End Select
            Case 7
                Select Case GoalIndex
                    Case 0, 1, 4
                        IsValidGoalForApp_Arrow = True
                End Select
            ' Type 27 accepts the same goal indices as type 7: 0, 1 and 4.
            Case 27
                Select Case GoalIndex
                    Case 0, 1, 4
                        IsValidGoalForApp_Arrow = True
                End Select
        End Select

    End Function

End Module
