' Merges the pipe and junction cost results of several scenario outputs into one cost report grid
' on FORMOutput.GRD_CostReport. First it builds an ordered row list in three parallel arrays: the
' row kind (pipe, fitting loss or junction), the item index into MSPipeOutput or MSJctOutput, and
' a subtotal level that changes whenever the object tag changes. It then maps each report
' parameter ID to a cost type. Each row's costs are fetched through GetObjCostValue using that
' scenario's transfer-file index, converted from US dollars into the user's units, formatted and
' added as a tab-separated grid row colored by scenario. The header row, alignment and column
' sizes are set last.
Option Strict Off
Option Explicit On

Imports ARMDLL
Imports Arrow.FileObj

Partial Module SolveMod



    ''' <summary>
    ''' Exits with a cleared one-row grid when there are no pipe or junction output items, or when
    ''' CostOrSizingLevel reports no cost level. Otherwise every report setting is read once from
    ''' OutputData up front, so changing those settings while the grid is filled has no effect on
    ''' this pass.
    ''' </summary>
    Private Sub DispCostReportMultiScenario()

        'display the cost report - this method merges the results from different
        'scenarios onto one output Cost Report
        Dim ptr As Integer
        Dim NumCostParams As Integer
        Dim PadSpace As String
        Dim ColHeaderS As String
        Dim CellText As String
        Dim CellValue As Single
        Dim TotCellValue As Single
        Dim ConvCellValue As Single
        Dim RowTotal As Single
        Dim JunctOnly As Boolean
        Dim HighlightOpt As Boolean
        Dim SkipZeros As Boolean
        Dim GroupPipeFit As Boolean
        Dim SubTotalsOnly As Boolean
        Dim UnitStyle As ComponentData.unitstyleEnum
        Dim [Decimal] As Integer
        Dim TempFormatS As String
        Dim RowIndx As Integer
        Dim ItemIndx As Integer
        Dim ColIndx As Integer
        Dim TempI As Integer
        Dim PipeIndx As Integer
        Dim JctIndx As Integer
        Dim MSTempOutIndx As Integer
        Dim SpaceIndx As Integer
        Dim AddRow As Boolean
        Dim ItemCtr As Integer
        Dim NumObjectsListed As Integer
        Dim ObjectType() As Integer
        Dim ObjectItemIndx() As Integer
        Dim ObjectColIndx() As Integer
        Dim UserUnits() As String
        Dim OptType() As GlobalDeclarations.optobjCostTypeEnum
        Dim ObjParamListed() As Integer
        Dim ColCellText() As String
        Dim LineLead As String
        Dim PCost As ComponentData.objtypesEnum
        Dim CurrentSubtotalLevel As Integer
        Dim CurrentSubtotalLevelScenarioObjIndex As Integer 'index in the scenario's object list
        Dim ColColor As System.Drawing.Color
        Dim FixedCols As Integer
        Dim UnitsStr As String

        Dim IsCurrentScenario As Boolean

        With OutputData
            JunctOnly = .ShowOptOnly
            HighlightOpt = .HighlightOpt
            SkipZeros = .DontShowZeroCost
            GroupPipeFit = .GroupPipeCosts
            SubTotalsOnly = .ShowSubTotalsOnly
            UnitStyle = .UnitStyle
            [Decimal] = .ItemsNumDecimal
        End With
        ' Built once so every cost cell is formatted with the same number of decimals from
        ' OutputData.ItemsNumDecimal.
        TempFormatS = CommonStrings.BuildFormatString([Decimal])
        ' Five-space indent placed before each row's "P" or "J" label.
        PadSpace = "".PadLeft(5)

        ' Upper bound on rows: one row per pipe plus at most one fitting-loss row per pipe, plus
        ' one row per junction. For example, 3 pipes and 2 junctions give 8 slots. The arrays are
        ' sized with ReDim(n), so indexes 1..n are used and slot 0 stays unused.
        NumObjectsListed = (2 * MSPipeOutput.NumItems) + MSJctOutput.NumItems
        If NumObjectsListed = 0 Then
            With FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With
            Exit Sub
        End If

        ' ObjectType, ObjectItemIndx and ObjectColIndx are parallel arrays indexed by ptr, the
        ' report row number. They hold the row kind, the index into MSPipeOutput or MSJctOutput,
        ' and the subtotal level.
        ReDim ObjectType(NumObjectsListed)
        ReDim ObjectItemIndx(NumObjectsListed)
        ReDim ObjectColIndx(NumObjectsListed)

        ptr = 0

        'this is the level (counts objects and columns of same type)
        CurrentSubtotalLevel = 1

        ' The cost level is checked before any row is built, so a model with no cost or sizing
        ' level shows an empty grid even when output items exist.
        If CostOrSizingLevel() = optlevelEnum.optlevelNone Then
            With FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With
            Exit Sub
        End If


        ' Pipe rows come first. The level starts at 1 and goes up by one each time a pipe's ObjTag
        ' differs from the previous pipe's tag. For example, tags A, A, B give levels 1, 1, 2.
        For ItemIndx = 1 To MSPipeOutput.NumItems
            ptr = ptr + 1
            ObjectType(ptr) = ComponentData.objtypesEnum.objtypePipe
            ObjectItemIndx(ptr) = ItemIndx
            If ItemIndx > 1 Then
                ' When a grouped loss row sits at ptr-1, it carries the previous pipe's item
                ' index, so this comparison is still against the previous pipe's tag.
                If MSPipeOutput.ObjTag(ObjectItemIndx(ptr)) <> MSPipeOutput.ObjTag(ObjectItemIndx(ptr - 1)) Then
                    'not consec pipes so increment level count
                    CurrentSubtotalLevel = CurrentSubtotalLevel + 1
                End If
            End If
            ObjectColIndx(ptr) = CurrentSubtotalLevel

            ' In grouped mode, a pipe's fitting-loss row goes directly after the pipe and shares
            ' its level. That keeps the pipe and its fittings inside the same subtotal group.
            If GroupPipeFit = True Then
                'see if the pipe object has fitting losses before adding the subrow
                CurrentSubtotalLevelScenarioObjIndex =
                    MSPipeOutput.CurrentScenarioObjIndex(ItemIndx)
                ' AddnlLossExist is given the object's index in the current scenario, not the
                ' output item index, so the check uses the current scenario's pipe data.
                If Pipe_Mod.AddnlLossExist(CurrentSubtotalLevelScenarioObjIndex) Then
                    'if it does have losses then add a row for this level with same tag as pipe
                    ptr = ptr + 1
                    ObjectType(ptr) = ComponentData.objtypesEnum.objtypeLoss    'this is the row for the pipe's fittings
                    ObjectItemIndx(ptr) = ItemIndx
                    ObjectColIndx(ptr) = CurrentSubtotalLevel 'for fittings losses
                End If
            End If
        Next ItemIndx

        ' Junction rows follow the pipes. The first junction always opens a new level, so
        ' junctions never share a subtotal group with the last pipe group. Later junctions
        ' increment the level only on a tag change.
        For ItemIndx = 1 To MSJctOutput.NumItems
            ptr = ptr + 1
            ObjectType(ptr) = ComponentData.objtypesEnum.objtypeJct
            ObjectItemIndx(ptr) = ItemIndx
            If ItemIndx > 1 Then
                If MSJctOutput.ObjTag(ObjectItemIndx(ptr)) <> MSJctOutput.ObjTag(ObjectItemIndx(ptr - 1)) Then
                    'not consec junctions so increment level count
                    CurrentSubtotalLevel = CurrentSubtotalLevel + 1
                End If
            Else
                ' For example, after pipe levels 1 and 2, junction tags C, C, D get levels 3, 3,
                ' 4.
                CurrentSubtotalLevel = CurrentSubtotalLevel + 1
            End If
            ObjectColIndx(ptr) = CurrentSubtotalLevel
        Next ItemIndx


        'if fittings are not grouped with their pipes then add the fittings rows after all objects
        If GroupPipeFit = False Then
            ' In ungrouped mode no loss rows have been inserted yet, so slots 1..NumItems hold
            ' exactly the pipe rows in order. ObjectItemIndx(ItemIndx) therefore equals ItemIndx
            ' here.
            For ItemIndx = 1 To MSPipeOutput.NumItems
                CurrentSubtotalLevelScenarioObjIndex =
                    MSPipeOutput.CurrentScenarioObjIndex(ObjectItemIndx(ItemIndx))
                If Pipe_Mod.AddnlLossExist(CurrentSubtotalLevelScenarioObjIndex) Then
                    ptr = ptr + 1
                    ObjectType(ptr) = ComponentData.objtypesEnum.objtypeLoss    'this is the row for the pipe's fittings
                    ObjectItemIndx(ptr) = ItemIndx
                    ' Consecutive trailing loss rows stay in one level while their pipes share a
                    ' tag. The first trailing loss row follows a junction or pipe row instead.
                    If ObjectType(ptr - 1) = ComponentData.objtypesEnum.objtypeLoss Then
                        If MSPipeOutput.ObjTag(ObjectItemIndx(ptr)) <> MSPipeOutput.ObjTag(ObjectItemIndx(ptr - 1)) Then
                            'not consec pipes so increment level count
                            CurrentSubtotalLevel = CurrentSubtotalLevel + 1
                        End If
                    Else
                        ' The first trailing loss row always opens a new level, which keeps the
                        ' trailing loss rows apart from the junction group.
                        CurrentSubtotalLevel = CurrentSubtotalLevel + 1
                    End If
                    ObjectColIndx(ptr) = CurrentSubtotalLevel 'for fittings losses
                End If
            Next
        End If

        If ptr = 0 Then
            With FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With
            Exit Sub
        End If

        ' One grid column per parameter in OutputData.DisplayOrderCostReport, in display order.
        ' Each parameter array is 1-based to match. The count can be zero, which leaves only the
        ' fixed label column.
        NumCostParams = OutputData.NumCostReportParamsUsed
        ReDim ObjParamListed(NumCostParams)
        ReDim OptType(NumCostParams)
        ReDim ColCellText(NumCostParams)
        ReDim UserUnits(NumCostParams)

        'ensure user units have been set
        UnitsStr = CostSettings.UserCostUnits
        ' If no user cost units are set, SetUserCostReportUnits fills them in before the value is
        ' read again. Every column then uses the same units string.
        If Not CommonStrings.UnitsExist(UnitsStr) Then
            SetUserCostReportUnits()
            UnitsStr = CostSettings.UserCostUnits
        End If

        'could be zero if all cost commands deleted from report
        For ItemIndx = 1 To NumCostParams
            ' Records which grid column each parameter landed in, so other code can map a column
            ' back to its parameter.
            ObjParamListed(ItemIndx) = OutputData.DisplayOrderCostReport(ItemIndx).ParamID
            UserUnits(ItemIndx) = UnitsStr
            OutputData.DisplayOrderCostReport(ItemIndx).GridColumn = ItemIndx
            ' Only the basic cost IDs (10, 11, 13, 15) and the engineering IDs (20–23) get a cost
            ' type for GetObjCostValue. Type, name, subtotal and total columns get 0 and compute
            ' their own text.
            Select Case ObjParamListed(ItemIndx)
                Case 10
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                Case 11
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                Case 13
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                Case 15
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation
                Case 20
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume
                Case 21
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface
                Case 22
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight
                Case 23
                    OptType(ItemIndx) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                Case Else
                    OptType(ItemIndx) = 0 'signifies no show
            End Select
        Next ItemIndx

        With FORMOutput.GRD_CostReport
            .Visible = False
            .Clear()
            'the following is one row for the column headers
            .Rows = 1

            'Make "Object Type" col fixed.
            FixedCols = 1
            ' Column 0 is the fixed column holding the row label. Parameter columns occupy grid
            ' columns 1..NumCostParams, matching the GridColumn values stored above.
            .FixedCols = FixedCols
            .Cols = NumCostParams + FixedCols
            ' Reset to 0, which no real level uses, so the first row actually added always starts
            ' a subtotal group.
            CurrentSubtotalLevel = 0
            .InitRENVEVIAGrid(FORMOutput.Name, True)
            ' Builds one tab-separated line per row. The label is followed by one field per
            ' parameter, and AddItem spreads the fields across the columns.
            For RowIndx = 1 To ptr
                If ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypePipe Or ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypeLoss Then
                    If ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypePipe Then
                        CellText = PadSpace & "P" & MSPipeOutput.DispText(ObjectItemIndx(RowIndx))
                    ElseIf ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypeLoss Then
                        CellText = PadSpace & "P" & MSPipeOutput.DispText(ObjectItemIndx(RowIndx)) & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") & ")"
                        ' The loss label is split at the first space of the pipe's display text.
                        ' The translated "Losses" in parentheses goes there, followed by the text
                        ' CommonStrings.RightX returns. Without a space, the translated word is
                        ' appended at the end.
                        SpaceIndx = MSPipeOutput.DispText(ObjectItemIndx(RowIndx)).IndexOf(" ")
                        If SpaceIndx >= 0 Then
                            CellText = PadSpace & "P" & MSPipeOutput.DispText(ObjectItemIndx(RowIndx)).Substring(0, (SpaceIndx + 1))

                            'translate the "losses" part since it could be in a different language than English
                            CellText = CellText &
                                "(" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") & ") "


                            CellText = CellText & CommonStrings.RightX(MSPipeOutput.DispText(ObjectItemIndx(RowIndx)), SpaceIndx + 1)
                        Else
                            CellText = PadSpace & "P" & MSPipeOutput.DispText(ObjectItemIndx(RowIndx)) & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") & ")"
                        End If
                    End If
                    RowTotal = 0
                    ' Passing the row kind (pipe or loss) as the last GetObjCostValue argument is
                    ' what separates a pipe's own costs from its fittings' costs. Both row kinds
                    ' use the same pipe index.
                    PCost = ObjectType(RowIndx)
                    CurrentSubtotalLevelScenarioObjIndex =
                        MSPipeOutput.CurrentScenarioObjIndex(ObjectItemIndx(RowIndx))
                    ' Finds which scenario output this item came from. That index selects the
                    ' transfer file used for cost lookups (TempI) and the row color used below.
                    MSTempOutIndx = MSPipeOutput.MSOutScenIndex(ObjectItemIndx(RowIndx))
                    TempI = MSOutputTransFileIndex(MSTempOutIndx)
                    ' Default-property lookup giving the pipe's index within its own scenario's
                    ' output. This index, not the report item index, is what GetObjCostValue
                    ' expects.
                    PipeIndx = MSPipeOutput(ObjectItemIndx(RowIndx))
                    ' Names come from PipeObj or JctObj at the current-scenario object index. Rows
                    ' from other scenarios show the special N/A text instead of a name.
                    If MSPipeOutput.ScenIndex(ObjectItemIndx(RowIndx)) = ScenarioMgr.CurrentNumber Then
                        IsCurrentScenario = True
                    Else
                        IsCurrentScenario = False
                    End If
                    For ColIndx = 1 To NumCostParams
                        Select Case ObjParamListed(ColIndx)
                            Case 1
                                CellValue = 0
                                If ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypePipe Then
                                    ColCellText(ColIndx) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
                                ElseIf ObjectType(RowIndx) = ComponentData.objtypesEnum.objtypeLoss Then
                                    ColCellText(ColIndx) = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Fitting", "", "", "", "", "", "")
                                End If
                            Case 2
                                CellValue = 0
                                If IsCurrentScenario Then
                                    ColCellText(ColIndx) = PipeObj(CurrentSubtotalLevelScenarioObjIndex).Name
                                Else
                                    ColCellText(ColIndx) = Common_Mod.GetSpecialOutputTextNA()
                                End If
                            Case 3, 4, 5, 6, 7, 8, 9, 14, 18, 19
                                'nothing shown for these columns
                            Case 10, 11, 13
                                ' For pipe rows, material, installation and maintenance are looked
                                ' up and converted by multiplying with the US-dollar factor. For
                                ' example, a factor of 0.9 on 1000 gives 900 before formatting.
                                CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypePipe, PipeIndx, OptType(ColIndx), PCost)
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * CellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                            Case 12
                                ' The non-recurring subtotal sums only the material (10) and
                                ' installation (11) columns that are actually in the report. For
                                ' example, 100 + 50 = 150 before conversion. CellValue keeps the
                                ' unconverted sum for RowTotal.
                                TotCellValue = 0
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 10, 11
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypePipe, PipeIndx, OptType(ItemCtr), PCost)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            ' Operation cost is always shown as zero for pipe and loss rows.
                            Case 15
                                CellValue = 0
                                ConvCellValue = 0
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                            ' For pipe rows, the recurring subtotal sums only the maintenance (13)
                            ' column.
                            Case 16
                                TotCellValue = 0
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 13
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypePipe, PipeIndx, OptType(ItemCtr), PCost)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            ' For pipe rows, the total sums columns 10, 11 and 13 when they are
                            ' present. Like the subtotals, it only counts columns included in the
                            ' report.
                            Case 17
                                TotCellValue = 0
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 10, 11, 13
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypePipe, PipeIndx, OptType(ItemCtr), PCost)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            ' Engineering quantities (flow volume, inner surface, pipe and fluid
                            ' weight) are converted through ConvertEngCostValue with the cost
                            ' type, rather than the plain US-dollar factor.
                            Case 20, 21, 22, 23
                                CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypePipe, PipeIndx, OptType(ColIndx), PCost)
                                ConvCellValue = Optimization_Mod.ConvertEngCostValue(OptType(ColIndx), CellValue, UserUnits(ColIndx))
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                        End Select
                        ' Every parameter adds one tab field, so the columns stay aligned even for
                        ' parameters that add no value of their own.
                        CellText = CellText & vbTab & ColCellText(ColIndx)
                        ' RowTotal mixes unconverted costs, subtotals and engineering values. It
                        ' is only used below to decide whether a row is all zeros.
                        RowTotal = RowTotal + CellValue
                    Next ColIndx
                Else
                    ' Junction rows follow the same steps as pipe rows. Costs are fetched with
                    ' objtypeJct and the junction's scenario-output index, with objtypePipe as the
                    ' final argument.
                    CellText = PadSpace & "J" & MSJctOutput.DispText(ObjectItemIndx(RowIndx))
                    RowTotal = 0
                    CurrentSubtotalLevelScenarioObjIndex =
                        MSJctOutput.CurrentScenarioObjIndex(ObjectItemIndx(RowIndx))

                    MSTempOutIndx = MSJctOutput.MSOutScenIndex(ObjectItemIndx(RowIndx))
                    TempI = MSOutputTransFileIndex(MSTempOutIndx)
                    JctIndx = MSJctOutput(ObjectItemIndx(RowIndx))
                    If MSJctOutput.ScenIndex(ObjectItemIndx(RowIndx)) = ScenarioMgr.CurrentNumber Then
                        IsCurrentScenario = True
                    Else
                        IsCurrentScenario = False
                    End If
                    For ColIndx = 1 To NumCostParams
                        Select Case ObjParamListed(ColIndx)
                            Case 1
                                CellValue = 0
                                ' The type column shows the translated junction type read from
                                ' JctObj at the current-scenario index. This happens for every
                                ' scenario, unlike the name column.
                                ColCellText(ColIndx) = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JctObj(CurrentSubtotalLevelScenarioObjIndex).JctType), "", "", "", "", "", "")
                            Case 2
                                CellValue = 0
                                If IsCurrentScenario Then
                                    ColCellText(ColIndx) = JctObj(CurrentSubtotalLevelScenarioObjIndex).Name
                                Else
                                    ColCellText(ColIndx) = Common_Mod.GetSpecialOutputTextNA()
                                End If
                            Case 3, 4, 5, 6, 7, 8, 9, 14, 18, 19
                                'nothing shown for these columns
                            Case 10, 11, 13, 15
                                ' Unlike pipes, junctions take operation cost (15) from the lookup
                                ' as well.
                                CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypeJct, JctIndx, OptType(ColIndx), ComponentData.objtypesEnum.objtypePipe)
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * CellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                            Case 12
                                TotCellValue = 0
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 10, 11
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypeJct, JctIndx, OptType(ItemCtr), ComponentData.objtypesEnum.objtypePipe)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            Case 16
                                TotCellValue = 0
                                ' For junctions, the recurring subtotal covers maintenance and
                                ' operation (13, 15), and the total below covers 10, 11, 13 and
                                ' 15.
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 13, 15
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypeJct, JctIndx, OptType(ItemCtr), ComponentData.objtypesEnum.objtypePipe)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            Case 17
                                TotCellValue = 0
                                For ItemCtr = 1 To NumCostParams
                                    Select Case ObjParamListed(ItemCtr)
                                        Case 10, 11, 13, 15
                                            CellValue = GetObjCostValue(TempI, ComponentData.objtypesEnum.objtypeJct, JctIndx, OptType(ItemCtr), ComponentData.objtypesEnum.objtypePipe)
                                        Case Else
                                            CellValue = 0
                                    End Select
                                    TotCellValue = TotCellValue + CellValue
                                Next
                                ConvCellValue = Units_Mod.Convert_From_USDollars(UserUnits(ColIndx)) * TotCellValue
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                                CellValue = TotCellValue
                            ' Engineering quantities are shown as zero for junction rows.
                            Case 20, 21, 22, 23
                                CellValue = 0
                                ConvCellValue = 0
                                ColCellText(ColIndx) = CommonStrings.FormatCostValue(ConvCellValue, UnitStyle, -1, TempFormatS)
                        End Select
                        CellText = CellText & vbTab & ColCellText(ColIndx)
                        RowTotal = RowTotal + CellValue
                    Next ColIndx

                End If
                'fill in row with ID, flag, and cost data
                If Not SubTotalsOnly Then
                    ' Rows are added only when subtotals-only is off. A row is then skipped only
                    ' when SkipZeros is on and RowTotal is not positive, so with SubTotalsOnly set
                    ' the grid keeps only its header row.
                    If (RowTotal > 0) Or Not SkipZeros Then
                        ' Each new row is at .Rows - 1. Its cells are colored with the color of
                        ' the scenario the row came from.
                        .AddItem(CellText)
                        .InitCellDataStructForRow(.Rows - 1)
                        ColColor = MSOutputScenarioColor(MSTempOutIndx)
                        CommonControls.SetGridCellColor(FORMOutput.GRD_CostReport, ColColor, .Rows - 1, 1, .Rows - 1, .Cols - 1)
                        'the subtotal changes if current level does not equal previous level otherwise don't have a subtotal
                        AddRow = (ObjectColIndx(RowIndx) <> CurrentSubtotalLevel)
                        ' The first shown row of each level is flagged as a subtotal row, with an
                        ' outline bar and a top border. CurrentSubtotalLevel follows only rows
                        ' actually added, so a skipped row never opens or closes a group.
                        If AddRow Then
                            .OutlineCol = 0
                            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                            .IsSubtotal(.Rows - 1) = True
                            .Row = .Rows - 1
                            .RowSel = .Rows - 1
                            .Col = 0
                            .ColSel = .Cols - 1
                            .DrawTopBorder(.Rows - 1, 0, .Rows - 1, .Cols - 1, 1)
                        Else
                            .IsSubtotal(.Rows - 1) = False
                        End If
                        CurrentSubtotalLevel = ObjectColIndx(RowIndx)
                    End If
                End If
            Next RowIndx
        End With

        With FORMOutput.GRD_CostReport
            'for row 0 for each column enter the parameter type string
            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Table Units", "", "", "", "", "", "") & ":" & vbCrLf & UnitsStr
            ' A non-zero UnitStyle adds its style text in parentheses after the units in the
            ' column 0 header.
            If UnitStyle <> 0 Then
                CellText = CellText & " (" & Units_Mod.GetUnitStyleText(UnitStyle) & ")"
            End If

            ' FixedCols - 1 is column 0, the label column, whose header carries the table's units.
            .TextMatrix(0, FixedCols - 1) = CellText

            CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

            ' Column 0 data rows are left-aligned only when at least one data row was added below
            ' the header.
            If .Rows > 1 Then
                CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, -1)
            End If

            ' Header text for each parameter is written to grid column ColIndx + FixedCols - 1.
            ' That matches where the tab fields of each data row landed.
            For ColIndx = 1 To NumCostParams

                Select Case ObjParamListed(ColIndx)
                    Case 1
                        .TextMatrix(0, ColIndx + FixedCols - 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type", "", "", "", "", "", "")
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 2
                        .TextMatrix(0, ColIndx + FixedCols - 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Name", "", "", "", "", "", "")
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 3, 4, 5, 6, 7, 8, 9, 14, 18, 19
                        'nothing
                    Case 10, 11, 13, 15, 20, 21, 22, 23
                        ' Unwrapped headers translate the full cost type name looked up by ID.
                        ' Wrapped headers split GetObjectiveCostTypeName in two, translate the
                        ' first part, and append the second part on a new line as returned.
                        If OutputData.WrapHeaders = False Then
                            CellText =
                                LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, Optimization_Mod.GetObjectiveCostTypeNameFromID(OptType(ColIndx), False), "", "", "", "", "", "")
                        Else
                            'allow headings on two lines
                            CommonStrings.SplitTextInTwo(Optimization_Mod.GetObjectiveCostTypeName(OptType(ColIndx), False), LineLead, ColHeaderS)
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, LineLead, "", "", "", "", "", "")
                            If Not String.IsNullOrEmpty(ColHeaderS) Then
                                CellText = CellText & vbCrLf & ColHeaderS
                            End If
                        End If
                        .TextMatrix(0, ColIndx + FixedCols - 1) = CellText
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    ' Subtotal and total headers use fixed translated phrases. Wrapping only moves
                    ' "Sub Total" onto a second line.
                    Case 12
                        If OutputData.WrapHeaders = False Then
                            'single line with subtotal
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Non-Recurring", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        Else
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Non-Recurring", "", "", "", "", "", "") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, ColIndx + FixedCols - 1) = CellText
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 16
                        If OutputData.WrapHeaders = False Then
                            'single line with subtotal
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Recurring", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        Else
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Recurring", "", "", "", "", "", "") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, ColIndx + FixedCols - 1) = CellText
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 17
                        'total for all columns
                        If OutputData.WrapHeaders = False Then
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL", "", "", "", "", "", "")
                        Else
                            CellText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, ColIndx + FixedCols - 1) = CellText
                        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColIndx + FixedCols - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                End Select
            Next
            ' Columns are sized after both data and headers are in place, so wrapped two-line
            ' headers are measured too.
            .AutoSizeCols()

            ' Row and Col are set to -1, and the view is scrolled to the first non-fixed row and
            ' column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With
    End Sub



End Module
