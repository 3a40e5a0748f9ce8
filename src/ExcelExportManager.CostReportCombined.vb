' Writes a combined cost report onto an Excel worksheet. Pipes, junctions and, unless pipe costs
' are grouped, additional losses each get a block, and junctions get one block per junction type
' that is in use. For each block a pre-pass over the model objects feeds the running model totals
' and the per-parameter totals, and sorts items into shown, excluded or subtotal-only sets. Then,
' for each cost-term column, it writes headers, units, one row per shown item, an unshown-items
' row and a subtotal row. RowCount grows across all blocks so each block starts below the previous
' one, while ItemPrevious and HeadOffset track the extra loss rows placed under grouped pipes.
' After the last block, the grand totals and per-parameter total rows are written just below the
' header and unit rows at the start cell.
Option Strict Off
Option Explicit On

Imports AFT.RTUtils.CSharp
Imports System.IO
Imports System.Numerics
Imports Microsoft.Office.Interop
Imports Path = System.IO.Path
Partial Friend Class ExcelExportManager

   ''' <summary>
   ''' ExportItem supplies StartCell, ExportType, ParameterID, UnitFamily, Units and the
   ''' ExcelHeader, ExcelUnits and ExcelComments switches. ExportItemRow is only passed on to
   ''' CheckForCellData and ProcessComments. Most cell writes are preceded by CheckForCellData with
   ''' a WhatDataIsOverwritten category of Header, Units or Data.
   ''' </summary>
   Private Sub ProcessExcelExportItemCostReportCombined(ByRef ExcelWorksheet As Excel.Worksheet, ExportItem As ExcelExportItem, ExportItemRow As Integer)
      Dim ObjectType As objtypesEnum
      ' Starts at 1 so that the pipe and additional-loss groups run their block loop once. The
      ' junction group replaces it with the number of junction types in use.
      Dim JctTypeCount As Integer = 1
      Dim ParameterString As String
      Dim SingleCost As Single
      Dim SingleCostPercentDifference As Single
      Dim UnshownCostString As String, UnshownLossString As String
      Dim TextValueString As String
      Dim TextLossString As String
      Dim ConvFactor As Single
      Dim ItemPrevious As Integer
      Dim MinStartingRow As Integer
      ' Is 0 here and is set to 0 again when ExcelUnits is on, so it adds nothing to any column
      ' position.
      Dim ExcelUnitsOffset As Integer = 0
      ' Falls back to the cost units set by Optimization_Mod.SetUserCostReportUnits when
      ' CommonStrings.UnitsExist rejects the stored value.
      Dim CostUnitString As String 'user defined cost units, without a unit style part added to it.
      ' Stays False in this method, so the row reserved for the not-optimized total is added for
      ' every block once that running total is positive.
      Dim CheckUnitLabel As Boolean = False
      ' Becomes True the first time a row is reserved for the optimized unshown total, so later
      ' blocks do not reserve that row again.
      Dim KeepPcntCostDifference As Boolean = False
      Dim PartUnshownCost As Single = 0.0!
      Dim PartUnshownLoss As Single
      Dim PartShownCost As Single = 0.0!
      Dim RowCount As Integer = 0
      Dim ColumnCount As Integer
      Dim CostRowCount As Integer
      ' HeadDiff becomes 1 when unit rows are exported. It shifts every data and subtotal row down
      ' by one.
      Dim HeadDiff As Integer = 0
      ' Holds the number of loss rows inserted under grouped pipes. Blocks after the pipe block
      ' shift their rows down by this amount.
      Dim HeadOffset As Integer = 0
      Dim SingleCostColumn As Single
      Dim UnshownTotalCost As Single
      Dim UnshownRowCount As Integer, UnshownColumnCount As Integer
      Dim FirstRowNum As Integer, FirstColumnNum As Integer
      Dim ObjectDictionary As SortedList(Of Integer, Integer)
      Dim ExcludedItemsDictionary As SortedList(Of Integer, Integer)
      Dim ShownOptDictionary As SortedList(Of Integer, Integer)
      Dim SubtotalDictionary As SortedList(Of Integer, Integer)
      Dim UnshownItemsDictionary As SortedList(Of Integer, Integer)
      Dim CheckParameter As Boolean
      Dim PreviousStartCell As String, ItemString As String
      Dim ParamIDList As New List(Of Integer)
      Dim ParamUnitList As New List(Of String)
      Dim ParamUnitIDList As New List(Of Integer)
      Dim BaseUnitString As String
      Dim LangString As String
      Dim JctTypeID As Integer
      Dim CurrentItemNum As Integer
      Dim IsTextOnly As Boolean
      Dim CostObjUnitIsCurrencyFamily As Boolean = False
      Dim CostObjUnitIsCostPerVolumeFamily As Boolean = False
      ' Number-format strings built from the decimal settings. Per-item cells use the items
      ' format; subtotal and grand total cells use the subtotal format.
      Dim CostTermsNumDecimal As String = CommonStrings.BuildFormatString(ComponentData.OutputData.ItemsNumDecimal)
      Dim SubTotalNumDecimal As String = CommonStrings.BuildFormatString(ComponentData.OutputData.SubtotalNumDecimal)
      ' Maps each junction type name to its integer type, sorted by name, for every type that has
      ' at least one junction. Its index order sets the order of the junction blocks.
      Dim UniqueCostTermsNameList As New SortedList(Of String, Integer)
      ' Keyed by parameter ID. Each list sums the positive value of that term for every object of
      ' every group, whether or not the object is shown. The two unshown lists split the same
      ' amounts by optimization level.
      Dim ItemShownCostTotalList As New SortedList(Of Integer, Single)
      Dim ItemUnshownOptCostTotalList As New SortedList(Of Integer, Single)
      Dim ItemUnshownNotOptCostTotalList As New SortedList(Of Integer, Single)

      ' Model-wide totals: the shown total sums the ID 17 value of every object. The two unshown
      ' totals collect the amount by which that value exceeds the sum of the listed terms, split
      ' by optimization level.
      Dim RunningShownCostTotal As Single = 0.0!
      Dim RunningUnshownOptCostTotal As Single = 0.0!
      Dim RunningUnshownNotOptCostTotal As Single = 0.0!

      Dim IsCostPerVol As Boolean
      Dim UnshownString As String

      Dim ExcelHeadOffset As Integer = 0
      Dim ExcelHeadDiff As Integer = 0
      Dim CostTypeBase As Integer
      Dim CostToEnglishMultiplier As Integer
      Dim CountOfGroupedObjectTypes As Integer = 0
      ' With grouped pipe costs only two groups run, and additional losses are folded into each
      ' pipe's figures and rows instead of forming a third block.
      Dim IsAPipeParameterList As Boolean = ComponentData.OutputData.GroupPipeCosts <> 0
      If IsAPipeParameterList = True Then
         CountOfGroupedObjectTypes = 2
      Else
         CountOfGroupedObjectTypes = 3
      End If
      For GroupLoopNum As Integer = 1 To CountOfGroupedObjectTypes
         Select Case GroupLoopNum
            Case 1
               ObjectType = objtypesEnum.objtypeCostReportPipes
            Case 2
               ObjectType = objtypesEnum.objtypeCostReportJcts
            Case 3
               ObjectType = objtypesEnum.objtypeAddLoss
         End Select
         ' Holds the additional-loss value of a term for the current pipe. It is reset to NaN for
         ' each group and set only when a loss value is fetched.
         SingleCostPercentDifference = Single.NaN
         ObjectDictionary = New SortedList(Of Integer, Integer)
         ParamIDList.Clear()
         ParamUnitIDList.Clear()
         ParamUnitList.Clear()
         ' These two values are passed unchanged to every GetCostValueForExcel call in this
         ' method.
         CostTypeBase = 1
         CostToEnglishMultiplier = 0

         ' Export type 1 reports the single parameter chosen on the export item. Type 3 takes the
         ' cost report's output parameter list for the group. Any other type leaves the dictionary
         ' empty and the lists cleared.
         Select Case ExportItem.ExportType
            Case 1
               ObjectDictionary = FileIO_Mod.GetSortedTagIndexList(ObjectType)
               ParamIDList.Add(ExportItem.ParameterID)
               ParamUnitIDList.Add(ExportItem.UnitFamily)
               ParamUnitList.Add(ExportItem.Units)
            Case 3 'use Cost Report Items
               ObjectDictionary = FileIO_Mod.GetSortedTagIndexList(ObjectType)
               FileIO_Mod.GetListOfOutputParams(ObjectType, ParamIDList, ParamUnitIDList, ParamUnitList, 0)
         End Select
         ' Runs only for the junction group. Each type index is added at most once, on the first
         ' junction found with that type, then the block count is set to the number of distinct
         ' types.
         If GroupLoopNum = 2 Then

            Dim TypeArray() As String = Nothing
            Dim TypeArrayIntegerRepresentation() As Integer = Nothing
            Dim isUsed As Boolean = True
            Dim isUsedASubtotal As Boolean = True
            Dim isAVariable As Boolean = True
            Junction_Mod.FillJctTypeArray(JctTypeCount, TypeArray, TypeArrayIntegerRepresentation, isUsed, isUsedASubtotal, isAVariable)
            For JctTypeIndex As Integer = 1 To JctTypeCount
               For ItemIndex As Integer = 0 To ObjectDictionary.Keys.Count - 1
                  ' Junctions are matched by their JctType against the integer form of each type
                  ' entry. The type arrays are read from index 1, as the loop bounds require.
                  If JctObj(ObjectDictionary.Values(ItemIndex)).JctType = TypeArrayIntegerRepresentation(JctTypeIndex) Then
                     UniqueCostTermsNameList.Add(TypeArray(JctTypeIndex), TypeArrayIntegerRepresentation(JctTypeIndex))
                     Exit For
                  End If
               Next
            Next
            JctTypeCount = UniqueCostTermsNameList.Count
         Else
            JctTypeCount = 1
         End If

         ' Each pass writes one block. For pipes and additional losses there is a single pass; for
         ' junctions each pass takes the next type in name order from UniqueCostTermsNameList.
         For JctTypeCounter As Integer = 0 To JctTypeCount - 1
            ShownOptDictionary = New SortedList(Of Integer, Integer)(ObjectDictionary)
            ExcludedItemsDictionary = New SortedList(Of Integer, Integer)
            SubtotalDictionary = New SortedList(Of Integer, Integer)
            Select Case ObjectType
               Case objtypesEnum.objtypeCostReportPipes, objtypesEnum.objtypeAddLoss
                  ' Refilled below with only the items that pass the zero-cost and visibility
                  ' filters.
                  ShownOptDictionary.Clear()
                  For PipeCounter As Integer = 0 To ObjectDictionary.Count - 1
                     SingleCost = 0.0!
                     ' SingleCostColumn takes the ID 17 value and SingleCost sums the listed
                     ' terms. Their difference is the part of the item's cost not covered by the
                     ' reported columns.
                     SingleCostColumn = GetCostValueForExcel(17, ObjectType,
                                              ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                              CostTypeBase, CostToEnglishMultiplier)
                     For ParameterCounter As Integer = 0 To ParamIDList.Count - 1
                        SingleCost += GetCostValueForExcel(ParamIDList(ParameterCounter), ObjectType,
                                              ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                              CostTypeBase, CostToEnglishMultiplier)
                        'just add loss now
                        If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                           SingleCost += GetCostValueForExcel(ParamIDList(ParameterCounter), objtypesEnum.objtypeAddLoss,
                                                 ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                                 CostTypeBase, CostToEnglishMultiplier)
                        End If
                        ' Ensures each parameter has a zero entry in all three total lists before
                        ' any amount is added, so the indexer updates below never meet a missing
                        ' key.
                        If Not ItemShownCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                           ItemShownCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                        End If
                        If Not ItemUnshownOptCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                           ItemUnshownOptCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                        End If
                        If Not ItemUnshownNotOptCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                           ItemUnshownNotOptCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                        End If
                        Dim UnshowndiameterCost As Single = GetCostValueForExcel(ParamIDList(ParameterCounter), ObjectType,
                                                               ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                                               CostTypeBase, CostToEnglishMultiplier)
                        'just add loss now
                        If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                           UnshowndiameterCost += GetCostValueForExcel(ParamIDList(ParameterCounter), objtypesEnum.objtypeAddLoss,
                                                               ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                                               CostTypeBase, CostToEnglishMultiplier)
                        End If
                        ' Only positive term values are counted. OptimizeFlag of 3 or more sends
                        ' the amount to the optimized list, anything lower to the not-optimized
                        ' list.
                        If UnshowndiameterCost > 0.0 Then
                           ItemShownCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                           If PipeObj(ObjectDictionary.Values(PipeCounter)).OptimizeFlag >= 3 Then
                              ItemUnshownOptCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                           Else
                              ItemUnshownNotOptCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                           End If
                        End If
                     Next ParameterCounter
                     'just add loss now
                     If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                        SingleCostColumn += GetCostValueForExcel(17, objtypesEnum.objtypeAddLoss,
                                                 ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter),
                                                 CostTypeBase, CostToEnglishMultiplier)
                     End If
                     ' Example: an ID 17 value of 1000 and listed terms summing to 800 leave 200.
                     ' That 200 goes to the optimized or not-optimized running total according to
                     ' OptimizeFlag; a zero or negative remainder is dropped.
                     PartUnshownLoss = SingleCostColumn - SingleCost
                     RunningShownCostTotal += SingleCostColumn
                     If PartUnshownLoss > 0.0 Then
                        If PipeObj(ObjectDictionary.Values(PipeCounter)).OptimizeFlag < 3 Then  'not optimized
                           RunningUnshownNotOptCostTotal += PartUnshownLoss
                        Else
                           RunningUnshownOptCostTotal += PartUnshownLoss
                        End If
                     End If
                     'Dont create string if zero costs are being hidden
                     If Not ((SingleCost = 0) And ComponentData.OutputData.DontShowZeroCost) Then
                        ' And binds tighter than Or, so an item is excluded when ShowOptOnly is on
                        ' and it is not optimized, or whenever ShowInOutput is false. Excluded
                        ' pipes feed the unshown row of the block.
                        If ComponentData.OutputData.ShowOptOnly And (PipeObj(ObjectDictionary.Values(PipeCounter)).OptimizeFlag < 3) Or Not PipeObj(ObjectDictionary.Values(PipeCounter)).ShowInOutput Then
                           ExcludedItemsDictionary.Add(ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter))
                        Else
                           ShownOptDictionary.Add(ObjectDictionary.Keys(PipeCounter), ObjectDictionary.Values(PipeCounter))
                        End If
                     End If
                  Next PipeCounter
               Case objtypesEnum.objtypeCostReportJcts
                  ' The localized junction type name labels this block's subtotal and unshown
                  ' rows, and JctTypeID limits the pass to junctions of that type.
                  LangString = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, UniqueCostTermsNameList.Keys(JctTypeCounter).ToString, "", "", "", "", "", "")
                  JctTypeID = UniqueCostTermsNameList.Values(JctTypeCounter)

                  ShownOptDictionary.Clear()
                  For JctCounter As Integer = 0 To ObjectDictionary.Count - 1
                     ' Only junctions of the current type are processed, so each junction's
                     ' amounts reach the totals exactly once across all type blocks.
                     If JctObj(ObjectDictionary.Values(JctCounter)).JctType = JctTypeID Then
                        Dim ShownSingleCost As Single = 0.0!
                        SingleCostColumn = GetCostValueForExcel(17, ObjectType,
                                                 ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter),
                                                 CostTypeBase, CostToEnglishMultiplier)
                        For ParameterCounter As Integer = 0 To ParamIDList.Count - 1
                           ShownSingleCost += GetCostValueForExcel(ParamIDList(ParameterCounter), ObjectType,
                                                 ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter),
                                                 CostTypeBase, CostToEnglishMultiplier)
                           If Not ItemShownCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                              ItemShownCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                           End If
                           If Not ItemUnshownOptCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                              ItemUnshownOptCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                           End If
                           If Not ItemUnshownNotOptCostTotalList.ContainsKey(ParamIDList(ParameterCounter)) Then
                              ItemUnshownNotOptCostTotalList.Add(ParamIDList(ParameterCounter), 0)
                           End If
                           Dim UnshowndiameterCost As Single = GetCostValueForExcel(ParamIDList(ParameterCounter), ObjectType,
                                                                                     ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter),
                                                                                     CostTypeBase, CostToEnglishMultiplier)
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              UnshowndiameterCost += GetCostValueForExcel(ParamIDList(ParameterCounter), objtypesEnum.objtypeAddLoss,
                                                                                     ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter),
                                                                                     CostTypeBase, CostToEnglishMultiplier)
                           End If
                           If UnshowndiameterCost > 0.0 Then
                              ItemShownCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                              If JctObj(ObjectDictionary.Values(JctCounter)).JctOptimizationLevel >= 3 Then
                                 ItemUnshownOptCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                              Else
                                 ItemUnshownNotOptCostTotalList(ParamIDList(ParameterCounter)) += UnshowndiameterCost
                              End If
                           End If
                        Next
                        ' Same remainder rule as for pipes, using JctOptimizationLevel below 3 as
                        ' not optimized.
                        PartUnshownLoss = SingleCostColumn - ShownSingleCost
                        RunningShownCostTotal += SingleCostColumn
                        If PartUnshownLoss > 0.0 Then
                           If JctObj(ObjectDictionary.Values(JctCounter)).JctOptimizationLevel < 3 Then  'not optimized
                              RunningUnshownNotOptCostTotal += PartUnshownLoss
                           Else
                              RunningUnshownOptCostTotal += PartUnshownLoss
                           End If
                        End If
                        'Don't create string if zero costs are being hidden
                        If Not ((ShownSingleCost = 0) And ComponentData.OutputData.DontShowZeroCost) Then
                           ' With And binding tighter than Or, this reads as ShowOptOnly with
                           ' level 3 or more, or matching type with a nonzero level. The type
                           ' always matches inside this branch, so any nonzero level qualifies.
                           ' ShowInOutput then decides between a shown row and the unshown
                           ' subtotal.
                           If ComponentData.OutputData.ShowOptOnly And (JctObj(ObjectDictionary.Values(JctCounter)).JctOptimizationLevel >= 3) Or
                                 (JctObj(ObjectDictionary.Values(JctCounter)).JctType = JctTypeID And CBool(JctObj(ObjectDictionary.Values(JctCounter)).JctOptimizationLevel)) Then
                              If JctObj(ObjectDictionary.Values(JctCounter)).ShowInOutput Then
                                 ShownOptDictionary.Add(ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter))
                              Else
                                 SubtotalDictionary.Add(ObjectDictionary.Keys(JctCounter), ObjectDictionary.Values(JctCounter))
                              End If
                           End If
                        End If
                     End If
                  Next JctCounter
            End Select

            '----------------------------------------------------------Remove zero costs rows--------------------------------
            'Don't create string if zero costs are being hidden.
            Dim CostTermsCheck = True
            ' Values are written for a block only when it has at least one item to show or to
            ' collect into its unshown row. Junctions use the subtotal set for this test, and the
            ' other groups use the excluded set.
            If (ObjectType = objtypesEnum.objtypeCostReportJcts) Then  'JCT
               If ShownOptDictionary.Count = 0 And SubtotalDictionary.Count = 0 Then
                  CostTermsCheck = False
               End If
            Else
               If ShownOptDictionary.Count = 0 And ExcludedItemsDictionary.Count = 0 Then
                  CostTermsCheck = False
               End If
            End If
            '----------------------------------------------------------------------------------------------------------------
            ItemString = ""
            ItemPrevious = 0
            ' Re-reads the start cell on every pass, so FirstRowNum always restarts at the start
            ' row and is moved down by the accumulated RowCount below.
            CommonStrings.ConvertExcelCellReferenceToRC(ExportItem.StartCell, FirstRowNum, FirstColumnNum, PreviousStartCell)
            MinStartingRow = FirstRowNum

            'Modifies FirstRow to add space needed for previous objects.
            If ObjectType = objtypesEnum.objtypeCostReportPipes Then

               ' The pipe block reserves 2 rows, or 5 when any pipe is shown, above its data.
               ' Other blocks reserve one row when they have anything to write.
               If ShownOptDictionary.Count = 0 Then
                  RowCount += 2
               Else
                  RowCount += 5
               End If
            Else
               If CostTermsCheck = True Then
                  RowCount += 1
               End If
            End If
            'add rows for subtotals
            If KeepPcntCostDifference = False And RunningUnshownOptCostTotal > 0.0 Then
               RowCount += 1
               KeepPcntCostDifference = True
            End If
            If CheckUnitLabel = False And RunningUnshownNotOptCostTotal > 0.0 Then
               RowCount += 1
            End If
            FirstRowNum += RowCount

            ' ExcelHeadDiff moves data down one row for the header line. ExcelHeadOffset moves
            ' data right one column for the item label column.
            If ExportItem.ExcelHeader Then
               ExcelHeadDiff = 1
               ExcelHeadOffset = 1
            End If
            If ExportItem.ExcelUnits Then
               HeadDiff = 1
               ExcelUnitsOffset = 0
            End If
            If ExportItem.ExcelHeader Then
               'set up the excel object header
               'Loop thru shown pipes & junctions
               Dim dataPlaced As Integer = 0
               ' Writes the label column. The first pass puts the block subtotal label one row
               ' above the first item row, then each shown item gets its label, with an extra loss
               ' label under grouped pipes.
               For Each CurrentItemNum In ShownOptDictionary.Values
                  If (Not ComponentData.OutputData.ShowSubTotalsOnly) Then
                     Select Case ObjectType
                        Case objtypesEnum.objtypeAddLoss
                           ItemString = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number) + " (" + LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") + ")"
                        Case objtypesEnum.objtypeCostReportPipes
                           ItemString = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number)
                        Case Else 'JCT
                           ItemString = "J" + CommonStrings.ToSTR(JctObj(CurrentItemNum).Number)
                     End Select
                  End If
                  If dataPlaced = 0 Then
                     ' Starting at -1 puts the subtotal label on the row just above the first
                     ' item. The row offset matches the subtotal value written after each
                     ' cost-term column.
                     dataPlaced = -1
                     CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum)
                     Select Case ObjectType
                        Case objtypesEnum.objtypeAddLoss
                           ExcelWorksheet.Cells(FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Fitting Loss Subtotal", "", "", "", "", "", "")
                        Case objtypesEnum.objtypeCostReportPipes
                           ExcelWorksheet.Cells(FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Pipe Subtotal", "", "", "", "", "", "")
                        Case objtypesEnum.objtypeCostReportJcts
                           ExcelWorksheet.Cells(FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum).Value2 = LangString + " " + LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Subtotal", "", "", "", "", "", "")
                     End Select
                     dataPlaced += 1
                     ' After the label dataPlaced is 0 again. With subtotals only it is bumped to
                     ' 1, although no item labels follow in that mode.
                     If dataPlaced = 0 AndAlso ComponentData.OutputData.ShowSubTotalsOnly Then
                        dataPlaced += 1
                     End If
                  End If

                  If (Not ComponentData.OutputData.ShowSubTotalsOnly) Then
                     ' Recovers the key stored with this item number. If two keys share the same
                     ' value, IndexOfValue returns the first.
                     Dim CostTermValue As Integer = ShownOptDictionary.Keys(ShownOptDictionary.IndexOfValue(CurrentItemNum))

                     ' Added option to hide zero values
                     SingleCost = GetCostValueForExcel(17, ObjectType,
                                                        CostTermValue, CurrentItemNum,
                                                        CostTypeBase, CostToEnglishMultiplier)

                     ' A label is skipped only when zero costs are hidden and the item's ID 17
                     ' value is zero, and dataPlaced advances only when a label is written.
                     If (Not (ComponentData.OutputData.DontShowZeroCost And SingleCost = 0)) Then
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum)
                        ExcelWorksheet.Cells(FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced + HeadOffset, FirstColumnNum).Value2 = ItemString
                        dataPlaced += 1
                     End If

                     ' Grouped pipes get a second label row for their losses, written only when
                     ' the additional-loss ID 17 value is nonzero or zero costs are shown.
                     If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                        SingleCost = GetCostValueForExcel(17, objtypesEnum.objtypeAddLoss,
                                                        CostTermValue, CurrentItemNum,
                                                        CostTypeBase, CostToEnglishMultiplier)
                        If (Not (ComponentData.OutputData.DontShowZeroCost And SingleCost = 0)) Then
                           CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced, FirstColumnNum)
                           ExcelWorksheet.Cells(FirstRowNum + ExcelHeadDiff + HeadDiff + dataPlaced, FirstColumnNum).Value2 = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number) + " (" + LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") + ")"
                           dataPlaced += 1
                        End If
                     End If
                  End If
               Next CurrentItemNum

               'Puts the cost terms on the top of the header
               If ObjectType = objtypesEnum.objtypeCostReportPipes Then
                  ' Cost-term headings are written only in the pipe block, on the start row, one
                  ' column per term after the label column. Later blocks reuse those columns.
                  For CostTermsListIndex As Integer = 0 To ParamIDList.Count - 1
                     ItemString = GetParameterHeaderNoUnits(ObjectType, ParamIDList(CostTermsListIndex))
                     CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, FirstRowNum - RowCount, FirstColumnNum + ExcelHeadOffset + CostTermsListIndex)
                     ExcelWorksheet.Cells(FirstRowNum - RowCount, FirstColumnNum + ExcelHeadOffset + CostTermsListIndex).Value2 = ItemString
                  Next
                  'add total column
                  If Not ParamIDList.Contains(17) Then
                     ItemString = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL", "", "", "", "", "", "")
                     CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, MinStartingRow, FirstColumnNum + ExcelHeadOffset + ParamIDList.Count)
                     ExcelWorksheet.Cells(MinStartingRow, FirstColumnNum + ExcelHeadOffset + ParamIDList.Count).Value2 = ItemString
                  End If

               End If
            End If

            'Set up excel units
            If ExportItem.ExcelUnits AndAlso ObjectType = objtypesEnum.objtypeCostReportPipes Then
               For CostTermsListIndex As Integer = 0 To ParamIDList.Count - 1
                  BaseUnitString = ParamUnitList(CostTermsListIndex)
                  ' Unit cells are left blank for terms whose unit string is None, N/A or ALL.
                  If BaseUnitString = "None" OrElse BaseUnitString = "N/A" OrElse BaseUnitString = "ALL" Then Continue For
                  CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, FirstRowNum - RowCount + ExcelHeadDiff, FirstColumnNum + ExcelHeadOffset + CostTermsListIndex)
                  ExcelWorksheet.Cells(FirstRowNum - RowCount + ExcelHeadDiff, FirstColumnNum + ExcelHeadOffset + CostTermsListIndex).Value2 = ParamUnitList(CostTermsListIndex)
               Next
               If Not ParamIDList.Contains(17) Then
                  'add the units in the TOTAL column
                  CostUnitString = Optimization_Mod.CostSettings.UserCostUnits
                  If CommonStrings.UnitsExist(CostUnitString) = False Then
                     Optimization_Mod.SetUserCostReportUnits()
                     CostUnitString = Optimization_Mod.CostSettings.UserCostUnits
                  End If
                  BaseUnitString = CostUnitString
                  ' A nonzero UnitStyle appends its text in parentheses to the cost units.
                  If ComponentData.OutputData.UnitStyle Then
                     BaseUnitString = BaseUnitString & " (" & Units_Mod.GetUnitStyleText(ComponentData.OutputData.UnitStyle) & ")"
                  End If
                  CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, MinStartingRow + ExcelHeadDiff, FirstColumnNum + ExcelHeadOffset + ParamIDList.Count)
                  ExcelWorksheet.Cells(MinStartingRow + ExcelHeadDiff, FirstColumnNum + ExcelHeadOffset + ParamIDList.Count).Value2 = BaseUnitString
               End If
            End If
            'Set actual values on worksheet
            If CostTermsCheck = True Then

               ' One pass per cost term fills that term's column for the block. The first term's
               ' pass also moves RowCount down by the number of item rows.
               For CostTermsListIndex As Integer = 0 To ParamIDList.Count - 1
                  IsTextOnly = CheckExportTextOnlyType(ObjectType, ParamIDList(CostTermsListIndex))
                  'Set Conversion
                  If Not IsTextOnly Then
                     CostObjUnitIsCurrencyFamily = False
                     CostObjUnitIsCostPerVolumeFamily = False
                     ' Families 6 and 7 only set flags. Family -1 uses a factor of 1, and any
                     ' other family converts from its base unit to the term's unit.
                     Select Case ParamUnitIDList(CostTermsListIndex)
                        Case 6
                           CostObjUnitIsCurrencyFamily = True
                        Case 7
                           CostObjUnitIsCostPerVolumeFamily = True
                        Case -1
                           ConvFactor = 1.0!
                        Case Else
                           BaseUnitString = Units_Mod.UnitFamily(ParamUnitIDList(CostTermsListIndex)).BaseUnit
                           ConvFactor = Units_Mod.GetConversionFactor(ParamUnitIDList(CostTermsListIndex), BaseUnitString, ParamUnitList(CostTermsListIndex))
                     End Select
                  End If

                  '*************************************************************
                  For ItemCounter As Integer = 0 To ShownOptDictionary.Count - 1
                     ParameterString = ""
                     UnshownLossString = ""
                     CheckParameter = True
                     ' Here IsCostPerVol decides whether a loss value is fetched and a loss row is
                     ' written under the item. That happens only for grouped pipes, and when zero
                     ' costs are hidden only if the combined ID 17 value is nonzero.
                     IsCostPerVol = True
                     SingleCostColumn = GetCostValueForExcel(17, ObjectType,
                                 ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                 CostTypeBase, CostToEnglishMultiplier)
                     If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                        If ComponentData.OutputData.DontShowZeroCost Then
                           SingleCostColumn += GetCostValueForExcel(17, objtypesEnum.objtypeAddLoss,
                                                      ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                                      CostTypeBase, CostToEnglishMultiplier)
                           If SingleCostColumn = 0 Then
                              IsCostPerVol = False
                           End If
                        ElseIf Not ComponentData.OutputData.DontShowZeroCost Then
                           IsCostPerVol = True
                        End If
                     Else
                        IsCostPerVol = False
                     End If

                     ' With zero costs hidden, an item whose ID 17 value, plus losses for grouped
                     ' pipes, is zero gets no cell in this column, but its row position is still
                     ' reserved through ItemCounter.
                     If ComponentData.OutputData.DontShowZeroCost Then
                        If SingleCostColumn = 0 Then
                           CheckParameter = False
                        End If
                     End If
                     If CheckParameter = True Then
                        If IsTextOnly = True Then
                           TextValueString = FileIO_Mod.GetStringExcelExportValue(ObjectType,
                                              ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                              ParamIDList(CostTermsListIndex), -1)
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              TextLossString = FileIO_Mod.GetStringExcelExportValue(objtypesEnum.objtypeAddLoss,
                                              ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                              ParamIDList(CostTermsListIndex), -1)
                           End If
                        Else
                           SingleCost = GetCostValueForExcel(ParamIDList(CostTermsListIndex), ObjectType,
                                                           ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                                           CostTypeBase, CostToEnglishMultiplier)
                           If IsCostPerVol = True Then
                              SingleCostPercentDifference = GetCostValueForExcel(ParamIDList(CostTermsListIndex), objtypesEnum.objtypeAddLoss,
                                                           ShownOptDictionary.Keys(ItemCounter), ShownOptDictionary.Values(ItemCounter),
                                                           CostTypeBase, CostToEnglishMultiplier)
                           End If

                           ' Values not above the flag from GetSpecialOutputFlags are shown as
                           ' text from GetSpecialOutputText. Larger values are converted by
                           ' ConvFactor and added to the term subtotal.
                           If Not (SingleCost > GetSpecialOutputFlags(0, True)) Then
                              ParameterString = GetSpecialOutputText(SingleCost)
                           Else
                              SingleCost = SingleCost * ConvFactor
                              PartShownCost += SingleCost
                           End If
                        End If
                        'add loss
                        If IsCostPerVol = True Then
                           ' The loss value follows the same rule. A converted loss is added to
                           ' the same subtotal, so the pipe subtotal includes fitting losses.
                           If Not (SingleCostPercentDifference > GetSpecialOutputFlags(0, True)) Then
                              UnshownLossString = GetSpecialOutputText(SingleCostPercentDifference)
                           Else
                              SingleCostPercentDifference = SingleCostPercentDifference * ConvFactor
                              PartShownCost += SingleCostPercentDifference
                           End If
                        End If

                        ' Rows start below the header and units lines. Example with both on:
                        ' FirstRowNum + 2 + ItemCounter, plus HeadOffset for blocks after grouped
                        ' pipes, or ItemPrevious within the grouped pipe block.
                        CostRowCount = FirstRowNum + ExcelHeadDiff + HeadDiff
                        ColumnCount = FirstColumnNum + ExcelHeadOffset + ExcelUnitsOffset + CostTermsListIndex
                        If (Not ComponentData.OutputData.ShowSubTotalsOnly) Then
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType <> objtypesEnum.objtypeCostReportPipes) Then
                              CostRowCount += HeadOffset
                           ElseIf ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              CostRowCount += ItemPrevious
                           End If

                           ' Special-value text takes priority, then text-only values, then the
                           ' converted number.
                           If ParameterString.Length > 0 Then
                              CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                              ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = ParameterString
                           Else
                              If IsTextOnly = True Then
                                 CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                                 ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = TextValueString
                              Else
                                 CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                                 ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = SingleCost
                              End If
                           End If
                           ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).NumberFormat = CostTermsNumDecimal
                           If ExportItem.ExcelComments Then
                              CurrentItemNum = ShownOptDictionary.Values(ItemCounter)
                              Select Case ObjectType
                                 Case objtypesEnum.objtypeAddLoss
                                    ItemString = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number) +
                                       " (" + LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") + ")"
                                 Case objtypesEnum.objtypeCostReportPipes
                                    ItemString = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number)
                                 Case Else 'JCT
                                    ItemString = "J" + CommonStrings.ToSTR(JctObj(CurrentItemNum).Number)
                              End Select
                              ItemString = ItemString + " " + GetParameterHeaderNoUnits(ObjectType, ParamIDList(CostTermsListIndex))
                              ProcessComments(ExcelWorksheet, ExportItemRow, CostRowCount + ItemCounter, ColumnCount, ItemString, ParamUnitList(CostTermsListIndex))
                           End If
                           ' A loss row is placed right under each pipe. ItemPrevious counts the
                           ' rows inserted so far. Example: pipes 0 and 1 with losses land at
                           ' base, base+1, base+2 and base+3, alternating cost and loss.
                           If IsCostPerVol = True Then
                              ItemPrevious += 1
                              CostRowCount = FirstRowNum + ExcelHeadDiff + HeadDiff + ItemPrevious
                              If UnshownLossString.Length > 0 Then
                                 CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                                 ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = UnshownLossString
                              Else
                                 If IsTextOnly = True Then
                                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                                    ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = TextLossString
                                 Else
                                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, CostRowCount + ItemCounter, ColumnCount)
                                    ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).Value2 = SingleCostPercentDifference
                                 End If
                              End If
                              ExcelWorksheet.Cells(CostRowCount + ItemCounter, ColumnCount).NumberFormat = CostTermsNumDecimal

                              If ExportItem.ExcelComments Then
                                 CurrentItemNum = ShownOptDictionary.Values(ItemCounter)
                                 ItemString = "P" + CommonStrings.ToSTR(PipeObj(CurrentItemNum).Number) + " (" + LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") + ")"
                                 ItemString = ItemString + " " + GetParameterHeaderNoUnits(objtypesEnum.objtypeAddLoss, ParamIDList(CostTermsListIndex))
                                 ProcessComments(ExcelWorksheet, ExportItemRow, CostRowCount + ItemCounter, ColumnCount, ItemString, ParamUnitList(CostTermsListIndex))
                              End If
                           End If
                           ' Only the first term advances RowCount, since every term column shares
                           ' the same item rows. Inserted loss rows are not counted here;
                           ' HeadOffset carries them instead.
                           If CostTermsListIndex = 0 Then
                              RowCount += 1
                           End If
                        End If
                     End If
                     'end of one committed item in cost report
                  Next 'ItemCounter
                  ' Cleared so the next use starts from zero.
                  SingleCost = 0.0!
                  SingleCostPercentDifference = 0.0!

                  'UNSHOWN COST TOTAL LIST
                  Select Case ObjectType
                     ' Pipes and losses total their excluded items, and junctions total those held
                     ' for the subtotal. The label names what was left out.
                     Case objtypesEnum.objtypeAddLoss
                        UnshownItemsDictionary = ExcludedItemsDictionary
                        UnshownString = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown Losses", "", "", "", "", "", "")
                     Case objtypesEnum.objtypeCostReportPipes
                        UnshownItemsDictionary = ExcludedItemsDictionary
                        UnshownString = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown Pipe(s)", "", "", "", "", "", "")
                     Case objtypesEnum.objtypeCostReportJcts
                        UnshownItemsDictionary = SubtotalDictionary
                        UnshownString = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, LangString + "(s)", "", "", "", "", "", "")
                  End Select

                  If Not IsTextOnly And UnshownItemsDictionary.Count > 0 Then
                     UnshownTotalCost = 0.0!
                     CheckParameter = True
                     UnshownCostString = ""
                     UnshownLossString = ""
                     IsCostPerVol = True
                     PartUnshownCost = 0.0!
                     ' With zero costs hidden, the unshown row is dropped when the ID 17 values of
                     ' all unshown items, including existing additional losses for grouped pipes,
                     ' add up to zero.
                     If ComponentData.OutputData.DontShowZeroCost Then
                        For ItemCounter As Integer = 0 To UnshownItemsDictionary.Count - 1
                           UnshownTotalCost += GetCostValueForExcel(17, ObjectType,
                                                     UnshownItemsDictionary.Keys(ItemCounter), UnshownItemsDictionary.Values(ItemCounter),
                                                     CostTypeBase, CostToEnglishMultiplier)
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              IsCostPerVol = True
                              CurrentItemNum = UnshownItemsDictionary.Values(ItemCounter)
                              If Pipe_Mod.AddnlLossExist(CurrentItemNum) Then
                                 UnshownTotalCost += GetCostValueForExcel(17, objtypesEnum.objtypeAddLoss,
                                                        UnshownItemsDictionary.Keys(ItemCounter), UnshownItemsDictionary.Values(ItemCounter),
                                                        CostTypeBase, CostToEnglishMultiplier)
                              End If
                           Else
                              IsCostPerVol = False
                           End If
                        Next
                        If UnshownTotalCost = 0.0! Then CheckParameter = False
                     End If
                     If CheckParameter = True Then
                        ' The first term of a block takes a row of its own. With ExcelHeader the label is
                        ' written on it.
                        If CostTermsListIndex = 0 And Not ComponentData.OutputData.ShowSubTotalsOnly Then RowCount += 1
                        If ExportItem.ExcelHeader And CostTermsListIndex = 0 And Not ComponentData.OutputData.ShowSubTotalsOnly Then
                           'add total label above TOTAL column
                           ItemString = UnshownString
                           ' The row after the last item row. Example: S, header and units, three
                           ' shown pipes gives RowCount 9 and a label at S-1+2+9 = S+10.
                           Dim UnshownLabelRow As Integer = MinStartingRow - 1 + ExcelHeadDiff + HeadDiff + RowCount
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType <> objtypesEnum.objtypeCostReportPipes) Then
                              UnshownLabelRow += HeadOffset
                           ElseIf ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              UnshownLabelRow += ItemPrevious
                           End If
                           CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, UnshownLabelRow, FirstColumnNum)
                           ExcelWorksheet.Cells(UnshownLabelRow, FirstColumnNum).Value2 = ItemString
                        End If

                        For ItemCounter As Integer = 0 To UnshownItemsDictionary.Count - 1

                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              If ComponentData.OutputData.DontShowZeroCost Then
                                 UnshownTotalCost += GetCostValueForExcel(17, objtypesEnum.objtypeAddLoss,
                                                        UnshownItemsDictionary.Keys(ItemCounter), UnshownItemsDictionary.Values(ItemCounter),
                                                        CostTypeBase, CostToEnglishMultiplier)
                                 If UnshownTotalCost = 0 Then
                                    IsCostPerVol = False
                                 End If
                              ElseIf Not ComponentData.OutputData.DontShowZeroCost Then
                                 IsCostPerVol = True
                              End If
                           Else
                              IsCostPerVol = False
                           End If
                           ' Each unshown item's term value, plus its loss value when a loss row
                           ' applies, is converted and added to both the unshown amount and the
                           ' block subtotal.
                           SingleCost = GetCostValueForExcel(ParamIDList(CostTermsListIndex), ObjectType,
                                 UnshownItemsDictionary.Keys(ItemCounter), UnshownItemsDictionary.Values(ItemCounter),
                                 CostTypeBase, CostToEnglishMultiplier)

                           If IsCostPerVol = True Then
                              SingleCostPercentDifference = GetCostValueForExcel(ParamIDList(CostTermsListIndex), objtypesEnum.objtypeAddLoss,
                                                         UnshownItemsDictionary.Keys(ItemCounter), UnshownItemsDictionary.Values(ItemCounter),
                                                         CostTypeBase, CostToEnglishMultiplier)
                           End If

                           ' Only the last special text met is kept. When one exists it replaces
                           ' the summed number in the unshown cell.
                           If Not (SingleCost > GetSpecialOutputFlags(0, True)) Then
                              UnshownCostString = GetSpecialOutputText(SingleCost)
                           Else
                              SingleCost = SingleCost * ConvFactor
                              PartShownCost += SingleCost
                              PartUnshownCost += SingleCost
                           End If
                           If IsCostPerVol = True Then
                              If Not (SingleCostPercentDifference > GetSpecialOutputFlags(0, True)) Then
                                 UnshownLossString = GetSpecialOutputText(SingleCostPercentDifference)
                              Else
                                 SingleCostPercentDifference = SingleCostPercentDifference * ConvFactor
                                 PartShownCost += SingleCostPercentDifference
                                 PartUnshownCost += SingleCostPercentDifference
                              End If
                           End If

                        Next 'next Item
                        If (Not ComponentData.OutputData.ShowSubTotalsOnly) Then
                           ' Same row as the unshown label, placed in this term's column.
                           UnshownRowCount = MinStartingRow - 1 + ExcelHeadDiff + HeadDiff + RowCount
                           UnshownColumnCount = FirstColumnNum + ExcelHeadOffset + ExcelUnitsOffset
                           If ComponentData.OutputData.GroupPipeCosts And (ObjectType <> objtypesEnum.objtypeCostReportPipes) Then
                              UnshownRowCount += HeadOffset
                           ElseIf ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) Then
                              UnshownRowCount += ItemPrevious
                           End If
                           If UnshownCostString.Length > 0 Then
                              CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, UnshownRowCount, UnshownColumnCount + CostTermsListIndex)
                              ExcelWorksheet.Cells(UnshownRowCount, UnshownColumnCount + CostTermsListIndex).Value2 = UnshownCostString
                           ElseIf IsTextOnly = True Then
                              CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, UnshownRowCount, UnshownColumnCount + CostTermsListIndex)
                              ExcelWorksheet.Cells(UnshownRowCount, UnshownColumnCount + CostTermsListIndex).Value2 = TextValueString
                           Else
                              CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, UnshownRowCount, UnshownColumnCount + CostTermsListIndex)
                              ExcelWorksheet.Cells(UnshownRowCount, UnshownColumnCount + CostTermsListIndex).Value2 = PartUnshownCost
                           End If
                           ExcelWorksheet.Cells(UnshownRowCount, UnshownColumnCount + CostTermsListIndex).NumberFormat = CostTermsNumDecimal
                        End If
                        If ExportItem.ExcelComments Then
                           ItemString = UnshownString
                           ItemString = ItemString + " " + GetParameterHeaderNoUnits(ObjectType, ParamIDList(CostTermsListIndex))
                           ProcessComments(ExcelWorksheet, ExportItemRow, UnshownRowCount, UnshownColumnCount + CostTermsListIndex, ItemString, ParamUnitList(CostTermsListIndex))
                        End If
                     End If
                  End If
                  ' The block subtotal for a numeric term goes on the label row above the first
                  ' item. It covers shown items, their losses and unshown items.
                  If Not IsTextOnly Then
                     CostRowCount = FirstRowNum + ExcelHeadDiff + HeadDiff - 1
                     If ComponentData.OutputData.GroupPipeCosts And (ObjectType <> objtypesEnum.objtypeCostReportPipes) Then
                        CostRowCount += HeadOffset
                     End If
                     ColumnCount = FirstColumnNum + ExcelHeadOffset + ExcelUnitsOffset + CostTermsListIndex
                     CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, CostRowCount, ColumnCount)
                     ExcelWorksheet.Cells(CostRowCount, ColumnCount).Value2 = PartShownCost
                     ExcelWorksheet.Cells(CostRowCount, ColumnCount).NumberFormat = SubTotalNumDecimal
                  End If
                  'clear part cost totals
                  PartShownCost = 0.0!
                  'move off 1 pipe row for Pipe removed. (Dont move down if we are not dealing with pipes or separating pipes and junctions (GroupPipeCosts AndAlso ParamIndex = 0))
                  If ComponentData.OutputData.GroupPipeCosts And (ObjectType = objtypesEnum.objtypeCostReportPipes) And (CostTermsListIndex = 0) Then
                     HeadOffset = ItemPrevious
                  End If
                  ItemPrevious = 0
               Next 'next costterm
            End If
         Next 'JctTypeCounter
      Next 'GroupNum as well

      ' Grand totals start on the row just below the header and unit rows at the start row, inside
      ' the rows the pipe block reserved at the top.
      Dim CostTotalRowCount = MinStartingRow + ExcelHeadDiff + HeadDiff
      Dim CostTotalColumnCount = 1

      ' Add Total of All Model Costs TEXT.
      CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, (CostTotalRowCount), (CostTotalColumnCount))
      ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL OF ALL MODEL COSTS", "", "", "", "", "", "")

      ' Add Total of All Model Costs Value(in COST column).
      'if a total column exists
      If ParamIDList.Contains(17) Then
         ' if heading is TOTAL
         CostTotalColumnCount = ParamIDList.IndexOf(17) + ExcelHeadOffset + 1
      Else
         CostTotalColumnCount = CostTotalColumnCount + (ParamIDList.Count + ExcelHeadOffset)
      End If
      ' Sums the ID 17 value of every processed object, shown or not.
      ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = RunningShownCostTotal
      ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal

      ' Add cost value not Shown due to being not optimized
      If RunningUnshownNotOptCostTotal > 0.0 Then
         CostTotalRowCount = CostTotalRowCount + 1

         Dim CostNotOptimized As String = ""
         ' The label for the not-optimized amount mentions sizing only when automated sizing is
         ' used anywhere in the model.
         If IsAutomatedSizingUsedAny() Then
            CostNotOptimized = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items Not In Sizing", "", "", "", "", "", "")
         Else
            CostNotOptimized = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items", "", "", "", "", "", "")
         End If
         ExcelWorksheet.Cells(CostTotalRowCount, 1).Value2 = CostNotOptimized

         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = RunningUnshownNotOptCostTotal
         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
      End If

      ' Each unshown total takes the next row only when positive, which pushes the rows below it
      ' down by one.
      If RunningUnshownOptCostTotal > 0.0 Then
         CostTotalRowCount += 1

         ExcelWorksheet.Cells(CostTotalRowCount, 1).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown", "", "", "", "", "", "") & " " &
         LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items In Sizing", "", "", "", "", "", "")

         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = RunningUnshownOptCostTotal
         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
      End If

      'Adds Text on the next line
      CostTotalRowCount += 1
      CostTotalColumnCount = 1
      ' One column per parameter from column 2. Text-only parameters are left blank, and an empty
      ' total list writes 0 in every column.
      ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total of All Shown Costs", "", "", "", "", "", "")
      CostTotalColumnCount += 1

      For Each paramId In ParamIDList
         If (ItemShownCostTotalList IsNot Nothing AndAlso ItemShownCostTotalList.Count > 0) Then
            If (Not ComponentData.CostReportOutputParams(paramId).TextOnlyOutput) Then
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = ItemShownCostTotalList(paramId)
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
            End If
         Else
            ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = 0
            ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
         End If
         CostTotalColumnCount += 1
      Next
      ' With automated sizing in use, two more rows split the per-parameter totals into optimized
      ' and not-optimized objects. Together they equal the shown total row, since each positive
      ' amount was added to exactly one of them.
      If (IsAutomatedSizingUsedAny()) Then
         'Adds Text on the next line
         CostTotalRowCount += 1
         CostTotalColumnCount = 1
         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items In Sizing", "", "", "", "", "", "")
         CostTotalColumnCount += 1

         For Each paramId In ParamIDList
            ' Same rule as the shown row: text-only parameters stay blank and an empty list writes
            ' zeros.
            If (ItemUnshownOptCostTotalList IsNot Nothing AndAlso ItemUnshownOptCostTotalList.Count > 0) Then
               If (Not ComponentData.CostReportOutputParams(paramId).TextOnlyOutput) Then
                  ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = ItemUnshownOptCostTotalList(paramId)
                  ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
               End If
            Else
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = 0
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
            End If
            CostTotalColumnCount += 1
         Next

         'Adds Text on the next line
         CostTotalRowCount += 1
         CostTotalColumnCount = 1
         ' Written on the row after the in-sizing row, with the same column order and rules.
         ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items Not In Sizing", "", "", "", "", "", "")
         CostTotalColumnCount += 1
         For Each paramId In ParamIDList
            If (ItemUnshownNotOptCostTotalList IsNot Nothing AndAlso ItemUnshownNotOptCostTotalList.Count > 0) Then
               If (Not ComponentData.CostReportOutputParams(paramId).TextOnlyOutput) Then
                  ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = ItemUnshownNotOptCostTotalList(paramId)
                  ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
               End If
            Else
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).Value2 = 0
               ExcelWorksheet.Cells(CostTotalRowCount, CostTotalColumnCount).NumberFormat = SubTotalNumDecimal
            End If
            CostTotalColumnCount += 1
         Next

      End If

   End Sub
End Class
