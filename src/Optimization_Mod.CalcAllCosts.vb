' Works out the cost of each pipe and junction that is optimized, or that is report-only when
' IncludeNonOptimized is set, and adds them into TotalCostValue. When UpdateObjectCosts is set,
' the per-cost-type amounts are written on each pipe; junction amounts are always written. The
' work runs in passes. First, pipes are costed from engineering measures or from the monetary cost
' items of the closest discrete sizes, blended by scale factors. Next, junctions are costed from
' their own cost items, optionally stepping through transient time steps, and group costs are
' adjusted. Last, additional-loss costs are added to the pipes, reusing the discrete-size indices
' and scale factors the pipe pass stored on each pipe, so the pipe pass must run first.
Imports CodeBase.GlobalDeclarations
Imports CodeBase.ComponentData

Partial Module Optimization_Mod

#Region "Cost Functions"

    ''' <summary>
    ''' CostTypes is read from index 1 to NumCostTypes, and the same index J is used for each
    ''' object's CostType/CostTypeAmount slots. TotalCostValue is an output that is cleared and then
    ''' summed here. CalledFromDisplay picks which diameter is used and whether junction costs are
    ''' stepped through transient XTS results.
    ''' </summary>
    Private Sub CalcAllCosts(ByRef NumCostTypes As Integer, ByRef CostTypes() As optobjCostTypeEnum, ByRef TotalCostValue As Double, ByRef IncludeNonOptimized As Boolean, ByRef UpdateObjectCosts As Boolean, ByVal CalledFromDisplay As Boolean)

        'Description:
        '   Routine to calculate the system cost based on the costs in the database
        'Assumptions and limitations
        '   Does NOT include an objective functions (these are always added in CalcOptimOFValue)
        '       The optimization data must be set up
        'Returns
        '   For all pipes and junctions optimized
        '       SolverCost - cost
        '       For all added cost types
        '           CostTypeAmount()
        'Notes:
        '   1) Costs are either based on:
        '       - Engineering values
        '       - Monetary costs - based on the cost items of the objects
        '   2) When costs are engineering based, the values used for pipes are:
        '       flow-vol, inner surface area, pipe weight, internal fluid weight

        Dim Temp49() As Double
        ' Temp50 and Temp49 are used only at index 1: Temp50(1) carries the junction index into
        ' the output-summary routines, and Temp49(1) receives the single result value back.
        Dim Temp50() As Integer
        Dim PipeNumber As Integer, PipeIndex As Integer, JctIndex As Integer
        Dim CostValue As Double, CostTypeValue As Double, JctCost As Double
        Dim TotalJctCost As Double, CostValueLong As Double, PumpCostValue As Double
        ' Slots 1 to 4 are filled by GetClosestDiscretePipe; slot 0 is never set here. Slots 1 and
        ' 2 are the two bracketing discrete sizes and their weights. Slots 3 and 4 are read only
        ' in the annulus weight calculation.
        Dim IUPipeIndex(4) As Integer
        Dim IUPipeScaleFactor(4) As Single
        Dim CostPerValue As Single, ItemValue As Single, ItemCostMult As Single
        Dim InitialQty As Integer
        Dim PumpStr As String
        Dim KBaseCostPlus As Boolean
        Dim CostDBStr As String
        Dim I As Integer, J As Integer, K As Integer, pointerJ As Integer, ItemNumber As Integer
        Dim AvgFluidWeight As Double, AvgFluidWeight34 As Double
        Dim UsesUnitBasedCost As Boolean
        Dim SimTime As Integer, TransFileNumber As Integer, TransIndex As Integer
        Dim StartTime As Single, EndTime As Single
        Dim ParallelPipeDataType As optobjCategoryEnum
        Dim DiaChange As diaChangeEnum
        Dim ObjUsesNewTypical As Boolean
        Dim UniquePipeJ As UniquePipe

        ' TotalCostValue is an accumulator for the pipe, junction, group and added-loss passes
        ' below, so it must start at zero on each call.
        TotalCostValue = 0

        'Create constant variable for faster processing
        If IsAutomatedSizingUsedAny() Then
            ' The selected category decides whether pipes are costed by engineering measures or by
            ' monetary items. Junctions and added losses are only costed when this is monetary.
            ParallelPipeDataType = OptimizationData.ObjectiveCategory
        Else
            ParallelPipeDataType = CostSettings.CostDataType
        End If

        'Diameter used for the costs
        If CalledFromDisplay Then
            If IsAutomatedSizingUsedAny() Then
                DiaChange = diaChangeEnum.diaANSSized
            Else
                DiaChange = diaChangeEnum.diaInput
            End If
        Else
            DiaChange = diaChangeEnum.diaSolver
        End If

        'Cycle through and optimize each pipe
        For PipeIndex = 1 To MaxPipeIndex

            'Reset the pipe's cost type stuff
            PipeObj(PipeIndex).ResetCostTypeAmounts(NumCostTypes, objtypesEnum.objtypePipe)

            'Check that pipe is being optimized
            If PipeObj(PipeIndex).OptimizeFlag >= optlevelEnum.optlevelCostInObjective Or (IncludeNonOptimized And PipeObj(PipeIndex).OptimizeFlag = optlevelEnum.optlevelCostReportOnly) Then

                'Get closest discrete pipe information
                GetClosestDiscretePipe(PipeIndex, IUPipeScaleFactor(1), IUPipeScaleFactor(2), IUPipeIndex(1), IUPipeIndex(2), IUPipeScaleFactor(3), IUPipeScaleFactor(4), IUPipeIndex(3), IUPipeIndex(4), Not CalledFromDisplay)

                ' The bracket is stored on the pipe so that the added-loss pass at the end of this
                ' routine can restore it without calling GetClosestDiscretePipe again.
                With PipeObj(PipeIndex)
                    .UPipeScale1 = IUPipeScaleFactor(1)
                    .UPipeScale2 = IUPipeScaleFactor(2)
                    .UPipeIndex1 = IUPipeIndex(1)
                    .UPipeIndex2 = IUPipeIndex(2)
                End With

                'Determine if the pipe compares to a typical size
                ObjUsesNewTypical = False
                ' A pipe counts as a typical size when it matches exactly one discrete size. That
                ' happens when only the first index is set, or when both indices are the same. For
                ' example, indices (5,0) or (5,5) give True, while (5,6) gives False.
                If IUPipeIndex(1) > 0 And IUPipeIndex(2) < 1 Then
                    ObjUsesNewTypical = True
                ElseIf IUPipeIndex(1) > 0 And IUPipeIndex(2) > 0 Then
                    'Add case for one industry standard
                    If IUPipeIndex(1) = IUPipeIndex(2) Then
                        ObjUsesNewTypical = True
                    End If
                End If

                'Calculate cost for this pipe
                JctCost = 0
                ' This loops over each requested cost type. Despite its name, JctCost here holds
                ' the running cost of the current pipe across all cost types.
                For J = 1 To NumCostTypes
                    CostTypeValue = 0
                    ' The multiplier defaults to 1, so engineering costs, and monetary costs
                    ' without full cost info, are used unscaled.
                    ItemCostMult = 1 '(scaler, kbase and unit based cost)

                    'Check if there is a one-time cost
                    If ParallelPipeDataType = optobjCategoryEnum.optobjCatMonetary And ShowFullCostInfo() Then
                        'Get the multiplier
                        ItemCostMult = PipeObj(PipeIndex).GetCostMult(CostTypes(J)) * Convert_To_Decimal(PipeObj(PipeIndex).CostMultUnits)
                    End If

                    ' In the engineering branch, each cost type maps to a physical quantity of the
                    ' pipe instead of a cost item. Cost types not listed in the Select stay at 0.
                    If ParallelPipeDataType = optobjCategoryEnum.optobjCatEngineering Then 'Engineering based costs

                        'cost is 0 if initial candidate and in selected file
                        If IsAutomatedSizingUsedAny() Then
                            ' With automated sizing, a pipe flagged ZeroCostIfOptIsInitial gets
                            ' zero cost when all of the following hold: it is at a single typical
                            ' size, it is in the objective, and its current Size and MaterialType
                            ' equal that discrete size. Continue For skips the parallel-pipe
                            ' multiply and the storing step at the end of the loop, which is why
                            ' the amount is stored here.
                            If PipeObj(PipeIndex).ZeroCostIfOptIsInitial And ObjUsesNewTypical Then
                                If PipeObj(PipeIndex).OptimizeFlag >= optlevelEnum.optlevelCostInObjective Then
                                    If PipeObj(PipeIndex).Size = UniquePipeSet(IUPipeIndex(1)).MaterialSize And PipeObj(PipeIndex).MaterialType = UniquePipeSet(IUPipeIndex(1)).MaterialType Then
                                        CostTypeValue = 0
                                        If UpdateObjectCosts Then
                                            With PipeObj(PipeIndex)
                                                .CostType(J) = CostTypes(J)
                                                .CostTypeAmount(J) = CostTypeValue
                                            End With
                                        End If
                                        JctCost += CostTypeValue
                                        Continue For
                                    End If
                                End If
                            End If
                        End If

                        'Assign a value based on an engineering measurement
                        Select Case CostTypes(J)
                            Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                                With PipeObj(PipeIndex)
                                    ' Flow volume is the flow area times the total length in feet,
                                    ' using the solver diameter.
                                    CostTypeValue = .Area(diaChangeEnum.diaSolver) * .LengthTotalFeet
                                End With

                            Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                                With PipeObj(PipeIndex)
                                    If .Geometry <> sysAnnulus Then
                                        ' The inner surface is the circumference times the length.
                                        ' For example, an ID of 0.5 ft and a length of 100 ft give
                                        ' 3.1415927 × 0.5 × 100 ≈ 157.08 sq ft.
                                        CostTypeValue = 3.1415927 * .IDFeet(DiaChange) * .LengthTotalFeet
                                    Else
                                        'Annulus geometry
                                        CostTypeValue = 2 * (.DuctWidthFeet(diaChangeEnum.diaSolver) + .DuctHeightFeet(diaChangeEnum.diaSolver)) * .LengthTotalFeet
                                    End If
                                End With

                            ' Pipe weight and fluid weight share one calculation. Both are derived
                            ' from the discrete sizes' LbmMassPerFt.
                            Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                                If PipeObj(PipeIndex).Geometry <> sysAnnulus Then
                                    ' The mass per foot is a weighted blend of the two bracketing
                                    ' sizes, then multiplied by the length. For example, 10 lbm/ft
                                    ' × 0.6 + 12 lbm/ft × 0.4 = 10.8 lbm/ft, which over 100 ft
                                    ' gives 1080. If the first index is 0, the value stays at the
                                    ' 0 set at the start of the cost-type loop.
                                    If IUPipeIndex(1) > 0 Then CostTypeValue = UniquePipeSet(IUPipeIndex(1)).LbmMassPerFt * IUPipeScaleFactor(1)
                                    If IUPipeIndex(2) > 0 Then CostTypeValue += UniquePipeSet(IUPipeIndex(2)).LbmMassPerFt * IUPipeScaleFactor(2)
                                    CostTypeValue *= PipeObj(PipeIndex).LengthTotalFeet
                                Else
                                    'Annulus pipes
                                    If IUPipeIndex(2) = 0 Then
                                        AvgFluidWeight = UniquePipeSet(IUPipeIndex(1)).LbmMassPerFt
                                    Else
                                        If IUPipeIndex(1) > 0 Then AvgFluidWeight = UniquePipeSet(IUPipeIndex(1)).LbmMassPerFt * IUPipeScaleFactor(1)
                                        If IUPipeIndex(2) > 0 Then AvgFluidWeight += UniquePipeSet(IUPipeIndex(2)).LbmMassPerFt * IUPipeScaleFactor(2)
                                    End If
                                    ' Slots 3 and 4 give a second mass per foot. When both are 0,
                                    ' only the first pair is used. When only slot 4 is 0, slot 3's
                                    ' size is taken whole.
                                    If IUPipeIndex(3) = 0 And IUPipeIndex(4) = 0 Then
                                        'Nothing required
                                    ElseIf IUPipeIndex(4) = 0 Then
                                        AvgFluidWeight34 = UniquePipeSet(IUPipeIndex(3)).LbmMassPerFt
                                    Else
                                        If IUPipeIndex(3) > 0 Then AvgFluidWeight34 = UniquePipeSet(IUPipeIndex(3)).LbmMassPerFt * IUPipeScaleFactor(1)
                                        If IUPipeIndex(4) > 0 Then AvgFluidWeight34 += UniquePipeSet(IUPipeIndex(4)).LbmMassPerFt * IUPipeScaleFactor(2)
                                    End If
                                    If IUPipeIndex(3) = 0 And IUPipeIndex(4) = 0 Then
                                        CostTypeValue = AvgFluidWeight * PipeObj(PipeIndex).LengthTotalFeet
                                    Else
                                        ' When the second pair exists, the two averages are
                                        ' weighted by scale factors 3 and 4 before being
                                        ' multiplied by the length.
                                        CostTypeValue = (AvgFluidWeight * IUPipeScaleFactor(3) + AvgFluidWeight34 * IUPipeScaleFactor(4)) * PipeObj(PipeIndex).LengthTotalFeet
                                    End If
                                End If
                        End Select

                    ElseIf ParallelPipeDataType = optobjCategoryEnum.optobjCatMonetary Then
                        'Perform monetary cost calculations
                        If ShowFullCostInfo() Then
                            'Get the multiplier for a one-time cost
                            ItemCostMult = PipeObj(PipeIndex).GetCostMult(CostTypes(J)) * Convert_To_Decimal(PipeObj(PipeIndex).CostMultUnits)
                        Else
                            ' Without full cost info the monetary result is unscaled. With it, the
                            ' one-time multiplier comes from the pipe's cost multiplier for this
                            ' cost type, converted to a decimal.
                            ItemCostMult = 1
                        End If

                        ' This prices each of the two bracketing discrete sizes in turn. When
                        ' there is no second size, the Exit For below stops after K = 1.
                        For K = 1 To 2
                            CostValue = 0
                            ' UniquePipeJ is the discrete size being priced. All of the cost items
                            ' searched below belong to that size, not to the pipe object.
                            UniquePipeJ = UniquePipeSet(IUPipeIndex(K))

                            'Add the data for this one pipe
                            For ItemNumber = 1 To UniquePipeJ.NumCostItems
                                'Check if each item should be included
                                KBaseCostPlus = False

                                'Initial check of cost and refers to type
                                If UniquePipeJ.CostItem(ItemNumber).CostType = CostTypes(J) And UniquePipeJ.CostItem(ItemNumber).RefersToType = optcostcatPipe Then
                                    ' An item is used only when its cost type matches and it
                                    ' refers to pipes. A KBase item must also carry this pipe's
                                    ' Number as its ObjTag. A straight item must have its cost
                                    ' database description in use by this pipe.
                                    If UniquePipeJ.CostItem(ItemNumber).IsKBaseCost Then
                                        'KBase Cost
                                        If UniquePipeJ.CostItem(ItemNumber).ObjTag = PipeObj(PipeIndex).Number Then
                                            KBaseCostPlus = True
                                        End If
                                    Else
                                        'Straight Cost - check database
                                        If PipeObj(PipeIndex).IsCostDBUsed(UniquePipeJ.CostItem(ItemNumber).CostDBDesc) Then
                                            KBaseCostPlus = True
                                        End If
                                    End If
                                End If

                                If KBaseCostPlus Then

                                    'Initialize variables used in cost calcs
                                    ItemValue = 1
                                    ' CostPerValue is the quantity the item is charged against.
                                    ' For example, if the system life converts to 1000 hours, a
                                    ' per-time-per-length item on a 50 ft pipe uses 1000 × 50 =
                                    ' 50000. Per-weight uses LbmMassPerFt × length.
                                    Select Case UniquePipeJ.CostItem(ItemNumber).CostPer
                                        Case costperEnum.costperItem
                                            CostPerValue = 1 ' per item

                                        Case costperEnum.costperTime
                                            CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)

                                        Case costperEnum.costperLength
                                            CostPerValue = PipeObj(PipeIndex).LengthTotalFeet

                                        Case costperEnum.costperWeight
                                            CostPerValue = UniquePipeJ.LbmMassPerFt * PipeObj(PipeIndex).LengthTotalFeet

                                        Case costperEnum.costperTimeperItem
                                            CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)

                                        Case costperEnum.costperTimeperLength
                                            'multiply by pipe length
                                            CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                                            CostPerValue *= PipeObj(PipeIndex).LengthTotalFeet

                                        Case costperEnum.costperTimeperMass
                                            'multiply by pipe weight
                                            CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                                            CostPerValue = CostPerValue * UniquePipeJ.LbmMassPerFt * PipeObj(PipeIndex).LengthTotalFeet

                                        Case Else
                                            ' Any CostPer value not listed above prices the item
                                            ' against 0.
                                            CostPerValue = 0
                                    End Select

                                    If UniquePipeJ.CostItem(ItemNumber).IsKBaseCost Then
                                        ' A KBase item is evaluated from the pipe ID under the
                                        ' chosen diameter source. A straight item is evaluated
                                        ' from CostPerValue, with ItemValue left at 1, the pipe's
                                        ' service window, no unit-based pricing, and -1 in place
                                        ' of a time step.
                                        CostValue += UniquePipeJ.CostItem(ItemNumber).CalcKBaseCost(PipeIndex, objtypesEnum.objtypePipe, PipeObj(PipeIndex).IDFeet(DiaChange))
                                    Else
                                        'For a straight cost, calc cost
                                        CostValue += UniquePipeJ.CostItem(ItemNumber).CalcCostItemValue(CostPerValue, ItemValue, PipeObj(PipeIndex).ServiceStart, PipeObj(PipeIndex).ServiceEnd, PipeObj(PipeIndex).ServiceUnits, False, -1)
                                    End If

                                    ' When several items match, the description stored is the one
                                    ' from the last matching item.
                                    If UpdateObjectCosts Then PipeObj(PipeIndex).CostTypeDBDesc(J) = UniquePipeJ.CostItem(ItemNumber).CostDBDesc
                                End If
                            Next
                            ' With automated sizing, material and installation costs of this
                            ' discrete size are zeroed for a flagged, in-objective pipe whose
                            ' current Size and MaterialType already equal that size. Other cost
                            ' types keep their value.
                            If IsAutomatedSizingUsedAny() Then
                                If PipeObj(PipeIndex).ZeroCostIfOptIsInitial Then
                                    If PipeObj(PipeIndex).OptimizeFlag >= optlevelEnum.optlevelCostInObjective Then
                                        'cost is 0 if initial candidate and in selected file
                                        If CostTypes(J) = optobjCostTypeEnum.optobjCostTypeMaterial Or CostTypes(J) = optobjCostTypeEnum.optobjCostTypeInstallation Then
                                            'Change cost if material or installation and known cost exists
                                            If PipeObj(PipeIndex).Size = UniquePipeSet(IUPipeIndex(K)).MaterialSize And PipeObj(PipeIndex).MaterialType = UniquePipeSet(IUPipeIndex(K)).MaterialType Then CostValue = 0
                                        End If
                                    End If
                                End If
                            End If

                            ' With one size, its cost is taken in full. With two, each cost is
                            ' weighted by its scale factor. For example, costs of 100 and 140 with
                            ' factors 0.75 and 0.25 give 110, before ItemCostMult is applied.
                            If IUPipeIndex(2) = 0 Then
                                CostTypeValue += CostValue * ItemCostMult
                                Exit For
                            Else
                                CostTypeValue += IUPipeScaleFactor(K) * CostValue * ItemCostMult
                            End If
                        Next
                    End If

                    'Adjust cost for number of parallel pipes
                    If PipeObj(PipeIndex).NumParallelPipes > 1 Then CostTypeValue *= PipeObj(PipeIndex).NumParallelPipes

                    'update cost & add to total
                    If UpdateObjectCosts Then
                        ' The per-type amount is stored on the pipe only when UpdateObjectCosts is
                        ' set. It is always added into the pipe's running cost.
                        With PipeObj(PipeIndex)
                            .CostType(J) = CostTypes(J)
                            .CostTypeAmount(J) = CostTypeValue
                        End With
                    End If
                    JctCost += CostTypeValue

                Next J

                'Update value for pipe itself
                TotalCostValue = TotalCostValue + JctCost
                ' SolverCost holds the pipe-pass cost here. The added-loss pass later adds to it,
                ' so it is not reset a second time in this routine.
                PipeObj(PipeIndex).SolverCost = JctCost
            End If
        Next PipeIndex

        'Now add costs for junctions
        For JctIndex = 1 To MaxJctIndex
            ' Each junction is reset before the qualification test, whatever its optimization
            ' level or the cost category.
            JctObj(JctIndex).ResetCostTypeAmounts(NumCostTypes)
            ' Junctions are only costed in monetary mode. Their qualification uses
            ' JctOptimizationLevel, with the same thresholds as pipes.
            If (JctObj(JctIndex).JctOptimizationLevel >= optlevelEnum.optlevelCostInObjective Or (IncludeNonOptimized And JctObj(JctIndex).JctOptimizationLevel = optlevelEnum.optlevelCostReportOnly)) And ParallelPipeDataType = optobjCategoryEnum.optobjCatMonetary Then
                With JctObj(JctIndex)
                    'Cost represents an intrinsic value to the object
                    JctCost = 0
                    ' For each cost type, TotalJctCost sums every selected cost item of the
                    ' junction, scaled by its multiplier.
                    For J = 1 To NumCostTypes
                        TotalJctCost = 0
                        For K = 1 To .NumCostItems
                            KBaseCostPlus = False

                            'Initial check of cost and refers to type
                            If .CostItem(K).CostType = CostTypes(J) Then
                                ' A straight pump item is used directly when no configuration is
                                ' current or PumpType is non-zero. Otherwise the second
                                ' comma-separated field of RefersToName is split into
                                ' configuration text. The item is used if that text is empty or
                                ' equals the current configuration's text. Non-pump items and
                                ' KBase items are used whenever their cost type matches.
                                If .JctType = JunctionTypeEnum.PUMP And Not .CostItem(K).IsKBaseCost Then
                                    'Straight Cost - check config
                                    If .JPump.CurrentConfig = 0 Or .JPump.PumpType <> 0 Then
                                        KBaseCostPlus = True
                                    Else
                                        'Must be unique by config - Parallel pumps
                                        PumpStr = GetFieldFromReference(2, .CostItem(K).RefersToName, sepTypeEnum.SepTypeComma)
                                        SplitPumpConfigRefersTo(PumpStr, CostDBStr)
                                        If String.IsNullOrEmpty(CostDBStr) Then
                                            KBaseCostPlus = True
                                        ElseIf CostDBStr = BuildPumpConfigReferToText(.JPump.PumpConfig(.JPump.CurrentConfig)) Then
                                            KBaseCostPlus = True
                                        End If
                                    End If
                                Else 'KBase Costs
                                    If .CostItem(K).IsKBaseCost Then
                                        KBaseCostPlus = True
                                    Else
                                        KBaseCostPlus = True
                                    End If
                                End If
                            ElseIf .IsKBaseJct And CostTypes(J) = optobjCostTypeEnum.optobjCostTypeOperation And .CostItem(K).CostType = optobjCostTypeEnum.optobjCostTypeOperation Then
                                KBaseCostPlus = True
                            End If

                            If KBaseCostPlus Then
                                ' These values are reset for each selected item. For pumps,
                                ' CostValueLong then gathers the cost over all time steps of that
                                ' item.
                                ItemValue = 1
                                UsesUnitBasedCost = False
                                CostValueLong = 0
                                'Loop for the time steps when transient results are displayed
                                If XTSEnabled AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS AndAlso CalledFromDisplay Then
                                    SimTime = 0
                                Else
                                    SimTime = -1
                                End If
