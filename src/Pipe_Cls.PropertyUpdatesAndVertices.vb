' Keeps a pipe's derived data in step with its inputs and restores or writes its archived output
' and cost data. Catalog-driven updates resolve Material, size and type through GetPipeMST into
' three indices into ComponentData.PipeMaterialList, and then copy friction, insulation, diameter
' or wall-thickness data into either the input fields or the Solver* fields, as chosen by a
' diaChangeEnum argument. LoadFlag, set through SetLoadFlagForObj, makes several of these updates
' return without changing anything while it is on. The vertex routines read and edit the drawn
' path through the Xwksp/Ywksp coordinate arrays, where point 1 and point NumVerticies are the
' endpoints.
Partial Class Pipe_Cls

#Region "Classic VB"

    Friend Sub UnarchiveOutput(ByRef ArchiveString As String)

        ' When EXE_Mode is on, a failed read does not stop the method, so the remaining reads
        ' still run.
        If EXE_Mode Then On Error Resume Next

        Dim ind As Integer
        Dim value As Double
        Dim ptr As Integer
        Dim numarcobj As Integer
        Dim junkint As Integer

        ' ptr is the shared read position. Every field below, including those read by the wall
        ' heat-transfer object, must be read in exactly the order in which they were written.
        ptr = 1

        ' The leading integer lands in numarcobj, but it is replaced by the concentration count
        ' before numarcobj is used.
        Call GetIntegerData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, numarcobj, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, OutputFlowPipe, junkint)

        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipePressureInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipePressureOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeTempInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeTempOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeEnthInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeEnthOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeAInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeAOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeGammaInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeGammaOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeMachInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeMachOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeRgInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeRgOutlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeZInlet, junkint)
        Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, mvarPipeZOutlet, junkint)
        ' This is the number of concentration values that follow. InitializeConcentrations sizes
        ' mvarOutputConc before slots 1 through this count are filled.
        Call GetIntegerData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, numarcobj, junkint)
        Call InitializeConcentrations(numarcobj)

        For ind = 1 To numarcobj
            Call GetDoubleData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, value, junkint)
            mvarOutputConc(ind) = value
        Next ind

        Call GetIntegerData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, ModelStatus, junkint)
        ' The choke status is read through the integer scratch variable and then copied into
        ' ChokeStatus.
        Call GetIntegerData(ArchiveString, ptr, sepTypeEnum.SepTypeComma, numarcobj, junkint)
        ChokeStatus = numarcobj

        ' The heat-transfer object is created on demand so that it can take the rest of the string
        ' from the current ptr.
        If mvarPipeWallHT Is Nothing Then mvarPipeWallHT = New PipeHeatTransfer
        Call mvarPipeWallHT.UnarchiveOutput(ArchiveString, ptr)

    End Sub

    ''' <summary>
    ''' Returns 0 for a resistance layer that is not applied. A positive constant stored for the
    ''' layer overrides the temperature lookup. Otherwise, the value comes from the conductivity
    ''' table selected for that layer.
    ''' </summary>
    Friend Function WallConductivity(ByRef Index As Integer, ByRef Temperature As Object) As Single

        Dim Temp As Single

        ' Temperature arrives as an Object and is narrowed to Single here, before the table
        ' lookup.
        Temp = Temperature

        If Not mvarHTResistance(Index).Applied Then
            WallConductivity = 0
        ElseIf mvarWallConductivityConstantData(Index) > 0 Then
            WallConductivity = mvarWallConductivityConstantData(Index)
        Else
            WallConductivity = SolveMod.ConductivityObj.Conductivity(mvarWallConductivityIndex(Index), Temp)
        End If

    End Function

    Private Sub UpdateImpedance()

        ' During loading, B keeps its previous value, because this check comes before the -1
        ' reset.
        If LoadFlag = True Then Exit Sub
        ' -1 marks the impedance as not available whenever the units or the sizes below do not
        ' allow a value.
        B = -1

        If UnitsExist(WavespeedUnits) = False Or UnitsExist(mvarIDUnits) = False Then Exit Sub

        Dim Speed As Single
        Dim Area As Single

        Speed = Wavespeed * Convert_to_FPS(WavespeedUnits)
        ' 0.785398175 is π/4, so this is the circular flow area of one pipe, on the solver-reduced
        ' diameter, times the number of parallel pipes.
        Area = 0.785398175 * ((IDFeet(diaChangeEnum.diaSolverReduced)) ^ 2) * mvarNumParallelPipes

        ' Example: a 1 ft diameter with one pipe gives an Area of 0.7854. A speed of 4000 ft/s
        ' then gives 4000 / 0.7854 × 0.00021584, which is about 1.099.
        If Area > 0 And Speed > 0 Then B = Speed / Area * 0.0002158399718807119

    End Sub

    Friend Sub UpdateWavespeed()


    End Sub

    Friend Sub UpdateTransientMaxMin_XStream(ByVal CurrentTime As Single)


    End Sub

    Friend Property IsothermalTemperatureDegR() As Double
        Get

            ' With solution method 7, the pipe's own temperature is used only when it is positive
            ' and the solution allows pipe values. Otherwise the global isothermal temperature
            ' applies. Every other method uses the pipe value as it stands.
            If ComponentData.SolutionData.SolutionMethod = 7 Then
                If mvarIsothermalTemperatureDegR > 0 And ComponentData.SolutionData.UsePipeIsothermalWhenAvailable = True Then
                    IsothermalTemperatureDegR = mvarIsothermalTemperatureDegR
                Else
                    IsothermalTemperatureDegR = ComponentData.SolutionData.IsothermalTemperatureDegR
                End If
            Else
                IsothermalTemperatureDegR = mvarIsothermalTemperatureDegR
            End If

        End Get
        Set(Value As Double)

        End Set
    End Property

    Private Function UpdateAdditionalLossK(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single

        ' The total K comes from the additional-loss object for the diameter variant chosen by
        ' diaChangeType. The result is stored in mvarLosses.
        mvarLosses = mvarAddLossObj.CalcTotalK(False, -1, CSng(IDFeet(diaChangeType)), GetSpecialOutputFlags(3, False))

    End Function

    Private Sub UpdateFrictionFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        ' Both a material and a roughness dataset name are needed. Without either one, nothing is
        ' changed.
        If EmptyString(Material) = True Or EmptyString(mvarRoughnessDB) = True Then Exit Sub

        Dim DatasetIndexManual As Integer
        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim Index3 As Integer
        Dim DatasetIndex As Integer
        Dim DatasetName As String
        Dim DatasetNameManual As String
        Dim RoughnessUnitsLcl As String

        DatasetNameManual = mvarRoughnessDB
        RoughnessUnitsLcl = RoughnessUnits

        Select Case diaChangeType
            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                Call GetPipeMST(Material, Size, MaterialType, Index1, Index2, Index3)
            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                ' Blank solver size and type are filled permanently from the input values before
                ' the lookup.
                If EmptyString(SolverSize) = True Then SolverSize = Size
                If EmptyString(SolverMaterialType) = True Then SolverMaterialType = MaterialType
                Call GetPipeMST(Material, SolverSize, SolverMaterialType, Index1, Index2, Index3)
        End Select

        ' An index of 0 means the material, size or type is not in the catalog. The existing
        ' roughness data is then left untouched.
        If Index1 = 0 Or Index2 = 0 Or Index3 = 0 Then Exit Sub

        With ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3)
            DatasetIndexManual = .FrictionDataSetIndex(DatasetNameManual, -1)

            ' An index of 0 means the manual dataset name was not found, so the catalog entry's
            ' default dataset is tried instead.
            If DatasetIndexManual = 0 Then
                DatasetName = .FrictionDataSetDefault
                DatasetIndex = .FrictionDataSetIndex(DatasetName, -1)
            Else
                DatasetName = DatasetNameManual
                DatasetIndex = DatasetIndexManual
            End If

            ' If no dataset is found at all, the dataset name becomes "None". Only the solver path
            ' then calls RoughnessChange.
            If DatasetIndex = 0 Then
                Select Case diaChangeType
                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                        RoughnessDB = "None"
                    Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                        mvarSolverRoughnessDB = "None"
                        Call RoughnessChange()
                End Select
            Else
                Select Case diaChangeType
                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                        RoughnessDB = DatasetName
                        RoughnessType = .FrictionModel(DatasetIndex)

                        ' For model 0 and model 10, the catalog value is converted into the user's
                        ' existing roughness units when those units are valid. Otherwise the
                        ' catalog's own units are adopted.
                        If RoughnessType = 0 Then
                            If UnitsExist(RoughnessUnitsLcl) = True Then
                                Roughness = .FrictionValue(DatasetIndex) * GetConversionFactor(10, .FrictionValueUnits(DatasetIndex), RoughnessUnitsLcl)
                            Else
                                Roughness = .FrictionValue(DatasetIndex)
                                RoughnessUnits = .FrictionValueUnits(DatasetIndex)
                            End If
                        ElseIf RoughnessType = 10 Then
                            If UnitsExist(RoughnessUnitsLcl) = True Then
                                Roughness = .FrictionValue(DatasetIndex) * GetConversionFactor(18, .FrictionValueUnits(DatasetIndex), RoughnessUnitsLcl)
                            Else
                                Roughness = .FrictionValue(DatasetIndex)
                                RoughnessUnits = .FrictionValueUnits(DatasetIndex)
                            End If
                        Else
                            ' Any other friction model takes the catalog value as it stands, with
                            ' its units set to "None".
                            Roughness = .FrictionValue(DatasetIndex)
                            RoughnessUnits = "None"
                        End If
                    ' The solver copy stores the raw catalog value together with its catalog
                    ' units, with no conversion. RoughnessChange is then called.
                    Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                        mvarSolverRoughnessDB = DatasetName
                        mvarSolverRoughnessType = .FrictionModel(DatasetIndex)
                        mvarSolverRoughness = .FrictionValue(DatasetIndex)
                        mvarSolverRoughnessUnits = .FrictionValueUnits(DatasetIndex)
                        Call RoughnessChange()
                End Select
            End If
        End With

    End Sub

    Private Sub UpdateInsulationData(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        ' Insulation data only matters for the three convection models and the buried-pipe model.
        If HeatTransferModel <> HT.Convection And HeatTransferModel <> HT.Convection_HeatFlux And HeatTransferModel <> HT.Convection_HeatTrace And HeatTransferModel <> HT.BuriedPipe Then Exit Sub
        If EmptyString(Material) = True Then Exit Sub

        Dim DatasetManualValue As String
        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim Index3 As Integer
        Dim Index4 As Integer
        Dim DatasetIndex As Integer
        Dim DatasetName As String

        Select Case diaChangeType
            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                Call GetPipeMST(Material, Size, MaterialType, Index1, Index2, Index3)
            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                If EmptyString(SolverSize) = True Then SolverSize = Size
                If EmptyString(SolverMaterialType) = True Then SolverMaterialType = MaterialType
                Call GetPipeMST(Material, SolverSize, SolverMaterialType, Index1, Index2, Index3)
        End Select

        If Index1 = 0 Or Index2 = 0 Or Index3 = 0 Then Exit Sub

        With ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3)
            ' Layers 3 to 5 are the insulation resistances. Only layers whose
            ' ConductivitySourceType is 1 are filled from the database.
            For Index4 = 3 To 5
                With mvarHTResistance(Index4)
                    If .ConductivitySourceType = 1 Then
                        DatasetManualValue = .ConductivitySourceName
                        ' This looks up the layer's stored dataset name. An index of 0 falls back
                        ' to the combined dataset-and-database default.
                        DatasetIndex = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationDataSetIndex(DatasetManualValue, -1, True)

                        If DatasetIndex = 0 Then
                            DatasetName = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationDataSetAndDatabaseDefault
                            DatasetIndex = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationDataSetIndex(DatasetName, -1, True)
                        Else
                            DatasetName = DatasetManualValue
                        End If

                        Select Case diaChangeType
                            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                ' The source name is written even when the default lookup also
                                ' returned 0. Thickness is copied only for a found dataset whose
                                ' units are valid.
                                .ConductivitySourceName = DatasetName
                                If DatasetIndex > 0 Then
                                    If UnitsExist(ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThicknessUnits(DatasetIndex)) = True Then
                                        .Thickness = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThickness(DatasetIndex)
                                        .ThicknessUnits = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThicknessUnits(DatasetIndex)
                                    End If
                                End If
                            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                .SolverConductivitySourceName = DatasetName
                                If DatasetIndex > 0 Then
                                    If UnitsExist(ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThicknessUnits(DatasetIndex)) = True Then
                                        .SolverThickness = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThickness(DatasetIndex)
                                        .SolverThicknessUnits = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).InsulationThicknessUnits(DatasetIndex)
                                    End If
                                End If
                        End Select
                    End If
                End With
            Next Index4
        End With

    End Sub

    Friend Sub IDFeetSet(ByRef vdata As Double, Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        If EXE_Mode Then On Error Resume Next

        Select Case diaChangeType
            Case diaChangeEnum.diaInput
                ' The area is recalculated only when the diameter actually changes, which avoids
                ' redundant CalcPipeArea work.
                If mvarIDFeet <> vdata Then
                    mvarIDFeet = vdata
                    Call CalcPipeArea(diaChangeEnum.diaInput, False)
                End If
            Case diaChangeEnum.diaSolver
                If mvarSolverIDFeet <> vdata Then
                    mvarSolverIDFeet = vdata

                    ' For geometry 4, the solver width and height are both set to the new
                    ' diameter. A square duct of side s has a hydraulic diameter of 4s²/4s = s, so
                    ' the two stay consistent.
                    If Geometry = 4 Then
                        mvarSolverDuctWidthFeet = vdata
                        mvarSolverDuctHeightFeet = vdata
                    End If

                    Call CalcPipeArea(diaChangeEnum.diaSolver, False)
                End If
            ' The reduced variants are not stored here. The call only logs.
            Case diaChangeEnum.diaInputReduced, diaChangeEnum.diaSolverReduced
                Call WriteLog()
        End Select

    End Sub

    Friend Sub SetPipeSizeToOptimum(Optional ByRef ResetFlag As Boolean = False)

        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim Index3 As Integer

        ' Nothing is done unless automated sizing is in use somewhere.
        If IsAutomatedSizingUsedAny() = False Then Exit Sub

        ' The originals are saved on every non-reset call, before the discrete check, so a later
        ' reset can restore them.
        If ResetFlag = False Then
            OriginalMaterial = Material
            OriginalSize = Size
            OriginalType = MaterialType
        End If

        If IsPipeDiscreteOrDependent = False Then Exit Sub

        If ResetFlag = True Then
            Material = OriginalMaterial
            Size = OriginalSize
            MaterialType = OriginalType
        Else
            ' Without a reset, the pipe adopts whatever size and type the solver selected, where
            ' these are set.
            If EmptyString(SolverSize) = False Then Size = SolverSize
            If EmptyString(SolverMaterialType) = False Then MaterialType = SolverMaterialType
        End If

        Call GetPipeMST(Material, Size, MaterialType, Index1, Index2, Index3)

        ' If the lookup fails, mvarID, the duct dimensions and Geometry keep their previous
        ' values.
        If Index3 > 0 Then
            Dim LengthUnitsLcl As String
            LengthUnitsLcl = mvarIDUnits
            Geometry = ComponentData.PipeMaterialList(Index1).Geometry

            With ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3)
                ' Catalog values go through feet so the user's existing units are kept. Example: a
                ' 6 in catalog ID with ft user units gives 6 × (1/12) × 1 = 0.5 ft.
                mvarID = .ID * Convert_To_Feet(.IDUnits) * Convert_From_Feet(LengthUnitsLcl)
                mvarIDUnits = LengthUnitsLcl

                If Geometry = 4 Then
                    LengthUnitsLcl = mvarNonCylinderDimension1Units
                    mvarNonCylinderDimension1 = .NonCylinder1 * Convert_To_Feet(.NonCylinder1Units) * Convert_From_Feet(LengthUnitsLcl)
                    mvarNonCylinderDimension1Units = LengthUnitsLcl

                    LengthUnitsLcl = mvarNonCylinderDimension2Units
                    mvarNonCylinderDimension2 = .NonCylinder2 * Convert_To_Feet(.NonCylinder2Units) * Convert_From_Feet(LengthUnitsLcl)
                    mvarNonCylinderDimension2Units = LengthUnitsLcl
                End If
            End With
        End If

        If ResetFlag = True Then
            ' On a reset, the feet values are rebuilt from the restored user dimensions.
            mvarIDFeet = mvarID * Convert_To_Feet(mvarIDUnits)

            If Geometry = 4 Then
                mvarDuctWidthFeet = mvarNonCylinderDimension1 * Convert_To_Feet(mvarNonCylinderDimension1Units)
                mvarDuctHeightFeet = mvarNonCylinderDimension2 * Convert_To_Feet(mvarNonCylinderDimension2Units)
            End If
        Else
            ' Otherwise the solver's feet values are copied over, but only where they are
            ' positive, so unset solver values do not zero the input.
            If mvarSolverIDFeet > 0 Then mvarIDFeet = mvarSolverIDFeet
            If mvarSolverAreaSqFt > 0 Then mvarArea = mvarSolverAreaSqFt

            If Geometry = 4 Then
                If mvarSolverDuctWidthFeet > 0 Then mvarDuctWidthFeet = mvarSolverDuctWidthFeet
                If mvarSolverDuctHeightFeet > 0 Then mvarDuctHeightFeet = mvarSolverDuctHeightFeet
            End If
        End If

        ' The area and the heat-transfer wall thickness are then recomputed from the input-side
        ' values.
        Call CalcPipeArea(diaChangeEnum.diaInput, True)
        Call UpdateHTWallThickness(diaChangeEnum.diaInput)
        'could add more here but probably not necessary since these items are not used by solver

    End Sub

    Private Sub DuctSizeChange()

        If LoadFlag = True Then Exit Sub

        Dim Perim As Single
        Dim GoodWidth As Boolean
        Dim GoodHeight As Boolean

        ' Only geometry 4 uses width and height. Other geometries leave the duct fields unchanged.
        Select Case Geometry
            Case 4
                GoodWidth = False
                GoodHeight = False

                If UnitsExist(mvarNonCylinderDimension1Units) = True Then
                    mvarDuctWidthFeet = mvarNonCylinderDimension1 * Convert_To_Feet(mvarNonCylinderDimension1Units)
                    mvarSolverDuctWidthFeet = mvarDuctWidthFeet
                    GoodWidth = True
                End If

                If UnitsExist(mvarNonCylinderDimension2Units) = True Then
                    mvarDuctHeightFeet = mvarNonCylinderDimension2 * Convert_To_Feet(mvarNonCylinderDimension2Units)
                    mvarSolverDuctHeightFeet = mvarDuctHeightFeet
                    GoodHeight = True
                End If

                ' The area and hydraulic diameter are derived only when both dimensions converted.
                ' Example: a 2 ft by 1 ft duct gives an area of 2, a perimeter of 6 and an IDFeet
                ' of 8/6, about 1.333 ft.
                If True = GoodWidth And True = GoodHeight Then
                    mvarArea = mvarDuctWidthFeet * mvarDuctHeightFeet
                    Perim = 2 * mvarDuctWidthFeet + 2 * mvarDuctHeightFeet
                    ' A zero perimeter leaves mvarIDFeet at its previous value, which avoids a
                    ' division by zero.
                    If Perim > 0 Then mvarIDFeet = 4 * mvarArea / Perim
                    mvarSolverIDFeet = mvarIDFeet 'could just keep value here as solver has same size but just wanted to ensure direct level
                    mvarSolverAreaSqFt = mvarArea
                End If
        End Select

    End Sub

    Private Sub UpdateConvCoefficients(Optional ByRef Index As Integer = 0)

        ' Without valid coefficient units, neither coefficient is updated.
        If UnitsExist(mvarU_Units) = False Then Exit Sub

        Select Case HeatTransferModel
            Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe
                Dim UcoefFactor As Single
                UcoefFactor = Convert_To_Btu_p_hr_ft2_R(mvarU_Units)
                ' Index 0 updates both coefficients, 1 updates only the internal one, and 6
                ' updates only the ambient one. The user values are converted to Btu/hr-ft²-R.
                If Index = 0 Or Index = 1 Then mvarInternalConvectionCoefUser = UcoefFactor * mvarHTResistance(1).ConvectionCoeff
                If Index = 0 Or Index = 6 Then
                    ' The ambient coefficient is taken from layer 6 only when that layer's source
                    ' type is 0 and the model is not buried pipe.
                    If mvarHTResistance(6).ConductivitySourceType = 0 And HeatTransferModel <> HT.BuriedPipe Then
                        mvarAmbientConvectionCoef = UcoefFactor * mvarHTResistance(6).ConvectionCoeff
                    End If
                End If
        End Select

    End Sub

    Friend Property Perimeter(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolverReduced) As Single
        Get
            ' This uses 4A/D. For a circle of 1 ft, 4 × 0.7854 / 1 gives 3.1416, which is πD.
            Perimeter = 4 * Area(diaChangeType) / IDFeet(diaChangeType)
        End Get
        Set(Value As Single)

        End Set
    End Property

    Friend Sub RemoveAllVertices()

        ' Vertex 2 is removed repeatedly until only the two endpoints remain.
        Do While NumVerticies <> 2
            Call RemoveVertex(2)
        Loop

    End Sub

    Private Sub UpdateWallThickness(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        ' While loading, the stored wall thickness is kept as it is.
        If LoadFlag = True Then Exit Sub

        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim Index3 As Integer

        Select Case diaChangeType
            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                Call GetPipeMST(Material, Size, MaterialType, Index1, Index2, Index3)
            ' Solver size and type drive this lookup, so the internal dimensions follow what the
            ' solver uses.
            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                Call GetPipeMST(Material, SolverSize, SolverMaterialType, Index1, Index2, Index3) 'even if this change is for input, will still want to use solver setting so internals are derived correctly
        End Select

        If Index1 > 0 And Index2 > 0 And Index3 > 0 Then
            Dim ThicknessFeet As Single
            ThicknessFeet = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).WallThicknessFeet()

            ' Missing units default to preferred-units entry 10 before the conversion from feet.
            If UnitsExist(WallThicknessUnits) = False Then WallThicknessUnits = ComponentData.ParameterData.PreferredUnits(10) 'default to standard input units
            mvarWallThickness = ThicknessFeet * Convert_From_Feet(WallThicknessUnits)
        Else
            'may want to set mvarWallThickness to blank or 0 but will preserve
        End If

    End Sub

    Private Sub UpdateHTWallThickness(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        If LoadFlag = True Then Exit Sub
        If HeatTransferModel <> HT.Convection And HeatTransferModel <> HT.Convection_HeatFlux And HeatTransferModel <> HT.Convection_HeatTrace And HeatTransferModel <> HT.BuriedPipe Then Exit Sub

        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim Index3 As Integer

        Select Case diaChangeType
            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                Call GetPipeMST(Material, Size, MaterialType, Index1, Index2, Index3)
            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                Call GetPipeMST(Material, SolverSize, SolverMaterialType, Index1, Index2, Index3) 'even if this change is for input, will still want to use solver setting so internals are derived correctly
        End Select

        Dim ThicknessFeet As Single

        ' If the lookup fails, the layer 2 thickness is left unchanged.
        If Index1 > 0 And Index2 > 0 And Index3 > 0 Then
            ThicknessFeet = ComponentData.PipeMaterialList(Index1).PipeSize(Index2).PipeType(Index3).WallThicknessFeet()
        Else
            Exit Sub
        End If

        With mvarHTResistance(2)
            ' The wall layer (2) is overwritten only when its units are valid, the layer is
            ' applied and its source type is not 0.
            If UnitsExist(.ThicknessUnits) = True And .Applied And .ConductivitySourceType <> 0 Then
                .Thickness = ThicknessFeet * Convert_From_Feet(.ThicknessUnits)
            End If
        End With

    End Sub

    Friend Sub RemoveRedundantVertices()

        Dim ind As Integer

        ' The loop runs backwards over the interior points, so a removal does not shift points not
        ' yet checked, and the endpoints are never tested.
        For ind = CType(mGoPipe.RealLink, Northwoods.Go.GoStroke).PointsCount - 1 To 2 Step -1
            ' And binds tighter than Or. A point is therefore dropped when it lies on a straight
            ' vertical run or a straight horizontal run with both of its neighbours.
            If Xwksp(ind) = Xwksp(ind - 1) And Xwksp(ind) = Xwksp(ind + 1) Or Ywksp(ind) = Ywksp(ind - 1) And Ywksp(ind) = Ywksp(ind + 1) Then
                Call RemoveVertex(ind)
            End If
        Next ind

    End Sub

    Friend Function IsPipeOrthogonal() As Boolean

        Dim ind As Integer
        ' Every segment must be horizontal or vertical. A path with no segments stays True.
        IsPipeOrthogonal = True

        For ind = 2 To NumVerticies
            If Xwksp(ind) = Xwksp(ind - 1) Or Ywksp(ind) = Ywksp(ind - 1) Then
                'do nothing
            Else
                IsPipeOrthogonal = False
                Exit Function
            End If
        Next ind

    End Function

    Friend Sub FlipVertex(ByRef VertIndex As Integer)

        ' This moves an L-shaped corner to the opposite corner of its rectangle. Example: previous
        ' (0,0), vertex (5,0), next (5,3) becomes (0,3). Points that match neither pattern are
        ' left as they are.
        If Xwksp(VertIndex) = Xwksp(VertIndex + 1) And Ywksp(VertIndex) = Ywksp(VertIndex - 1) Then
            Xwksp(VertIndex) = Xwksp(VertIndex - 1)
            Ywksp(VertIndex) = Ywksp(VertIndex + 1)
        ElseIf Xwksp(VertIndex) = Xwksp(VertIndex - 1) And Ywksp(VertIndex) = Ywksp(VertIndex + 1) Then
            Xwksp(VertIndex) = Xwksp(VertIndex + 1)
            Ywksp(VertIndex) = Ywksp(VertIndex - 1)
        End If

    End Sub

    Friend Function IsVertexOrthogonal(ByRef Vertex As Integer) As Boolean

        IsVertexOrthogonal = True

        ' The first vertex is checked against the segment to the next point. The last and interior
        ' vertices are checked against the segment to the previous point.
        If Vertex = 1 Then
            If Xwksp(Vertex) = Xwksp(Vertex + 1) Or Ywksp(Vertex) = Ywksp(Vertex + 1) Then
                'do nothing
            Else
                IsVertexOrthogonal = False
            End If
        ElseIf Vertex = NumVerticies Then
            If Xwksp(Vertex) = Xwksp(Vertex - 1) Or Ywksp(Vertex) = Ywksp(Vertex - 1) Then
                'do nothing
            Else
                IsVertexOrthogonal = False
            End If
        Else
            If Xwksp(Vertex) = Xwksp(Vertex - 1) Or Ywksp(Vertex) = Ywksp(Vertex - 1) Then
                'do nothing
            Else
                IsVertexOrthogonal = False
            End If
        End If

    End Function

    Friend Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)

        ' While this flag is on, UpdateImpedance, DuctSizeChange, UpdateWallThickness and
        ' UpdateHTWallThickness return early.
        LoadFlag = LoadFlagValue

    End Sub

    Friend Function ArchiveCostOutput() As String

        Dim Index1 As Integer
        Dim TempString As New System.Text.StringBuilder

        If EXE_Mode = True Then On Error Resume Next

        TempString.Append(ToSTR(mvarNumber))
        ' A fixed count of 1 is written. The optimization flag that follows controls which cost
        ' lists are present.
        TempString.Append("," & ToSTR(1)) 'NumberOfCost Objects - here we will always assume 1, the optimization flag will determine which ones are used
        TempString.Append("," & ToSTR(mvarOptimizeFlag))

        ' Flags 1, 2 and 5 write two lists, each as a count followed by type, amount and trimmed
        ' description triplets. Flag 0 and any other value write only the first three fields.
        ' Example: flag 1 with one minor-loss cost and no additional-loss costs gives
        ' number,1,1,1,type,amount,desc,0.
        Select Case mvarOptimizeFlag
            Case 0
                'do nothing
            Case 2
                'the optimizable cost for the junctions connected to this pipe are mangaged by the junctions.  Only the pipe add loss is optimized here.

                'pipe minor losses
                TempString.Append("," & CDecimalWrite(ToSTR(mvarNumCostTypeAmounts)))

                For Index1 = 1 To mvarNumCostTypeAmounts
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarCostType(Index1))))
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarCostTypeAmount(Index1))))
                    TempString.Append("," & mvarCostTypeDBDesc(Index1).Trim)
                Next Index1

                'additional pipe losses
                TempString.Append("," & CDecimalWrite(ToSTR(mvarNumAddLossCostTypeAmounts)))

                For Index1 = 1 To mvarNumAddLossCostTypeAmounts
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarAddLossCostType(Index1))))
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarAddLossCostTypeAmount(Index1))))
                    TempString.Append("," & mvarAddLossCostTypeDBDesc(Index1).Trim)
                Next Index1
            Case 1, 5
                'pipe minor losses
                TempString.Append("," & CDecimalWrite(ToSTR(mvarNumCostTypeAmounts)))

                For Index1 = 1 To mvarNumCostTypeAmounts
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarCostType(Index1))))
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarCostTypeAmount(Index1))))
                    TempString.Append("," & mvarCostTypeDBDesc(Index1).Trim)
                Next Index1

                'additional pipe loss
                TempString.Append("," & CDecimalWrite(ToSTR(mvarNumAddLossCostTypeAmounts)))

                For Index1 = 1 To mvarNumAddLossCostTypeAmounts
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarAddLossCostType(Index1))))
                    TempString.Append("," & CDecimalWrite(ToSTR(mvarAddLossCostTypeAmount(Index1))))
                    TempString.Append("," & mvarAddLossCostTypeDBDesc(Index1).Trim)
                Next Index1
        End Select

        Return TempString.ToString

    End Function

#End Region

End Class
