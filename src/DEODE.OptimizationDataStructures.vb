' Builds the multi-scenario cost summary grid on the output form from the cost data in each
' scenario's transient file. DispCostReportSummaryMultiScenario first sums costs into a flat
' table. Its rows are grouped by kind: total, pipes, losses, then one kind per junction type. Each
' kind holds one row per output scenario, and each column is a tracked cost type. It then writes
' the non-empty rows into GRD_CostReport in the user's column order, converting values to the
' user's cost units, colouring each row by scenario and opening an outline group at each new row
' kind. Header texts and column alignment are set last, once every data row exists.
Partial Module SolveMod

    ''' <summary>
    ''' Reads display options and cost settings from ComponentData.OutputData and Optimization_Mod,
    ''' and the multi-scenario output lists (MSOutputNumScenarios, MSOutputScenarioIndex,
    ''' MSOutputTransFileIndex, MSOutputTransFile, MSOutputScenarioColor), which must be filled
    ''' before the call; it also writes GridColumn back into each DisplayOrderCostReport entry.
    ''' </summary>
    Private Sub DispCostReportSummaryMultiScenario()

        Dim numParamUsed As Integer

        Dim objectiveCategory As Optimization_Mod.optobjCategoryEnum
        Dim objectiveCategoryValue As Single
        Dim defaultCategoryValue As Single

        Dim userCostUnits As String

        Dim iJ As Integer
        Dim objectiveCostType As GlobalDeclarations.optobjCostTypeEnum
        Dim ARRAY_numObjectiveCostTypes As Integer
        Dim ARRAY_objectiveCostType() As GlobalDeclarations.optobjCostTypeEnum

        Dim arrayCostTypeIndex() As Integer
        Dim subtotalNumberFormatString As String

        Dim bShowOptOnly As Boolean
        Dim bHighlightOpt As Boolean
        Dim bShowSubtotalsOnly As Boolean
        Dim bDontShowZeroCost As Boolean
        Dim bGroupPipeCosts As Boolean
        Dim unitStyle As ComponentData.unitstyleEnum
        Dim subtotalNumDecimal As Integer
        Dim sLine As String
        Dim scenName As String

        Dim scenRowIndex As Integer
        Dim scenGridRowIndex As Integer
        Dim scenIndex As Integer
        Dim scenIndexRowRef As Integer
        Dim scenTransientFileIndex As Integer
        Dim scenPipeTag As Integer
        Dim scenJctTag As Integer
        Dim scenColor As Color

        Dim arrayCostParamID() As Integer
        Dim arrayCategoryRowIndex() As GlobalDeclarations.optobjCostTypeEnum

        Dim numJcts As Integer
        Dim fittingTagNumberAlpha() As String
        Dim fittingTagNumberIndex() As Integer
        Dim numRowsIn_Array_linesPerScen As Integer
        Dim numScenAndPipeJctRows As Integer
        Dim arrayLinesPerScen() As Integer
        Dim arrayRowLabelString() As String
        Dim ScenIndexForRow() As Integer
        Dim InScenIndexForRow() As Integer

        Dim iJct As Integer
        Dim arrayValue(,) As Single
        Dim pipeIndexTFC As Integer
        Dim JctIndexTFC As Integer

        Dim JctObjectNum As Integer
        Dim iCategory As Integer
        Dim headerLine1 As String
        Dim headerLine2 As String
        Dim space_str As String

        Dim i5, i4, i3, i1 As Integer 'MSO
        Dim ii As Integer
        Dim tb As Integer
        Dim tc As Integer
        Dim iRow As Integer
        Dim sum As Single
        Dim iscen As Integer

        ' With costing and sizing off, or no scenarios selected for output, the grid is cut back
        ' to its header row and nothing else runs.
        If CostOrSizingLevel() = GlobalDeclarations.optlevelEnum.optlevelNone Or MSOutputNumScenarios = 0 Then
            With GlobalDeclarations.FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With
            Exit Sub
        End If

        'get user selected format and parameters to be displayed
        With ComponentData.OutputData
            bShowOptOnly = CBool(.ShowOptOnly)
            bHighlightOpt = CBool(.HighlightOpt)
            bDontShowZeroCost = CBool(.DontShowZeroCost)
            bGroupPipeCosts = CBool(.GroupPipeCosts)
            bShowSubtotalsOnly = CBool(.ShowSubTotalsOnly)

            unitStyle = CType(.UnitStyle, ComponentData.unitstyleEnum)
            subtotalNumDecimal = CInt(.SubtotalNumDecimal)
            ' This format string is passed for every cost cell below, not only for the subtotal
            ' columns.
            subtotalNumberFormatString = CommonStrings.BuildFormatString(subtotalNumDecimal)
        End With
        ' Five-space prefix placed before each row label when the row is added to the grid.
        space_str = "".PadLeft(5)

        ' Cost types come from the sizing objective when automated sizing is used anywhere,
        ' otherwise from the plain cost settings; in both cases only the first entry of the cost
        ' type list is read.
        If IsAutomatedSizingUsedAny() Then
            objectiveCategory = Optimization_Mod.OptimizationData.ObjectiveCategory
            objectiveCostType = Optimization_Mod.OptimizationData.ObjectiveCostType(1) 'only supports the initial sizing segment cost units
        Else
            objectiveCategory = Optimization_Mod.CostSettings.CostDataType
            objectiveCostType = Optimization_Mod.CostSettings.CostType(1)
        End If

        'set which costs (objectives) are initially shown by user settings
        Select Case objectiveCategory
            Case Optimization_Mod.optobjCategoryEnum.optobjCatMonetary
                ' Monetary reports track four cost types at positions 1 to 4 (position 0 is
                ' unused): three consecutive enum values starting at Material, then Operation.
                ' These positions form the second dimension of arrayValue.
                ARRAY_numObjectiveCostTypes = 4
                ReDim ARRAY_objectiveCostType(ARRAY_numObjectiveCostTypes)
                For iJ = 1 To ARRAY_numObjectiveCostTypes - 1
                    ARRAY_objectiveCostType(iJ) = CType(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial + iJ - 1, Global.CodeBase.GlobalDeclarations.optobjCostTypeEnum)
                Next
                ARRAY_objectiveCostType(ARRAY_numObjectiveCostTypes) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation
            Case Optimization_Mod.optobjCategoryEnum.optobjCatEngineering
                ' Engineering reports track a single cost type, the objective's own, at position
                ' 1.
                ARRAY_numObjectiveCostTypes = 1
                ReDim ARRAY_objectiveCostType(ARRAY_numObjectiveCostTypes)
                ARRAY_objectiveCostType(ARRAY_numObjectiveCostTypes) = objectiveCostType
        End Select

        'set which costs are to be displayed, and which column in grid
        numParamUsed = ComponentData.OutputData.NumCostReportParamsUsed

        ' These arrays are indexed by display position starting at 1; ReDim zeroes them, so
        ' parameters with no cost type assigned below keep category 0 and cost position 0.
        ReDim arrayCostParamID(numParamUsed)
        ReDim arrayCategoryRowIndex(numParamUsed)
        ReDim arrayCostTypeIndex(numParamUsed)
        userCostUnits = Optimization_Mod.CostSettings.UserCostUnits
        ' If the stored cost units are not recognised, they are reset and read again so the unit
        ' conversion below gets valid units.
        If Not UnitsExist(userCostUnits) Then
            Optimization_Mod.SetUserCostReportUnits()
            userCostUnits = Optimization_Mod.CostSettings.UserCostUnits
        End If

        For i1 = 1 To numParamUsed
            arrayCostParamID(i1) = ComponentData.OutputData.DisplayOrderCostReport(i1).ParamID
            ' Column 0 holds the row labels, so display position i1 is also grid column i1 (tb is
            ' 1 below).
            ComponentData.OutputData.DisplayOrderCostReport(i1).GridColumn = i1
            Select Case arrayCostParamID(i1)
                Case 10
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                    ' arrayCostTypeIndex holds where this cost type sits in
                    ' ARRAY_objectiveCostType, e.g. Material is at position 1 in a monetary
                    ' report; the row loop treats 0 as not tracked and shows 0 for that cell.
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)

                Case 11
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation)

                ' Parameters 12, 14 and 16 to 19 get no single cost type here; the subtotal
                ' columns 12, 16 and 17 look up their parts while the rows are built.
                Case 12

                Case 13
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance)

                Case 14

                Case 15
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation)

                Case 16

                Case 17

                Case 18

                Case 19

                Case 20
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeFlowVolume)

                Case 21
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInnerSurface)

                Case 22
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeWeight)

                Case 23
                    arrayCategoryRowIndex(i1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                    arrayCostTypeIndex(i1) = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypePipeFluidWeight)

                Case Else
                    arrayCategoryRowIndex(i1) = CType(0, Global.CodeBase.GlobalDeclarations.optobjCostTypeEnum)
                    arrayCostTypeIndex(i1) = 0
            End Select
        Next i1

        'MSO OK ------Set up the dim arrays
        'find the number of Lines per scen.  TOTAL, ONE ROW PER PIPE IN SCEN, ONE ROW PER JCT PER PIPE IN SCEN
        Dim notIncludeOffPageFitting As Boolean = False
        Dim includeBranchLegs As Boolean = True
        Dim includeFittingSizedAsLeg As Boolean = True

        ' Fills numJcts and, for each junction type from 1 to numJcts, a label
        ' (fittingTagNumberAlpha) and a junction number (fittingTagNumberIndex), according to the
        ' three flags set above.
        Call FillJctTypeArray(numJcts, _
                               fittingTagNumberAlpha, _
                               fittingTagNumberIndex, _
                               notIncludeOffPageFitting, _
                               includeBranchLegs, _
                               includeFittingSizedAsLeg)

        ' Maps a junction number (0 to 29) back to its position in the junction type list; numbers
        ' not in the list stay 0, and a junction number above 29 falls outside this array.
        Dim InverseJctIndex(29) As Integer

        For iJct = 1 To numJcts
            InverseJctIndex(fittingTagNumberIndex(iJct)) = iJct
        Next iJct

        'NCTD Determine the The number of rows for the DataBase (arrayLinesPerScen)
        'Determine the Number of Rows for the dimensioned arrays
        numRowsIn_Array_linesPerScen = 3  'rows for Total, Pipes and Losses

        ' Rows come in blocks of N = MSOutputNumScenarios: block 1 totals, 2 pipes, 3 losses, then
        ' one block per junction type, so row = (block - 1) * N + scenario position. With N = 2
        ' and 2 junction types there are 10 rows, and the pipes of scenario 2 sit in row 4.
        numScenAndPipeJctRows = MSOutputNumScenarios * (numRowsIn_Array_linesPerScen + numJcts)

        ' arrayValue is indexed by (row, tracked cost type position); arrayLinesPerScen counts the
        ' objects feeding each row and later decides whether the row is shown at all.
        ReDim arrayValue(numScenAndPipeJctRows, ARRAY_numObjectiveCostTypes)
        ReDim arrayLinesPerScen(numScenAndPipeJctRows)
        ReDim arrayRowLabelString(numScenAndPipeJctRows)
        ReDim ScenIndexForRow(numScenAndPipeJctRows)
        ReDim InScenIndexForRow(numScenAndPipeJctRows)

        'Set the Scenario Index for Each Row in the Table
        scenIndexRowRef = 0
        For iRow = 1 To numScenAndPipeJctRows
            ' Despite its name, ScenIndexForRow gets the block number, which rises every N rows:
            ' with N = 2, rows 1 and 2 get 1 and rows 3 and 4 get 2. The grid loop opens a new
            ' outline group when this number changes.
            If (iRow - 1) Mod MSOutputNumScenarios = 0 Then
                scenIndexRowRef = scenIndexRowRef + 1
            End If
            ScenIndexForRow(iRow) = scenIndexRowRef
        Next iRow

        ' Positions i5 run over the output scenarios; MSOutputScenarioIndex turns a position into
        ' a ScenarioMgr index.
        For i5 = 1 To MSOutputNumScenarios  ' Loop for each scen MSO
            scenGridRowIndex = i5

            If ComponentData.ScenarioMgr.MSOutputNameFormat = ScenarioManager.outscenNameEnum.outscenNameShort Then
                scenName = ComponentData.ScenarioMgr.Scenario(MSOutputScenarioIndex(i5)).Name
            Else
                scenName = ComponentData.ScenarioMgr.Scenario(MSOutputScenarioIndex(i5)).FullPath
            End If

            ' Labels for this scenario's total, pipes and losses rows, each in its own block.
            arrayRowLabelString(scenGridRowIndex) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Total", "", "", "", "", "", "") & " - " & scenName
            arrayRowLabelString(MSOutputNumScenarios + i5) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipes", "", "", "", "", "", "") & " - " & scenName
            arrayRowLabelString(2 * MSOutputNumScenarios + i5) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Losses", "", "", "", "", "", "") & " - " & scenName

            For i4 = 1 To numJcts
                ' Junction type i4 lives in block 3 + i4; with N = 2, i4 = 2 and i5 = 1 the row is
                ' (3 + 2 - 1) * 2 + 1 = 9.
                arrayRowLabelString((numRowsIn_Array_linesPerScen + i4 - 1) * MSOutputNumScenarios + i5) = fittingTagNumberAlpha(i4) & " - " & scenName
            Next i4

            ' The total row always counts as having content, so it reaches the grid even for a
            ' scenario without a transient file; the zero-cost filter can still hide it.
            arrayLinesPerScen(scenGridRowIndex) = 1
            ' InScenIndexForRow stores each row's scenario position, which is used only to pick
            ' the row colour.
            InScenIndexForRow(scenGridRowIndex) = i5
            InScenIndexForRow(MSOutputNumScenarios + i5) = i5
            InScenIndexForRow(2 * MSOutputNumScenarios + i5) = i5

            For i4 = 1 To numJcts
                InScenIndexForRow((numRowsIn_Array_linesPerScen + i4 - 1) * MSOutputNumScenarios + i5) = i5
            Next i4

            scenTransientFileIndex = MSOutputTransFileIndex(i5)
            ' A scenario without a transient file adds no pipe or junction costs; only its total
            ' row is offered, with zero values.
            If scenTransientFileIndex > 0 Then 'there is a trans file for this scen
                If MSOutputTransFile(scenTransientFileIndex) IsNot Nothing Then
                    scenIndex = MSOutputScenarioIndex(i5)
                    scenRowIndex = MSOutputNumScenarios + i5

                    ' Pipe list entries are read from 0 (i3 - 1); column 1 of an entry is the pipe
                    ' tag, converted to an integer.
                    For i3 = 1 To ComponentData.ScenarioMgr.Scenario(scenIndex).NumScenarioPipesTotal  ' loop thru all pipes in scen MSO
                        'for each pipe in grid use the iPipePtr to get the Pipe Key, find Objectindex given Key
                        scenPipeTag = CInteger(ComponentData.ScenarioMgr.Scenario(scenIndex).GetPipeTagAndNameFromList(i3 - 1, 1), False)
                        ' Looks the pipe up in the transient file by tag; a result of 0 or less
                        ' means it is not there, and the pipe adds nothing.
                        pipeIndexTFC = MSOutputTransFile(scenTransientFileIndex).GetObjIndexFromTag(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, scenPipeTag, i3)  'use index into pipe physical list
                        If pipeIndexTFC > 0 Then
                            arrayLinesPerScen(scenRowIndex) = arrayLinesPerScen(scenRowIndex) + 1
                            ' MSOutputNumScenarios + scenRowIndex equals 2N + i5, this scenario's
                            ' losses row, so it counts one for each pipe found, just as the pipes
                            ' row does.
                            arrayLinesPerScen(MSOutputNumScenarios + scenRowIndex) = arrayLinesPerScen(MSOutputNumScenarios + scenRowIndex) + 1 'SPSL
                            For iscen = 1 To ARRAY_numObjectiveCostTypes
                                ' For each tracked cost type, the pipe's own cost goes to the
                                ' pipes row and to the total row.
                                objectiveCategoryValue = GetObjCostValue(scenTransientFileIndex, ComponentData.objtypesEnum.objtypePipe, pipeIndexTFC, ARRAY_objectiveCostType(iscen), ComponentData.objtypesEnum.objtypePipe)
                                arrayValue(scenRowIndex, iscen) = arrayValue(scenRowIndex, iscen) + objectiveCategoryValue
                                arrayValue(i5, iscen) = arrayValue(i5, iscen) + objectiveCategoryValue 'this is for the total line
                                ' The same pipe's objtypeAddLoss cost goes to the losses row and
                                ' again to the total, so per cost type the total is pipes + losses
                                ' + junctions; a pipe cost of 100 with a loss cost of 20 adds 120
                                ' to the total.
                                objectiveCategoryValue = GetObjCostValue(scenTransientFileIndex, ComponentData.objtypesEnum.objtypePipe, pipeIndexTFC, ARRAY_objectiveCostType(iscen), ComponentData.objtypesEnum.objtypeAddLoss)
                                arrayValue(MSOutputNumScenarios + scenRowIndex, iscen) = arrayValue(MSOutputNumScenarios + scenRowIndex, iscen) + objectiveCategoryValue 'this is for the Pipeless line 'SPSL
                                arrayValue(i5, iscen) = arrayValue(i5, iscen) + objectiveCategoryValue 'this is for the total line
                            Next iscen
                        End If
                    Next i3

                    'now process the fittings in the scen MSO
                    For i3 = 1 To ComponentData.ScenarioMgr.Scenario(scenIndex).NumScenarioJctsTotal
                        scenJctTag = CInteger(ComponentData.ScenarioMgr.Scenario(scenIndex).GetJctTagAndNameFromList(i3 - 1, 1), False) 'MSO get scen JctTag
                        ' Column 3 of the junction entry is its junction number, which selects the
                        ' junction-type block through InverseJctIndex.
                        JctObjectNum = CInteger(ComponentData.ScenarioMgr.Scenario(scenIndex).GetJctTagAndNameFromList(i3 - 1, 3), False) 'MSO get scen Jct number
                        JctIndexTFC = MSOutputTransFile(scenTransientFileIndex).GetObjIndexFromTag(GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct, scenJctTag, i3) 'MSO use index into jct physical list 
                        If JctIndexTFC > 0 Then
                            ' Row = 3N + (type position - 1) * N + i5; with N = 2, type position 2
                            ' and i5 = 1 this is 6 + 2 + 1 = 9, the row the label loop named for
                            ' that type.
                            scenRowIndex = numRowsIn_Array_linesPerScen * MSOutputNumScenarios + (InverseJctIndex(JctObjectNum) - 1) * MSOutputNumScenarios + i5
                            arrayLinesPerScen(scenRowIndex) = arrayLinesPerScen(scenRowIndex) + 1
                            For iCategory = 1 To ARRAY_numObjectiveCostTypes
                                ' Junction costs are read with objtypePipe as the last argument,
                                ' as for the pipes row, and are added to both the junction row and
                                ' the total.
                                objectiveCategoryValue = GetObjCostValue(scenTransientFileIndex, ComponentData.objtypesEnum.objtypeJct, JctIndexTFC, ARRAY_objectiveCostType(iCategory), ComponentData.objtypesEnum.objtypePipe)
                                arrayValue(scenRowIndex, iCategory) = arrayValue(scenRowIndex, iCategory) + objectiveCategoryValue
                                arrayValue(i5, iCategory) = arrayValue(i5, iCategory) + objectiveCategoryValue 'this is for the total line
                            Next iCategory
                        End If
                    Next i3
                End If
            End If
        Next i5

        'MSO OK----- Now at this point: we start setting up the GRID for the Costs Output  
        With GlobalDeclarations.FORMOutput.GRD_CostReport
            ' The grid is hidden while rows are added; row 0 stays as the header row.
            .Visible = False
            .Clear()
            .Rows = 1
            tb = 1
            .FixedCols = 1
            ' tb is the one fixed label column, so parameter ii lands in grid column ii + tb - 1 =
            ' ii.
            .Cols = numParamUsed + tb
            ' Reset to 0 so that the first row shown always differs from the reference block and
            ' opens an outline group.
            scenIndexRowRef = 0
            .InitRENVEVIAGrid(GlobalDeclarations.FORMOutput.Name, True)

            'Loop thru data arrays and add each row that has at least one item
            For iRow = 1 To numScenAndPipeJctRows
                ' Rows with no contributing object are skipped entirely, e.g. a junction type that
                ' does not occur in a scenario.
                If arrayLinesPerScen(iRow) > 0 Then
                    sLine = arrayRowLabelString(iRow)
                    ' sum collects the raw, unconverted values of this row's cost cells; it only
                    ' feeds the zero-cost test, and subtotal columns add their parts into it
                    ' again.
                    sum = 0.0#

                    For ii = 1 To numParamUsed
                        objectiveCategoryValue = 0.0#
                        tc = arrayCostParamID(ii)

                        Select Case tc
                            ' Type and Name have no value in summary rows, so only an empty cell
                            ' is appended.
                            Case 1, 2
                                sLine = sLine & vbTab

                            Case 3, 4, 5, 6, 7, 8, 9

                            Case 10, 11, 13, 15
                                ' A cost type position of 0 (type not tracked in this report)
                                ' leaves the value at 0, which is still printed.
                                iscen = arrayCostTypeIndex(ii)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                ' Values are multiplied by the factor Convert_From_USDollars gives
                                ' for the user units: 1000 with a factor of 0.9 shows as 900,
                                ' while sum still gains 1000.
                                defaultCategoryValue = Units_Mod.Convert_From_USDollars(userCostUnits) * objectiveCategoryValue
                                sLine = sLine & vbTab & FormatCostValue(defaultCategoryValue, unitStyle, -1, subtotalNumberFormatString)

                                sum = sum + objectiveCategoryValue

                            Case 12
                                ' Column 12 adds the material and installation values, each only
                                ' if tracked; 300 and 200 give 500 before unit conversion.
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                defaultCategoryValue = Units_Mod.Convert_From_USDollars(userCostUnits) * objectiveCategoryValue
                                sLine = sLine & vbTab & FormatCostValue(defaultCategoryValue, unitStyle, -1, subtotalNumberFormatString)

                                sum = sum + objectiveCategoryValue

                            Case 14

                            Case 16
                                ' Column 16 adds the maintenance and operation values in the same
                                ' way.
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                defaultCategoryValue = Units_Mod.Convert_From_USDollars(userCostUnits) * objectiveCategoryValue
                                sLine = sLine & vbTab & FormatCostValue(defaultCategoryValue, unitStyle, -1, subtotalNumberFormatString)

                                sum = sum + objectiveCategoryValue

                            Case 17
                                ' Column 17 adds all four monetary cost types; in an engineering
                                ' report only the one tracked type can contribute, and only if it
                                ' is one of these.
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                iscen = GetLocInIntegerArray(ARRAY_objectiveCostType, ARRAY_numObjectiveCostTypes, GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                defaultCategoryValue = Units_Mod.Convert_From_USDollars(userCostUnits) * objectiveCategoryValue
                                sLine = sLine & vbTab & FormatCostValue(defaultCategoryValue, unitStyle, -1, subtotalNumberFormatString)

                                sum = sum + objectiveCategoryValue

                            Case 18, 19

                            Case 20, 21, 22, 23
                                iscen = arrayCostTypeIndex(ii)
                                If iscen > 0 Then
                                    objectiveCategoryValue = objectiveCategoryValue + arrayValue(iRow, iscen)
                                End If
                                ' Engineering quantities go through ConvertEngCostValue with the
                                ' column's cost type instead of the dollar factor.
                                defaultCategoryValue = ConvertEngCostValue(arrayCategoryRowIndex(ii), objectiveCategoryValue, userCostUnits)
                                sLine = sLine & vbTab & FormatCostValue(defaultCategoryValue, unitStyle, -1, subtotalNumberFormatString)

                                sum = sum + objectiveCategoryValue

                            Case Else
                        End Select

                    Next ii

                    ' With the zero-cost option on, a row is shown only if the sum of its raw cost
                    ' values is above 0, so a negative sum hides it too.
                    If sum > 0.0# Or bDontShowZeroCost = False Then
                        ' Cells are tab separated; the label, with its five-space prefix, goes
                        ' into column 0.
                        .AddItem(space_str & sLine)
                        .InitCellDataStructForRow(.Rows - 1)

                        'set color of Row to the current scenor color MSO
                        scenColor = MSOutputScenarioColor(InScenIndexForRow(iRow))
                        ' Colours columns 1 to the last of the new row with its scenario's colour;
                        ' the label column is left as it is.
                        SetGridCellColor(GlobalDeclarations.FORMOutput.GRD_CostReport, scenColor, .Rows - 1, 1, .Rows - 1, .Cols - 1)

                        ' The first shown row of each block becomes a subtotal row with an outline
                        ' bar and a top border, so the rows of that block group under it; later
                        ' rows in the block are plain.
                        If ScenIndexForRow(iRow) <> scenIndexRowRef Then
                            .OutlineCol = 0
                            .OutlineBar = 2
                            .IsSubtotal(.Rows - 1) = True

                            .Row = .Rows - 1
                            .RowSel = .Rows - 1
                            .Col = 0
                            .ColSel = .Cols - 1
                            .DrawTopBorder(.Rows - 1, 0, .Rows - 1, .Cols - 1, 1)
                        Else
                            .IsSubtotal(.Rows - 1) = False
                        End If 'ScenIndexForRow(i) ...

                        ' Only shown rows move the reference, so a block whose rows are all hidden
                        ' does not upset the grouping of the next one.
                        scenIndexRowRef = ScenIndexForRow(iRow)
                    End If 'sum...
                End If 'linesPerScen(i)...
            Next iRow       'loop to next row in data array

        End With ' Grid Object  

        'add the table units and Column Header Rows
        With GlobalDeclarations.FORMOutput.GRD_CostReport
            ' The header cell of the label column names the report's cost units, followed by the
            ' unit style when one is set.
            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Table Units", "", "", "", "", "", "") & ":" & vbNewLine & userCostUnits
            If unitStyle <> 0 Then sLine = sLine & " (" & GetUnitStyleText(unitStyle) & ")"

            .TextMatrix(0, tb - 1) = sLine
            ' Data rows of the label column are aligned left-bottom; this runs after all rows are
            ' added, so .Rows - 1 is the last data row.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 1, 0, .Rows - 1, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom

            SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)


            For iCategory = 1 To numParamUsed
                ' Header text for each display column follows the same parameter IDs as the row
                ' cells.
                Select Case arrayCostParamID(iCategory)
                    Case 1
                        .TextMatrix(0, iCategory + tb - 1) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Type", "", "", "", "", "", "")
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

                    Case 2
                        .TextMatrix(0, iCategory + tb - 1) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Name", "", "", "", "", "", "")
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

                    Case 3, 4, 5, 6, 7, 8, 9

                    Case 10, 11, 13, 15, 20, 21, 22, 23 'all items right justified.
                        ' Without header wrapping the cost type name is translated as one line;
                        ' with wrapping it is split in two, and only the first part goes through
                        ' the language lookup.
                        If ComponentData.OutputData.WrapHeaders = CheckState.Unchecked Then
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeNameFromID(arrayCategoryRowIndex(iCategory), False), "", "", "", "", "", "")
                        Else
                            Call SplitTextInTwo(GetObjectiveCostTypeName(arrayCategoryRowIndex(iCategory), False), headerLine1, headerLine2)
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, headerLine1, "", "", "", "", "", "")
                            If Not String.IsNullOrEmpty(headerLine2) Then
                                sLine = sLine & vbNewLine & headerLine2
                            End If
                        End If
                        .TextMatrix(0, iCategory + tb - 1) = sLine
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 12
                        ' Non-recurring subtotal header on one line, or on two lines when header
                        ' wrapping is on.
                        If ComponentData.OutputData.WrapHeaders = CheckState.Unchecked Then
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Non-Recurring", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        Else
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Non-Recurring", "", "", "", "", "", "") & vbNewLine & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, iCategory + tb - 1) = sLine
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 14
                    Case 16
                        If ComponentData.OutputData.WrapHeaders = CheckState.Unchecked Then
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Recurring", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        Else
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Recurring", "", "", "", "", "", "") & vbNewLine & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Sub Total", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, iCategory + tb - 1) = sLine
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 17
                        ' The TOTAL header is the same text whether wrapping is on or off.
                        If ComponentData.OutputData.WrapHeaders = CheckState.Unchecked Then
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "TOTAL", "", "", "", "", "", "")
                        Else
                            sLine = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "TOTAL", "", "", "", "", "", "")
                        End If
                        .TextMatrix(0, iCategory + tb - 1) = sLine
                        SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_CostReport, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, iCategory + tb - 1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Case 18, 19

                End Select

            Next iCategory

            ' Columns are sized only after the header texts are in place, so the widths take the
            ' headers into account.
            .AutoSizeCols()
            .Row = -1 'take table out of edit mode
            .Col = -1
            ' Scrolls back to the first data row and the first value column.
            .TopRow = 1
            .LeftCol = 1
        End With

    End Sub


End Module