' The code re-enters here through the GoTo below, once for each sampled time step. Cases that set
' SimTime to -1 run once. A pass that leaves SimTime at 0 or more, such as the transient energy
' case for pumps, runs again at the next step.
SimulateCostAtNextTimeStep:
                                Select Case .CostItem(K).CostPer
                                    ' For per-item prices, ItemValue becomes a sizing value when
                                    ' the item has a size-scale table or is KBase. That value is
                                    ' the pump power, the valve result in gpm/psid^0.5, or the
                                    ' connected pipe ID for other junctions.
                                    Case costperEnum.costperItem, costperEnum.costperTimeperItem
                                        CostPerValue = 1 ' per item
                                        If Not EmptyString(.CostItem(K).SizeScaleTable) Or .CostItem(K).IsKBaseCost Then

                                            'If junction is pump then get the pump power from the transient or static results
                                            If .JctType = JunctionTypeEnum.PUMP Then
                                                ReDim Temp49(1)
                                                ReDim Temp50(1)
                                                Temp50(1) = JctIndex
                                                ' In transient mode, the maximum of output field 7
                                                ' for this pump is read from the transient file.
                                                ' Otherwise the pump's overall power is taken from
                                                ' the static summary in BTU/s.
                                                If SimTime >= 0 Then
                                                    TransFileNumber = 0
                                                    TransIndex = GetTransFileIndexFromTag(TransFileNumber, TransObjTypeEnum.TransObjTypePump, JctObj(JctIndex).Number, 0)
                                                    Temp49(1) = GetValueFromTransFile(TransFileNumber, TransObjTypeEnum.TransObjTypePump, TransIndex, 7, -1, MaxMinEnum.MaxFlag)
                                                Else
                                                    GetPumpSumOutputVars(1, Temp50, Temp49, pumpsumOutputEnum.pumpsumOverallPower, "BTU/s", 1, False, True, -1, CalledFromDisplay)
                                                End If

                                                ' Only results above the GetSpecialOutputFlags
                                                ' threshold are used. Anything at or below it falls
                                                ' back to an ItemValue of 1.
                                                If Temp49(1) > GetSpecialOutputFlags(0, True) Then
                                                    If .CostItem(K).IsKBaseCost Then
                                                        ' KBase items get the power converted to horsepower.
                                                        ' Straight items get the raw BTU/s value.
                                                        ItemValue = Convert_From_Btu_p_s("hp") * Temp49(1)
                                                    Else
                                                        ItemValue = Temp49(1)
                                                    End If
                                                Else
                                                    ItemValue = 1
                                                End If
                                                ' Non-operation costs are priced as unit-based
                                                ' unless the optimization status is
                                                ' best-feasible-but-not-optimal or the optimize
                                                ' level is the database level. When unit-based, the
                                                ' discrete cost info is also recorded further down.
                                                If Not .CostItem(K).CostType = optobjCostTypeEnum.optobjCostTypeOperation Then
                                                    If (CurrentOptimizationStatus <> OptimizeStatusEnum.optimizeStateBestFeasibleButNotOptimal) And (OptimizationData.OptimizeLevel <> optobjOptimizeLevelEnum.optdegreesOptimizeDB) Then UsesUnitBasedCost = True
                                                End If

                                            ElseIf .JctType = JunctionTypeEnum.VALVE Then
                                                'Get transient analysis or static analysis result
                                                ReDim Temp49(1)
                                                ReDim Temp50(1)
                                                Temp50(1) = JctIndex
                                                ' Valves follow the same pattern as pumps: the
                                                ' maximum of field 7 from the transient file, or the
                                                ' static valve summary in gpm/psid^0.5. Results at
                                                ' or below the threshold fall back to 1.
                                                If SimTime >= 0 Then
                                                    TransFileNumber = 0
                                                    TransIndex = GetTransFileIndexFromTag(TransFileNumber, TransObjTypeEnum.TransObjTypeValve, JctObj(JctIndex).Number, 0)
                                                    Temp49(1) = GetValueFromTransFile(TransFileNumber, TransObjTypeEnum.TransObjTypeValve, TransIndex, 7, -1, MaxMinEnum.MaxFlag)
                                                Else
                                                    GetValveSumOutputVars(1, Temp50, Temp49, 7, "gpm/psid^0.5", 1, True, -1, CalledFromDisplay)
                                                End If

                                                If Temp49(1) > GetSpecialOutputFlags(0, True) Then
                                                    ItemValue = Temp49(1)
                                                Else
                                                    ItemValue = 1
                                                End If

                                                If Not .CostItem(K).CostType = optobjCostTypeEnum.optobjCostTypeOperation Then
                                                    If (CurrentOptimizationStatus <> OptimizeStatusEnum.optimizeStateBestFeasibleButNotOptimal) And (OptimizationData.OptimizeLevel <> optobjOptimizeLevelEnum.optdegreesOptimizeDB) Then UsesUnitBasedCost = True
                                                End If
                                            Else
                                                ' A junction with MaxNumPipes equal to 2 uses the ID
                                                ' of its first connected pipe. An unknown pipe tag
                                                ' gives 1. PipeIndex is reused here as a scratch
                                                ' variable, since the pipe pass has finished.
                                                If .MaxNumPipes = 2 Then
                                                    PipeNumber = .PipeNumber(1)
                                                    PipeIndex = PipeIndexFromTag(PipeNumber)
                                                    If PipeIndex > 0 Then
                                                        ItemValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                                    Else
                                                        ItemValue = 1
                                                    End If
                                                Else
                                                    ' Otherwise the largest connected ID is used. For
                                                    ' example, IDs of 0.5, 0.75 and 0.33 ft give 0.75.
                                                    ' If no connected tag resolves, the value stays 0.
                                                    ItemValue = 0 'Need the largest size for when there are several pipes connected to a junction
                                                    For pointerJ = 1 To .NumberOfPipes
                                                        PipeNumber = .PipeNumber(pointerJ)
                                                        PipeIndex = PipeIndexFromTag(PipeNumber)
                                                        If PipeIndex > 0 Then
                                                            If PipeObj(PipeIndex).IDFeet(DiaChange) > ItemValue Then
                                                                ItemValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                        ' For per-time-per-item prices, the item is still sized as
                                        ' above, but is charged against the system life in hours
                                        ' instead of 1.
                                        If .CostItem(K).CostPer = costperEnum.costperTimeperItem Then
                                            CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                                        End If
                                        SimTime = -1

                                    Case costperEnum.costperTime
                                        CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                                        SimTime = -1

                                    ' Per-diameter prices use the same connected-pipe rule as the
                                    ' sizing above: the first pipe's ID for two-pipe junctions,
                                    ' else the largest ID. Unresolved pipes give 0 here instead of
                                    ' 1.
                                    Case costperEnum.costperDiameter
                                        If .MaxNumPipes = 2 Then
                                            PipeNumber = .PipeNumber(1)
                                            PipeIndex = PipeIndexFromTag(PipeNumber)
                                            If PipeIndex > 0 Then
                                                CostPerValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                            Else
                                                CostPerValue = 0
                                            End If
                                        Else
                                            CostPerValue = 0
                                            For pointerJ = 1 To .NumberOfPipes
                                                PipeNumber = .PipeNumber(pointerJ)
                                                PipeIndex = PipeIndexFromTag(PipeNumber)
                                                If PipeIndex > 0 Then
                                                    If PipeObj(PipeIndex).IDFeet(DiaChange) > CostPerValue Then
                                                        CostPerValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                                    End If
                                                End If
                                            Next pointerJ
                                        End If
                                        SimTime = -1

                                    ' Per-power prices are charged against the pump's power in
                                    ' BTU/s, from the transient maximum or the static summary.
                                    ' Values at or below the threshold charge against 0.
                                    Case costperEnum.costperPower

                                        If .JctType = JunctionTypeEnum.PUMP Then

                                            'Add mechanical and/or thermal power needs here
                                            ReDim Temp49(1)
                                            ReDim Temp50(1)
                                            Temp50(1) = JctIndex

                                            If SimTime >= 0 Then
                                                TransFileNumber = 0
                                                TransIndex = GetTransFileIndexFromTag(TransFileNumber, TransObjTypeEnum.TransObjTypePump, JctObj(JctIndex).Number, 0)
                                                Temp49(1) = GetValueFromTransFile(TransFileNumber, TransObjTypeEnum.TransObjTypePump, TransIndex, 7, -1, MaxMinEnum.MaxFlag)
                                            Else
                                                GetPumpSumOutputVars(1, Temp50, Temp49, pumpsumOutputEnum.pumpsumOverallPower, "BTU/s", 1, False, True, -1, CalledFromDisplay)
                                            End If

                                            If Temp49(1) > GetSpecialOutputFlags(0, True) Then
                                                CostPerValue = Temp49(1)
                                            Else
                                                CostPerValue = 0
                                            End If

                                            If Not .CostItem(K).CostType = optobjCostTypeEnum.optobjCostTypeOperation Then
                                                If (CurrentOptimizationStatus <> OptimizeStatusEnum.optimizeStateBestFeasibleButNotOptimal) And (OptimizationData.OptimizeLevel <> optobjOptimizeLevelEnum.optdegreesOptimizeDB) Then UsesUnitBasedCost = True
                                            End If
                                        End If
                                        SimTime = -1

                                    Case costperEnum.costperEnergy

                                        If .JctType = JunctionTypeEnum.PUMP Then

                                            'Add mechanical and/or thermal power needs here
                                            ReDim Temp49(1)
                                            ReDim Temp50(1)
                                            Temp50(1) = JctIndex

                                            If SimTime >= 0 Then
                                                'Get the value at the minimum (lowest) flow
                                                TransFileNumber = 0
                                                TransIndex = GetTransFileIndexFromTag(TransFileNumber, TransObjTypeEnum.TransObjTypePump, JctObj(JctIndex).Number, 0)
                                                ' In transient mode, the value at the current
                                                ' SimTime is read using the minimum flag, one sample
                                                ' per pass.
                                                Temp49(1) = GetValueFromTransFile(TransFileNumber, TransObjTypeEnum.TransObjTypePump, TransIndex, 7, SimTime, MaxMinEnum.MinFlag)

                                                If Temp49(1) > GetSpecialOutputFlags(0, True) Then
                                                    'Energy over the time step interval
                                                    CostPerValue = (Convert_From_Btu_p_s("kW") * Temp49(1)) * ComponentData.TransientControl.TimeStepSeconds * ComponentData.TransientControl.Frequency / 3600
                                                    If JctObj(JctIndex).JPump.NumPumps <> 0 Then
                                                        ' The energy is divided by the absolute number of
                                                        ' pumps here. The resulting pump cost is multiplied
                                                        ' by that same count at the end of the pump branch.
                                                        CostPerValue /= Math.Abs(JctObj(JctIndex).JPump.NumPumps) 'Adjust for number of pumps and flowdir
                                                    End If
                                                Else
                                                    CostPerValue = 0
                                                End If

                                            Else
                                                'For static analysis
                                                GetPumpSumOutputVars(1, Temp50, Temp49, pumpsumOutputEnum.pumpsumOverallPower, "kW", 1, False, True, -1, CalledFromDisplay)
                                                ' The static energy is power in kW times the system
                                                ' life in hours. For example, 5 kW over a life of
                                                ' 1000 hours gives 5000 kWh. It is 0 when the life
                                                ' units are not recognised or the power is at or
                                                ' below the threshold.
                                                If UnitsExist(CostSettings.SystemLifeUnits) And Temp49(1) > GetSpecialOutputFlags(0, True) Then
                                                    CostPerValue = Temp49(1) * CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                                                    If JctObj(JctIndex).JPump.NumPumps <> 0 Then CostPerValue /= Math.Abs(JctObj(JctIndex).JPump.NumPumps) 'Adjust for number of pumps and flowdir
                                                Else
                                                    CostPerValue = 0
                                                End If
                                                SimTime = -1
                                            End If
                                        End If

                                End Select

                                'The mult for pumps and valves are set based on the cost group
                                If .JctType = JunctionTypeEnum.PUMP Then
                                    ' Pumps and valves apply their cost multiplier only when this
                                    ' cost type has no maximum cost group and full cost info is
                                    ' shown. Otherwise the multiplier is 1.
                                    ItemCostMult = 1
                                    If EmptyString(.GetMaxCostGroup(CostTypes(J))) And ShowFullCostInfo() Then ItemCostMult = .GetCostMult(CostTypes(J)) * Convert_To_Decimal(.CostMultUnits)

                                    If .CostItem(K).IsKBaseCost Then
                                        ' The KBase pump cost is sized by ItemValue. The straight
                                        ' cost also receives the unit-based flag and the current
                                        ' SimTime, so each transient pass is priced at its own
                                        ' step.
                                        PumpCostValue = .CostItem(K).CalcKBaseCost(JctIndex, objtypesEnum.objtypeJct, ItemValue)
                                    Else
                                        'Straight cost - check the per value
                                        PumpCostValue = .CostItem(K).CalcCostItemValue(CostPerValue, ItemValue, .ServiceStart, .ServiceEnd, .ServiceUnits, UsesUnitBasedCost, SimTime)
                                    End If
                                    'Multiply cost value with number of pumps
                                    If JctObj(JctIndex).JPump.NumPumps <> 0 Then PumpCostValue *= Math.Abs(JctObj(JctIndex).JPump.NumPumps)
                                    ' For pumps, the cost is added at each time step, both to
                                    ' CostValueLong and to the junction total. Valves and fittings
                                    ' below assign CostValueLong, so they keep only their last
                                    ' value.
                                    CostValueLong += PumpCostValue
                                    TotalJctCost += (PumpCostValue * ItemCostMult)
                                ElseIf .JctType = JunctionTypeEnum.VALVE Then
                                    ItemCostMult = 1
                                    If EmptyString(.GetMaxCostGroup(CostTypes(J))) And ShowFullCostInfo() Then ItemCostMult = .GetCostMult(CostTypes(J)) * Convert_To_Decimal(.CostMultUnits)

                                    If .CostItem(K).IsKBaseCost Then
                                        CostValueLong = .CostItem(K).CalcKBaseCost(JctIndex, objtypesEnum.objtypeJct, ItemValue)
                                    Else
                                        CostValueLong = .CostItem(K).CalcCostItemValue(CostPerValue, ItemValue, .ServiceStart, .ServiceEnd, .ServiceUnits, UsesUnitBasedCost, -1)
                                    End If

                                    TotalJctCost += (CostValueLong * ItemCostMult)

                                Else
                                    'Fitting
                                    If ShowFullCostInfo() Then
                                        ' Fittings apply the multiplier whenever full cost info is
                                        ' shown, without the cost-group check used for pumps and
                                        ' valves.
                                        ItemCostMult = .GetCostMult(CostTypes(J)) * Convert_To_Decimal(.CostMultUnits)
                                    Else
                                        ItemCostMult = 1
                                    End If

                                    If .CostItem(K).IsKBaseCost Then
                                        CostValueLong = .CostItem(K).CalcKBaseCost(JctIndex, objtypesEnum.objtypeJct, ItemValue)
                                    Else
                                        ' Fittings are never priced as unit-based, and they always
                                        ' use -1 in place of a time step.
                                        CostValueLong = .CostItem(K).CalcCostItemValue(CostPerValue, ItemValue, .ServiceStart, .ServiceEnd, .ServiceUnits, False, -1)
                                    End If

                                    TotalJctCost += (CostValueLong * ItemCostMult)

                                End If

                                ' The loop advances by Frequency steps until TotalTimeSteps is
                                ' reached. For example, a Frequency of 10 with 100 total steps
                                ' evaluates steps 0, 10, …, 90, which is ten passes.
                                If SimTime >= 0 Then
                                    SimTime += ComponentData.TransientControl.Frequency
                                    If SimTime >= ComponentData.TransientControl.TotalTimeSteps Then
                                        SimTime = -1
                                    Else
                                        GoTo SimulateCostAtNextTimeStep
                                    End If
                                End If

                                If UpdateObjectCosts Then
                                    .CostTypeDBDesc(J) = .CostItem(K).CostDBDesc
                                    ' The discrete cost info is recorded only for unit-based
                                    ' items. It receives CostValueLong, which for pumps is the
                                    ' total over all time steps.
                                    If UsesUnitBasedCost Then .AddDiscreteCostInfo(CInteger(CStr(CostTypes(J)), False), CostValueLong, .CostItem(K).ScaleXValueUsed, .CostItem(K).CostDBDesc, .CostItem(K).SizeScaleTable)
                                End If
                            End If
                        Next

                        'Cumulative costs multiplied by ratio of total usage to simulated time
                        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS AndAlso CalledFromDisplay AndAlso CostTypes(J) = optobjCostTypeEnum.optobjCostTypeOperation Then
                            StartTime = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)
                            EndTime = (ComponentData.TransientControl.StopTimeSeconds - ComponentData.TransientControl.StartTimeSeconds) / 3600
                            If EndTime < StartTime Then
                                TotalJctCost = TotalJctCost * StartTime / EndTime
                            End If
                        End If
                        ' Unlike pipes, junction cost amounts are written whether or not
                        ' UpdateObjectCosts is set.
                        .CostType(J) = CostTypes(J)
                        .CostTypeAmount(J) = TotalJctCost
                        JctCost += TotalJctCost
                    Next
                    TotalCostValue = TotalCostValue + JctCost
                    ' The junction's SolverCost is its total over all cost types, and the same
                    ' amount has just been added into TotalCostValue.
                    .SolverCost = JctCost

                End With
            End If
        Next JctIndex

        'Adjust pipe and junction minimum cost to match group
        'Grouping can only occur in monetary objective function based optimization
        If ComponentData.WkspGroups.NumGroups > 0 And NumCostTypes > 0 And OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
            AdjustGroupCosts(NumCostTypes, CostTypes, TotalCostValue, IncludeNonOptimized)
        End If

        'Now add addl loss costs to the pipes
        For PipeIndex = 1 To MaxPipeIndex

            'Check that pipe is being optimized
            JctCost = 0
            ' This pass uses the same qualification as the pipe pass, but only in monetary mode.
            ' JctCost is reused to hold the pipe's added-loss total and is cleared for every pipe.
            If (PipeObj(PipeIndex).OptimizeFlag >= optlevelEnum.optlevelCostInObjective Or (IncludeNonOptimized And PipeObj(PipeIndex).OptimizeFlag = optlevelEnum.optlevelCostReportOnly)) And ParallelPipeDataType = optobjCategoryEnum.optobjCatMonetary Then

                'Determine if an addl loss exists for this pipe
                If Not AddnlLossExist(PipeIndex) Then
                    'Reset the existing costs
                    PipeObj(PipeIndex).ResetCostTypeAmounts(0, objtypesEnum.objtypeAddLoss)
                ElseIf ParallelPipeDataType = optobjCategoryEnum.optobjCatEngineering Then 'Engineering based costs

                    'Reset the existing costs
                    PipeObj(PipeIndex).ResetCostTypeAmounts(0, objtypesEnum.objtypeAddLoss)
                Else
                    'Reset the existing costs
                    PipeObj(PipeIndex).ResetCostTypeAmounts(NumCostTypes, objtypesEnum.objtypeAddLoss)

                    'Monetary based costs
                    Dim AddLossCostTypeCostValue(NumCostTypes) As Double

                    'Cycle through each addl loss
                    With PipeObj(PipeIndex)
                        ' The bracketing sizes are restored from the values this pipe stored in
                        ' the pipe pass, which ran for every pipe that can reach this point.
                        IUPipeScaleFactor(1) = .UPipeScale1
                        IUPipeScaleFactor(2) = .UPipeScale2
                        IUPipeIndex(1) = .UPipeIndex1
                        IUPipeIndex(2) = .UPipeIndex2
                    End With
                    ' Each added loss contributes its quantity times the matching cost items. An
                    ' item matches only when its cost type matches, it refers to added losses, and
                    ' its RefersToName equals the loss ID as a string.
                    For I = 1 To PipeObj(PipeIndex).AddLossObj.NumAddLosses

                        'Get the quantity and ID
                        InitialQty = PipeObj(PipeIndex).AddLossObj.Quantity(I)
                        CostDBStr = ToSTR(PipeObj(PipeIndex).AddLossObj.LossID(I))

                        'Cycle through each cost type for this addl loss
                        For J = 1 To NumCostTypes
                            For K = 1 To 2
                                'Add the data for this one pipe
                                CostValue = 0
                                ' The loop stops at the first empty discrete-size index, so a pipe
                                ' with a single size prices only K = 1.
                                If IUPipeIndex(K) = 0 Then Exit For
                                UniquePipeJ = UniquePipeSet(IUPipeIndex(K))
                                For ItemNumber = 1 To UniquePipeJ.NumCostItems
                                    'Only include costs for the ID matching the addl loss
                                    If UniquePipeJ.CostItem(ItemNumber).CostType = CostTypes(J) And UniquePipeJ.CostItem(ItemNumber).RefersToType = optcostcatAddLoss And UniquePipeJ.CostItem(ItemNumber).RefersToName = CostDBStr Then
                                        'Initialize variables used in cost calcs
                                        ItemValue = 1
                                        ' Per-item prices charge against 1, with ItemValue set to
                                        ' the pipe ID when a size-scale table exists. Per-time
                                        ' prices use the life in hours, and per-diameter prices
                                        ' use the pipe ID.
                                        Select Case UniquePipeJ.CostItem(ItemNumber).CostPer
                                            Case costperEnum.costperItem
                                                CostPerValue = 1
                                                If Not EmptyString(UniquePipeJ.CostItem(ItemNumber).SizeScaleTable) Then
                                                    If PipeIndex > 0 Then
                                                        ItemValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                                    Else
                                                        ItemValue = 1
                                                    End If
                                                End If

                                            Case costperEnum.costperTime
                                                CostPerValue = CostSettings.SystemLife * Convert_To_hrs(CostSettings.SystemLifeUnits)

                                            Case costperEnum.costperDiameter
                                                'use pipe ID
                                                If PipeIndex > 0 Then
                                                    CostPerValue = PipeObj(PipeIndex).IDFeet(DiaChange)
                                                Else
                                                    CostPerValue = 0
                                                End If

                                        End Select

                                        If UpdateObjectCosts Then PipeObj(PipeIndex).AddLossCostTypeDBDesc(J) = UniquePipeJ.CostItem(ItemNumber).CostDBDesc

                                        'Multiply by the quantity
                                        CostValue = InitialQty * UniquePipeJ.CostItem(ItemNumber).CalcCostItemValue(CostPerValue, ItemValue, PipeObj(PipeIndex).ServiceStart, PipeObj(PipeIndex).ServiceEnd, PipeObj(PipeIndex).ServiceUnits, False, -1)
                                        If PipeObj(PipeIndex).NumParallelPipes > 1 Then
                                            CostValue *= PipeObj(PipeIndex).NumParallelPipes
                                        End If

                                        'Add to the appropriate component of the cost array
                                        If IUPipeIndex(2) = 0 Then
                                            AddLossCostTypeCostValue(J) += CostValue
                                        Else
                                            AddLossCostTypeCostValue(J) += IUPipeScaleFactor(K) * CostValue
                                        End If
                                    End If
                                Next
                            Next
                        Next J
                    Next I

                    'Add to the pipe
                    For J = 1 To NumCostTypes
                        ' The added-loss amounts are stored per type only when UpdateObjectCosts
                        ' is set. They always count toward the totals.
                        If UpdateObjectCosts Then
                            PipeObj(PipeIndex).AddLossCostType(J) = CostTypes(J)
                            PipeObj(PipeIndex).AddLossCostTypeAmount(J) = AddLossCostTypeCostValue(J)
                        End If
                        JctCost += AddLossCostTypeCostValue(J)
                    Next
                    TotalCostValue += JctCost

                    ' The added-loss cost is added on top of the SolverCost set in the pipe pass,
                    ' and on top of any change made by the group adjustment.
                    PipeObj(PipeIndex).SolverCost += JctCost
                End If
            End If
        Next PipeIndex

    End Sub

#End Region
End Module
