' Copies selected groups of heat exchanger settings from a source junction's HeatExchanger into
' this one. Each checked row of the grid carries a jctheatexchlistItems value in its RowData, and
' that value picks which group of fields is copied. Copies of raw data file names also move the
' RawDataManager references to the new file for the parent junction in the current scenario.
' LoadFlag is held True while the fields are assigned. It is then set False for CalcBaseArea and
' UpdateLossFactor, and finally restored to the caller's value. Several items also adopt the
' source's HexType when this exchanger's HexType is 0, 7, 8 or 10 to 12.
Option Strict Off
Option Explicit On

Partial Friend Class HeatExchanger

    ' Local variable(s) to hold property value(s)

    ' Specified parameters for the Hex:
    ' Local variable(s) to hold property value(s)

    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        ' In EXE_Mode a runtime error in any statement makes execution continue at the next one,
        ' so the remaining checked rows are still processed; outside EXE_Mode errors reach the
        ' caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' FileRef receives the result of AddRawDataReference, and a value of zero is handled as a
        ' failed reference below.
        Dim i, FileRef As Integer
        ' Declared as Object so the RowData value can be compared directly with the
        ' jctheatexchlistItems cases under Option Strict Off.
        Dim SourceJctType As Object
        Dim s As Boolean
        Dim LoadFlagValue As Boolean
        Dim Ind As Integer
        Dim jct As JunctionCommon
        Dim SourceJctHex As HeatExchanger
        ' Every value copied below is read from the source junction's HeatExchanger, taken once
        ' here through JHeatExch.
        With SourceJct
            SourceJctHex = .JHeatExch
        End With
        ' The caller's LoadFlag is saved so it can be restored at the end, and it stays True for
        ' all field assignments in the loop.
        LoadFlagValue = LoadFlag 'store load flag
        LoadFlag = True
        ' Visits every row from 0 to Rows - 1, and the checkbox in column 1 decides whether the
        ' row's data group is copied.
        For i = 0 To GEGrid.Rows - 1 'each data has its own grid/cell, but this may change, in which case only one grid will be used and modified once per data type here
            ' Only the flexChecked state counts, so rows in any other check state are skipped.
            If GEGrid.get_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 1) <> C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then Continue For

            SourceJctType = GEGrid.get_RowData(i)

            'Check only certain info in grid/fronts
            Select Case SourceJctType 'each data has its own grid/cell, but this may change, in which case only one grid will be used and modified once per data type here
                ' These four items share one group. If more than one of them is checked, the same
                ' group is copied again each time, with the same result.
                Case jctheatexchlistItems.jctheatexchLossType, jctheatexchlistItems.jctheatexchLossValue, jctheatexchlistItems.jctheatexchLossConstants, jctheatexchlistItems.jctheatexchRefDensity
                    With SourceJctHex
                        LossType = .LossType
                        PressureType = .PressureType
                        FlowType = .FlowType
                        PressureUnits = .PressureUnits
                        FlowUnits = .FlowUnits
                        MaxGraphX = .MaxGraphX
                        CurveFitType = .CurveFitType
                        NumCurveFitConsts = .NumCurveFitConsts
                        ' NumCurveFitConsts is assigned just above, so the loop runs over the
                        ' source's count and writes straight into the backing array. With a count
                        ' of zero nothing is copied.
                        For Ind = 0 To NumCurveFitConsts - 1
                            mvarCurveFitConstant(Ind) = .CurveFitConstant(Ind)
                        Next
                        LossValueUser = .LossValueUser
                        ' The reference density fields are copied only for LossType 3. Any other
                        ' loss type resets them to NoCorrection with units "None".
                        Select Case LossType
                            Case 3 'density correction.
                                RefDensityType = .RefDensityType 'density support
                                RefDensityUserValue = .RefDensityUserValue 'density support
                                RefDensityUserUnits = .RefDensityUserUnits
                            Case Else
                                RefDensityType = refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                        End Select
                    End With

                    ' The loss raw data file name is stored on the parent junction, found through
                    ' ParentJctIndex, not on the heat exchanger.
                    jct = JctObj(ParentJctIndex)
                    ' References are touched only when the names differ, so copying the same file
                    ' leaves the reference count alone.
                    If jct.RawDataFileName <> SourceJct.RawDataFileName Then
                        ' The old reference is removed before the name is replaced, keyed by file
                        ' name, junction number and current scenario. A blank name has no
                        ' reference to remove.
                        If CommonStrings.EmptyString(jct.RawDataFileName) = False Then ComponentData.RawDataManager.RemoveRawDataReference(jct.RawDataFileName, jct.Number, ComponentData.ScenarioMgr.CurrentNumber)
                        jct.RawDataFileName = SourceJct.RawDataFileName
                        If CommonStrings.EmptyString(jct.RawDataFileName) = False Then
                            ' The final argument 1 is passed as given. A return of 0 means the
                            ' reference was not added, and the name is then set to "None". For
                            ' example, a failed add for a copied file leaves the junction showing
                            ' "None".
                            FileRef = ComponentData.RawDataManager.AddRawDataReference(jct.RawDataFileName, jct.Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                            If FileRef = 0 Then jct.RawDataFileName = "None"
                        End If
                    End If
                    jct = Nothing


                    'Check everything else in grid/backs
                Case jctheatexchlistItems.jctheatexchBaseArea
                    With SourceJctHex
                        BaseAreaType = .BaseAreaType
                        BaseAreaValue = .BaseAreaValue
                        BaseAreaUnits = .BaseAreaUnits
                    End With
                Case jctheatexchlistItems.jctheatexchHexType
                    With SourceJctHex
                        HexType = .HexType
                    End With
                ' Any of these four heat rate items copies HexType without condition, unlike the
                ' second-stream items further down.
                Case jctheatexchlistItems.jctheatexchHeatRate, jctheatexchlistItems.jctheatexchExitTemp, jctheatexchlistItems.jctheatexchTempRise, jctheatexchlistItems.jctheatexchEnthRise
                    With SourceJctHex
                        HeatRate = .HeatRate
                        HeatRateUnits = .HeatRateUnits
                        HexType = .HexType
                    End With
                Case jctheatexchlistItems.jctheatexchHeatCurveParams
                    With SourceJctHex
                        ' HexType is adopted only when the source's type is 1 to 6 or 9 and this
                        ' one's is 0, 7, 8 or 10 to 12. For example, a source of 4 with a target
                        ' of 8 gives 4, while a target of 2 stays 2. OverallUCalculationMode is
                        ' copied only when the source type is 1 to 6 or 9.
                        Select Case .HexType
                            Case 1 To 6, 9
                                Select Case HexType
                                    Case 0, 7, 8, 10 To 12
                                        HexType = .HexType
                                End Select
                                OverallUCalculationMode = .OverallUCalculationMode
                        End Select
                        HeatRateCurveUnits = .HeatRateCurveUnits
                        HeatRateFlowType = .HeatRateFlowType
                        HeatRateFlowUnits = .HeatRateFlowUnits
                        HeatRateMaxGraphX = .HeatRateMaxGraphX
                        HeatRateCurveFitType = .HeatRateCurveFitType
                        NumHeatRateCurveFitConsts = .NumHeatRateCurveFitConsts
                        ' As with the loss curve, the count is set first so the loop follows the
                        ' source's number of heat rate constants.
                        For Ind = 0 To NumHeatRateCurveFitConsts - 1
                            HeatRateCurveFitConstant(Ind) = .HeatRateCurveFitConstant(Ind)
                        Next
                        ' The heat rate curve's raw data file lives on the heat exchanger itself
                        ' but is registered under the parent junction's number. It follows the
                        ' same remove, assign and add sequence as the loss file.
                        If HeatRateRawDataFileName <> .HeatRateRawDataFileName Then
                            If CommonStrings.EmptyString(HeatRateRawDataFileName) = False Then ComponentData.RawDataManager.RemoveRawDataReference(HeatRateRawDataFileName, JctObj(ParentJctIndex).Number, ComponentData.ScenarioMgr.CurrentNumber)
                            HeatRateRawDataFileName = .HeatRateRawDataFileName
                            If CommonStrings.EmptyString(HeatRateRawDataFileName) = False Then
                                FileRef = ComponentData.RawDataManager.AddRawDataReference(HeatRateRawDataFileName, JctObj(ParentJctIndex).Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                                If FileRef = 0 Then HeatRateRawDataFileName = "None"
                            End If
                        End If
                    End With
                Case jctheatexchlistItems.jctheatexchSecondFlow
                    With SourceJctHex
                        SecondFlowRate = .SecondFlowRate
                        SecondFlowRateUnits = .SecondFlowRateUnits
                        ' From here on, each second-stream or overall U item adopts the source
                        ' HexType only when this one's type is 0, 7, 8 or 10 to 12. The source's
                        ' type is not checked, so a target of 0 with a source of 7 becomes 7,
                        ' while a target of 5 stays 5.
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                    End With
                Case jctheatexchlistItems.jctheatexchSecondSpecHeat
                    With SourceJctHex
                        SecondSpecificHeat = .SecondSpecificHeat
                        SecondSpecificHeatUnits = .SecondSpecificHeatUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                    End With
                Case jctheatexchlistItems.jctheatexchSecondTemp
                    With SourceJctHex
                        SecondInletTemp = .SecondInletTemp
                        SecondInletTempUnits = .SecondInletTempUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                    End With
                Case jctheatexchlistItems.jctheatexchSecondArea
                    With SourceJctHex
                        SecondArea = .SecondArea
                        SecondAreaUnits = .SecondAreaUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                    End With
                Case jctheatexchlistItems.jctheatexchSecondConvCoeff
                    With SourceJctHex
                        SecondConvCoefficient = .SecondConvCoefficient
                        SecondConvCoefficientUnits = .SecondConvCoefficientUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        ' This item and the overall U items after it also copy
                        ' OverallUCalculationMode unconditionally.
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchOverallUCalcMode
                    With SourceJctHex
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchMetalConductivity
                    With SourceJctHex
                        MetalConductivity = .MetalConductivity
                        MetalConductivityUnits = .MetalConductivityUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchMetalThickness
                    With SourceJctHex
                        MetalThickness = .MetalThickness
                        MetalThicknessUnits = .MetalThicknessUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchConvectionCoeff_Ref
                    With SourceJctHex
                        ConvectionCoeff_Ref = .ConvectionCoeff_Ref
                        ConvectionCoeffUnits_Ref = .ConvectionCoeffUnits_Ref
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchMassFlow_Ref
                    With SourceJctHex
                        MassFlow_Ref = .MassFlow_Ref
                        MassFlowUnits_Ref = .MassFlowUnits_Ref
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchDynamicViscosity_Ref
                    With SourceJctHex
                        DynamicViscosity_Ref = .DynamicViscosity_Ref
                        DynamicViscosityUnits_Ref = .DynamicViscosityUnits_Ref
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchReynoldsRatioExponent
                    With SourceJctHex
                        ReynoldsRatioExponent = .ReynoldsRatioExponent
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchSecondConvectionCoefficient
                    With SourceJctHex
                        SecondConvectionCoefficient = .SecondConvectionCoefficient
                        SecondConvectionCoefficientUnits = .SecondConvectionCoefficientUnits
                        Select Case HexType
                            Case 0, 7, 8, 10 To 12
                                HexType = .HexType
                        End Select
                        OverallUCalculationMode = .OverallUCalculationMode
                    End With
                Case jctheatexchlistItems.jctheatexchDesignFactorHeatTransfer
                    With SourceJctHex
                        ' Only the design factor is copied, and HexType is left as it is.
                        DesignFactorHeatTransfer = .DesignFactorHeatTransfer
                    End With
                Case jctheatexchlistItems.jctheatexchlistFirstTransientData
                    With SourceJctHex
                        ' Slot 0 is cleared before CopyMeFrom fills it from the source's first
                        ' transient. PctDependentValues is shared by both transient items, so
                        ' checking either one copies it.
                        ClearAllTransientData(0, False)
                        TransientData(0).CopyMeFrom(.TransientData(0))
                        PctDependentValues = .PctDependentValues
                    End With
                Case jctheatexchlistItems.jctheatexchlistSecondTransientData
                    With SourceJctHex
                        ClearAllTransientData(1, False)
                        ' Slot 1 holds the second transient and is cleared and copied the same way
                        ' as slot 0.
                        TransientData(1).CopyMeFrom(.TransientData(1))
                        PctDependentValues = .PctDependentValues
                    End With
                Case jctheatexchlistItems.jctheatexchlistTransientSpecialCondition
                    With SourceJctHex
                        TransientSpecialCondition = .TransientSpecialCondition
                    End With
                Case jctheatexchlistItems.jctheatexchlistRepeatTransient
                    With SourceJctHex
                        ' The repeat setting for both transient slots is copied by this one item.
                        RepeatTransient(0) = .RepeatTransient(0)
                        RepeatTransient(1) = .RepeatTransient(1)
                    End With
                Case jctheatexchlistItems.jctheatexchlistAbsoluteTime
                    With SourceJctHex
                        AbsoluteTime = .AbsoluteTime
                    End With
                Case jctheatexchlistItems.jctheatexchlistFirstEvent
                    With SourceJctHex
                        ' Every field of event slot 0 is copied together, so the event's
                        ' parameter, condition and locations stay consistent.
                        EventParameter(0) = .EventParameter(0)
                        EventOperator(0) = .EventOperator(0)
                        EventValue(0) = .EventValue(0)
                        EventValueUnits(0) = .EventValueUnits(0)
                        EventFirstLocation(0) = .EventFirstLocation(0)
                        EventFirstObject(0) = .EventFirstObject(0)
                        EventSecondLocation(0) = .EventSecondLocation(0)
                        EventSecondObject(0) = .EventSecondObject(0)
                    End With
                Case jctheatexchlistItems.jctheatexchlistSecondEvent
                    With SourceJctHex
                        ' Slot 1 mirrors the slot 0 copy for the second event.
                        EventParameter(1) = .EventParameter(1)
                        EventOperator(1) = .EventOperator(1)
                        EventValue(1) = .EventValue(1)
                        EventValueUnits(1) = .EventValueUnits(1)
                        EventFirstLocation(1) = .EventFirstLocation(1) 'event support
                        EventFirstObject(1) = .EventFirstObject(1) 'event support
                        EventSecondLocation(1) = .EventSecondLocation(1) 'event support
                        EventSecondObject(1) = .EventSecondObject(1) 'event support
                    End With
                Case jctheatexchlistItems.jctheatexchlistLossMultipliers
                    With SourceJctHex
                        ' The existing multipliers are cleared, the source's are copied into the
                        ' backing field, and then SetLossMultDiamUnitFactor is called after the
                        ' copy so the factor reflects the new data.
                        ClearAllLossMultipliers(False)
                        mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                        SetLossMultDiamUnitFactor()
                    End With
                Case jctheatexchlistItems.jctheatexchOptFlag
                    With SourceJctHex
                        OptimizeFlag = .OptimizeFlag
                    End With
                Case jctheatexchlistItems.jctheatexchTubeType
                    With SourceJctHex
                        ' Material, size, type and inside diameter with units are copied as one
                        ' group.
                        TubeMaterial = .TubeMaterial
                        TubeSize = .TubeSize
                        TubeType = .TubeType
                        TubeID = .TubeID
                        TubeIDUnits = .TubeIDUnits
                    End With
                Case jctheatexchlistItems.jctheatexchTubeRoughness
                    With SourceJctHex
                        ' The roughness database selection, type, value and units are copied
                        ' together.
                        RoughnessDB = .RoughnessDB
                        RoughnessType = .RoughnessType
                        Roughness = .Roughness
                        RoughnessUnits = .RoughnessUnits
                    End With
                Case jctheatexchlistItems.jctheatexchTubeScaleFactor
                    With SourceJctHex
                        ScaleFactor = .ScaleFactor
                    End With
                Case jctheatexchlistItems.jctheatexchTubeTotalNum
                    With SourceJctHex
                        TotalNumTubes = .TotalNumTubes
                    End With
                Case jctheatexchlistItems.jctheatexchTubeNumPasses
                    With SourceJctHex
                        NumPasses = .NumPasses
                    End With
                Case jctheatexchlistItems.jctheatexchTubePctBlocked
                    With SourceJctHex
                        PctBlockedTubes = .PctBlockedTubes
                    End With
                Case jctheatexchlistItems.jctheatexchTubeLength
                    With SourceJctHex
                        ' Length and its units are copied together so the value keeps its meaning.
                        TubeLengthPerPass = .TubeLengthPerPass
                        TubeLengthUnits = .TubeLengthUnits
                    End With
                Case jctheatexchlistItems.jctheatexchTubeAddLoss
                    With SourceJctHex
                        AdditionalLossFactor = .AdditionalLossFactor
                    End With
            End Select

        Next i

        ' Drops the local reference to the source heat exchanger once all rows are processed.
        SourceJctHex = Nothing

        ' This runs whether or not a loss row was checked, so a loss type of 0 always leaves as
        ' type 1 with LossValueUser set to -1.
        If LossType = 0 Then 'Do not allow user to copy "NONE" to all.
            LossType = 1
            LossValueUser = -1
        End If

        ' LoadFlag is set False before CalcBaseArea and then UpdateLossFactor with diaInput, which
        ' run once after all copies rather than per row.
        LoadFlag = False

        CalcBaseArea()
        UpdateLossFactor(diaChangeEnum.diaInput)
        ' The LoadFlag value saved at entry is put back after the recalculations.
        LoadFlag = LoadFlagValue 'restore load flag
        CopyJctTypeDataFromGrid = s
    End Function

End Class
