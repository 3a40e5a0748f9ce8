' Copies one pipe's data into this pipe, keeps and restores a small set of recent output values,
' updates cost multipliers and sets the pipe's end elevations from its connected junctions.
' CopyMeFrom raises LoadFlag while it assigns properties, clears it to recompute area, wall
' thickness and convection coefficients, and then restores the caller's value. CopyLevel skips
' groups of fields: higher levels copy less. SaveRecentOutputToTempVars and
' LoadRecentOutputFromTempVars form a pair, the second restoring what the first stored.
' SetEndElevationsToJcts looks up junctions by label and writes the begin elevation and the last
' segment's end elevation before calling SetPipeElevs.
Option Strict Off
Option Explicit On

Partial Friend Class Pipe_Cls

    'Recent output variable mvars

    'Transient type output variable mvars

    Friend Sub CopyMeFrom(ByRef OtherPipe As Pipe_Cls, ByRef CopyLevel As Integer)
        'Copies another pipe, including any subsidiary objects

        'CopyLevel is a new parameter used to reduce file size.
        'The reduction is accomplished by writing to file partial copies of objects
        'with flag values as the CopyLevel.
        '          copylevel = 0  for full copy (no reduction)

        If EXE_Mode Then
            ' In EXE_Mode a failing assignment is skipped and the copy carries on with the next
            ' line. Outside EXE_Mode errors propagate to the caller.
            On Error Resume Next
        End If

        Dim numConst As Integer
        Dim pipeConstraintName As String
        Dim s2 As String

        Dim saveloadflag As Boolean

        ' The caller's LoadFlag is saved here and only put back at the very end, so a copy made
        ' during a load leaves LoadFlag as it found it.
        saveloadflag = LoadFlag
        LoadFlag = True

        'Setup temp values for some of the first call update functions
        'These are needed because the variables may not be imported in the order we need them
        Dim saveB As Single
        Dim savelength As Single
        saveB = B
        savelength = LengthTotalFeet


        'Copy simple properties
        Dim i As Integer
        With OtherPipe
            ' Thresholds used below: junction links are copied only when CopyLevel is below 2,
            ' Number below 3, and workspace geometry, status, label positions and fonts below 5.
            ' For example, CopyLevel 3 copies geometry but not Number or junction links, while 0
            ' copies everything.
            If CopyLevel < 3 Then
                Number = .Number
            End If
            Name = .Name

            ' The segments are emptied first so the source's segments replace the existing ones
            ' instead of being appended to them.
            Call ClearAllLengthSegments()

            ' Units and begin elevation go straight into the backing fields, so any property
            ' setter logic is bypassed for these three values.
            mvarLengthUnits = .LengthUnits
            mvarElevationUnits = .ElevationUnits
            mvarBeginElevation = .BeginElevation
            ' Each source segment is rebuilt from its length and end elevation, so the segment
            ' count ends up equal to the source's.
            For i = 1 To .NumLengthSegments
                Dim lengthVal As Single
                lengthVal = .LengthSegmentLength(i)
                Dim elevVal As Single
                elevVal = .LengthSegmentEndElev(i)
                AddLengthSegment(lengthVal, elevVal)
                .LengthSegmentLength(i) = lengthVal
            Next
            If CopyLevel < 5 Then
                ' The drawn link's points are replaced with the source's workspace X/Y vertices.
                ' The actual XYZ arrays are only resized to the source vertex count (0 to n, with
                ' the loop using 1 to n) and are not filled here.
                With mGoPipe.RealLink
                    .ClearPoints()
                    VertexType = OtherPipe.VertexType
                    ReDim mvarXactual(OtherPipe.NumVerticies)
                    ReDim mvarYactual(OtherPipe.NumVerticies)
                    ReDim mvarZactual(OtherPipe.NumVerticies)
                    For i = 1 To OtherPipe.NumVerticies
                        .AddPoint(New PointF(OtherPipe.Xwksp(i), OtherPipe.Ywksp(i)))
                    Next
                End With
            End If
            ActualXYZUnits = .ActualXYZUnits
            Defined = .Defined

            Locked = OtherPipe.Locked

            If CopyLevel < 2 Then
                UpstreamJctLabel = .UpstreamJctLabel
                DownstreamJctLabel = .DownstreamJctLabel
                UpstreamJctIndex = .UpstreamJctIndex
                DownstreamJctIndex = .DownstreamJctIndex
            End If

            isJctConnector = .isJctConnector
            Geometry = .Geometry
            ID = .ID
            IDUnits = .IDUnits

            ' For a discrete or dependent source, the ID data is reset right after ID and IDUnits
            ' are copied. IDChange below then runs once the non-cylinder dimensions are also in
            ' place.
            If .IsPipeDiscreteOrDependent = True Then
                ResetIDData()
            End If
            NonCylinderDimension1 = .NonCylinderDimension1
            NonCylinderDimension1Units = .NonCylinderDimension1Units
            NonCylinderDimension2 = .NonCylinderDimension2
            NonCylinderDimension2Units = .NonCylinderDimension2Units
            IDChange()

            RoughnessDB = .RoughnessDB
            RoughnessType = .RoughnessType
            Roughness = .Roughness
            RoughnessUnits = .RoughnessUnits
            Material = .Material
            Size = .Size
            MaterialType = .MaterialType
            Losses = .Losses
            PipeLossString = .PipeLossString
            NumberOfEquivLengthTypes = .NumberOfEquivLengthTypes
            PipeTotalEquivLengthFeet = .PipeTotalEquivLengthFeet
            ' Exactly eight equivalent-length table quantities are copied, indices 0 through 7.
            For i = 0 To 7
                PipeEquivLengthTableQuantities(i) = .PipeEquivLengthTableQuantities(i)
            Next
            ' Only the diaInput entry of the design factor is copied. ScalingFactor below is
            ' handled the same way.
            DesignFactor(diaChangeEnum.diaInput) = .DesignFactor(diaChangeEnum.diaInput)
            DesignFactorLosses = .DesignFactorLosses
            DesignFactorHeatTransfer = .DesignFactorHeatTransfer
            NumParallelPipes = .NumParallelPipes

            InitialFlowType = .InitialFlowType
            InitialFlow = .InitialFlow
            InitialFlowUnits = .InitialFlowUnits

            FluidType = .FluidType
            FluidName = .FluidName

            FluidPressure = .FluidPressure
            FluidPressureUnits = .FluidPressureUnits
            FluidTemperature = .FluidTemperature
            FluidTemperatureUnits = .FluidTemperatureUnits
            FluidDensity = .FluidDensity
            FluidDensityUnits = .FluidDensityUnits
            FluidViscosity = .FluidViscosity
            FluidViscosityUnits = .FluidViscosityUnits
            FluidBulkModulus = .FluidBulkModulus
            FluidBulkModulusUnits = .FluidBulkModulusUnits
            FluidVaporPressure = .FluidVaporPressure
            FluidVaporPressureUnits = .FluidVaporPressureUnits
            FluidIndex = .FluidIndex

            PartialFullPct = .PartialFullPct
            WallThickness = .WallThickness
            WallThicknessUnits = .WallThicknessUnits

            ModulusElasticity = .ModulusElasticity
            ModulusElasticityUnits = .ModulusElasticityUnits
            PoissonRatio = .PoissonRatio

            B = .B

            NSections = .NSections
            WavespeedSource = .WavespeedSource

            Wavespeed = .Wavespeed
            WavespeedUnits = .WavespeedUnits
            RestraintType = .RestraintType
            RestraintValue = .RestraintValue

            SpecialCondition = .SpecialCondition

            ShowNameNum = OtherPipe.ShowNameNum
            If CopyLevel < 5 Then
                ModelStatus = OtherPipe.ModelStatus
                SolutionStatus = OtherPipe.SolutionStatus
                PipeClosedBy = .PipeClosedBy 'windows
                WorkspaceID = OtherPipe.WorkspaceID
                LabelX = OtherPipe.LabelX
                LabelY = OtherPipe.LabelY
                VRLabelX = OtherPipe.VRLabelX
                VRLabelY = OtherPipe.VRLabelY
                ShowOnWorkspace = .ShowOnWorkspace
                ShowInModelData = .ShowInModelData
                ShowInOutput = .ShowInOutput
                ShowOnVR = .ShowOnVR
            End If
            PipeColor = OtherPipe.PipeColor
            PipeStyle = OtherPipe.PipeStyle
            PipeThickness = OtherPipe.PipeThickness

            ' Both units are set to "None" before the heat transfer values are copied, and both
            ' are overwritten further down by the source's units.
            U_Units = "None"
            HeatFluxWithConvectionUnits = "None"

            HeatTransferModel = .HeatTransferModel
            U = .U
            U_Units = .U_Units
            Internal_hc = .Internal_hc
            AmbientTemperature = .AmbientTemperature
            AmbientTemperatureUnits = .AmbientTemperatureUnits
            AmbientFluidDB = .AmbientFluidDB
            AmbientFluidType = .AmbientFluidType
            AmbientFluidName = .AmbientFluidName
            AmbientFluidID = .AmbientFluidID
            AmbientFluidPhase = .AmbientFluidPhase
            AmbientFluidPressure = .AmbientFluidPressure
            AmbientFluidPressureUnits = .AmbientFluidPressureUnits
            AmbientFluidVelocity = .AmbientFluidVelocity
            AmbientFluidVelocityUnits = .AmbientFluidVelocityUnits
            PipeSoilDepthUnits = .PipeSoilDepthUnits
            HTAreaRatio = .HTAreaRatio
            HeatFluxWithConvection = .HeatFluxWithConvection
            HeatFluxWithConvectionUnits = .HeatFluxWithConvectionUnits
            UseTemperatureOverride = .UseTemperatureOverride
            TemperatureOverride = .TemperatureOverride
            TemperatureOverrideUnits = .TemperatureOverrideUnits

            ShowEquivalentLengths = .ShowEquivalentLengths
            EquivLengthUnits = .EquivLengthUnits

            Notes = .Notes
            If CopyLevel < 5 Then
                WSLabelDefaultLocation = .WSLabelDefaultLocation
                WSLabelFontname = .WSLabelFontname
                WSLabelFontSize = .WSLabelFontSize
                WSLabelFontBold = .WSLabelFontBold
                WSLabelFontItalic = .WSLabelFontItalic
                WSLabelColor = .WSLabelColor
            End If
            mvarOptimizeFlag = .OptimizeFlag
            PipeSizeRangeName = .PipeSizeRangeName
            LinkData = .LinkData

            ' Constraints are cleared and then re-added by name, one per source constraint, so the
            ' result matches the source's list in order.
            ClearConstraints()
            numConst = .NumConstraints
            For i = 1 To numConst
                pipeConstraintName = .ConstraintName(i)
                AddConstraint(pipeConstraintName)
            Next
            StaticBoundaryAngle = .StaticBoundaryAngle
            StaticBoundaryAngleDownstream = .StaticBoundaryAngleDownstream
            MomentumMixingLossUpstream = .MomentumMixingLossUpstream
            ConductivityUnits = .ConductivityUnits
            ThicknessUnits = .ThicknessUnits
            ResistanceGeometry = .ResistanceGeometry

            ' There are six resistances. ResistanceType is forced to the slot index on both the
            ' source and this pipe before the nested copy, so each slot's type equals its
            ' position. The order array is copied slot by slot.
            For i = 1 To 6
                .HTResistance(i).ResistanceType = i
                mvarHTResistance(i).ResistanceType = i
                mvarHTResistance(i).CopyMeFrom(.HTResistance(i))
                mvarHTResistanceOrder(i) = .HTResistanceOrder(i)
            Next i

            ' removes error in heat transfer temp
            Call UpdateConvCoefficients(0)

            TraceType = .TraceType
            PowerPerLen = .PowerPerLen
            PowerPerLenUnits = .PowerPerLenUnits
            NumTurnsPerLen = .NumTurnsPerLen
            NumTurnsPerLenUnits = .NumTurnsPerLenUnits

            NoSnap = .NoSnap
            ScalingFactor(diaChangeEnum.diaInput) = .ScalingFactor(diaChangeEnum.diaInput)

            ' Design alerts are rebuilt from each source alert's set ID and version after the
            ' existing ones are cleared.
            Call ClearAllDesignAlerts()
            For i = 1 To .NumDesignAlerts
                AddDesignAlert(.DesignAlertSetID(i), .DesignAlertVersion(i))
            Next

            ' Cost databases are re-added by description only.
            ClearAllCostDBs()
            For i = 1 To .NumCostDBsUsed
                s2 = .CostDBDesc(i)
                AddCostDB(s2)
            Next

            mvarCostMultUnits = .CostMultUnits
            ' The loop runs over this pipe's own multiplier types and fetches the source's value
            ' for each. A type the source has but this pipe lacks is not copied, because
            ' SetCostMult only updates existing entries.
            For i = 1 To mvarNumCostMults
                SetCostMult(mvarCostMultType(i), .GetCostMult(mvarCostMultType(i)))
            Next

            ServiceUnits = .ServiceUnits
            ServiceStart = .ServiceStart
            ServiceEnd = .ServiceEnd
            ZeroCostIfOptIsInitial = .ZeroCostIfOptIsInitial
            TransientOutputType = .TransientOutputType
            NumTransientOutputSections = .NumTransientOutputSections
            ' The bound is this pipe's NumTransientOutputSectionsUser, read after
            ' NumTransientOutputSections has been assigned on the line above.
            For i = 1 To NumTransientOutputSectionsUser
                TransientOutputSectionsUser(i) = .TransientOutputSectionsUser(i)
            Next
            NumThermalPipeSections = .NumThermalPipeSections
            OutputFlowPipe = .OutputFlowPipe
            PipeHeatFlux = .PipeHeatFlux
            ReferencePressureType = .ReferencePressureType
            ReferencePressure = .ReferencePressure
            ReferencePressureUnits = .ReferencePressureUnits
            ReferencePressureLocation = .ReferencePressureLocation
            IncludeInSectioning = .IncludeInSectioning
            SegmentLenghtDisplayType = .SegmentLenghtDisplayType
            PipeInWhichLeg = .PipeInWhichLeg
            Selected = .Selected
            FillingDrainingInitialState = .FillingDrainingInitialState
            FillingDrainingInitialInterfaceLocation = .FillingDrainingInitialInterfaceLocation
            FillingDrainingInitialInterfaceLocationUnits = .FillingDrainingInitialInterfaceLocationUnits
            FillingDrainingInitialInterfaceLocationType = .FillingDrainingInitialInterfaceLocationType
            FillingDrainingGasUsesAmbientPressure = .FillingDrainingGasUsesAmbientPressure
            FillingDrainingGasInitialUserSpecifiedPressure = .FillingDrainingGasInitialUserSpecifiedPressure
            FillingDrainingGasInitialUserSpecifiedPressureUnits = .FillingDrainingGasInitialUserSpecifiedPressureUnits
            FillingDrainingGasUsesLiquidTemperature = .FillingDrainingGasUsesLiquidTemperature
            FillingDrainingGasInitialUserSpecifiedTemperature = .FillingDrainingGasInitialUserSpecifiedTemperature
            FillingDrainingGasInitialUserSpecifiedTemperatureUnits = .FillingDrainingGasInitialUserSpecifiedTemperatureUnits
        End With

        'Copy scenario name
        ScenarioName = ScenarioMgr.CurrentPathName

        ' LoadFlag is cleared before the recalculations so they run in normal, non-load mode. The
        ' saved value is put back afterwards.
        LoadFlag = False

        ' The area is recomputed from the diaInput dimensions after ID, geometry and the
        ' non-cylinder dimensions have all been copied.
        Call CalcPipeArea(diaChangeEnum.diaInput, False)


        'Update the wall thickness
        Call UpdateHTWallThickness(diaChangeEnum.diaInput)

        'Calculate the K values for stating angles
        Call UpdateConvCoefficients(0)

        ' This restores the LoadFlag value that was captured at entry.
        LoadFlag = saveloadflag

    End Sub
    ''' <summary>
    ''' Stores the five current output values: flow, plus inlet and outlet pressure and temperature.
    ''' LoadRecentOutputFromTempVars puts them back.
    ''' </summary>
    Friend Sub SaveRecentOutputToTempVars()

        mvarRecentOutputFlowPipe = OutputFlowPipe
        mvarRecentPipePressureInlet = mvarPipePressureInlet
        mvarRecentPipePressureOutlet = mvarPipePressureOutlet
        mvarRecentPipeTempInlet = mvarPipeTempInlet
        mvarRecentPipeTempOutlet = mvarPipeTempOutlet

    End Sub
    ''' <summary>
    ''' Puts back the values last stored by SaveRecentOutputToTempVars. If nothing was stored,
    ''' whatever is in the recent fields is used.
    ''' </summary>
    Friend Sub LoadRecentOutputFromTempVars()

        OutputFlowPipe = mvarRecentOutputFlowPipe
        mvarPipePressureInlet = mvarRecentPipePressureInlet
        mvarPipePressureOutlet = mvarRecentPipePressureOutlet
        mvarPipeTempInlet = mvarRecentPipeTempInlet
        mvarPipeTempOutlet = mvarRecentPipeTempOutlet

    End Sub
    ''' <summary>
    ''' Searches entries 1 to mvarNumCostMults and updates the first one whose type matches. If no
    ''' type matches, or the count is zero, nothing changes and no entry is added. For example, with
    ''' types A and B present, setting type C has no effect.
    ''' </summary>
    Friend Sub SetCostMult(ByRef CostMultType As optobjCostTypeEnum, ByRef CostMultValue As Single)
        Dim i As Integer

        'See if one has already been assigned
        For i = 1 To mvarNumCostMults
            ' Exit For stops at the first match, so if a type appears more than once only its
            ' first entry is updated.
            If mvarCostMultType(i) = CostMultType Then
                mvarCostMultValue(i) = CostMultValue
                Exit For
            End If
        Next
    End Sub


    Friend Sub SetEndElevationsToJcts()

        'This sub sets the elevations to the elevations of the connected junctions

        If EXE_Mode Then
            ' In EXE_Mode a failed junction lookup or conversion is skipped rather than raised.
            On Error Resume Next
        End If


        Dim JctIndex As Integer
        Dim JunctionObjectUp As JunctionCommon
        Dim JunctionObjectDn As JunctionCommon
        Dim Elevation As Single

        'See if the upstream junction has associated junction values
        JctIndex = JctIndexFromTag(UpstreamJctLabel)
        ' An index above zero means a junction was found for the label. Otherwise the default
        ' elevation values are used.
        If JctIndex > 0 Then
            JunctionObjectUp = JctObj(JctIndex)
            With JunctionObjectUp
                'The values are considered to exist if the unit strings are not empty
                If Not EmptyString(.ElevationUnits) Then
                    ' The junction supplies an elevation in feet for this pipe's number, which is
                    ' converted into the junction's elevation units. The units are copied on the
                    ' next line even when empty, leaving the begin elevation as it was.
                    mvarBeginElevation = .PipeElevationFeet(mvarNumber) * Convert_From_Feet(.ElevationUnits)
                End If
                mvarElevationUnits = .ElevationUnits
            End With
        Else
            ' With no upstream junction, the project default elevation is used if it has units.
            ' Otherwise the elevation is 0 with units "None".
            If UnitsExist(ParameterData.DefaultElevationUnits) Then
                mvarBeginElevation = ParameterData.DefaultElevation
                mvarElevationUnits = ParameterData.DefaultElevationUnits
            Else
                mvarBeginElevation = 0
                mvarElevationUnits = "None"
            End If
        End If


        'See if the end point has associated values
        JctIndex = JctIndexFromTag(DownstreamJctLabel)
        ' The downstream end is set only when a junction is found and at least one segment exists,
        ' because the end elevation is stored in the last segment.
        If JctIndex > 0 And mvarNumLengthSegments > 0 Then
            JunctionObjectDn = JctObj(JctIndex)

            'See if the units are consistent
            'Convert the downstream jct values, if necessary
            With JunctionObjectDn
                ' If the pipe has no units or already matches the junction, the pipe takes the
                ' junction's units. If those are empty, Elevation keeps its initial 0, and that 0
                ' is written to the last segment.
                If Not UnitsExist(mvarElevationUnits) Or mvarElevationUnits = .ElevationUnits Then
                    mvarElevationUnits = .ElevationUnits
                    If Not EmptyString(.ElevationUnits) Then
                        Elevation = .PipeElevationFeet(mvarNumber) * Convert_From_Feet(.ElevationUnits)
                    End If
                ElseIf Not UnitsExist(.ElevationUnits) Then
                    'Skip if no units so we don't zero out other values
                    Elevation = mvarLengthSegmentEndElev(mvarNumLengthSegments)
                Else
                    ' If the units differ, the junction's value is converted to junction units,
                    ' then back to feet and into the pipe's units. For example, a junction in
                    ' meters and a pipe in feet would give feet to meters, then meters to feet,
                    ' then feet to feet.
                    If Not EmptyString(.ElevationUnits) Then
                        Elevation = .PipeElevationFeet(mvarNumber) * Convert_From_Feet(.ElevationUnits)
                    End If
                    If Not EmptyString(.ElevationUnits) And Not EmptyString(mvarElevationUnits) Then
                        Elevation = Elevation * Convert_To_Feet(.ElevationUnits) * Convert_From_Feet(mvarElevationUnits)
                    End If
                End If
            End With


            ' The computed value replaces the end elevation of the last segment only. Earlier
            ' segments keep their end elevations.
            mvarLengthSegmentEndElev(mvarNumLengthSegments) = Elevation
        End If


        ' The pipe elevations are refreshed whether or not either junction was found.
        SetPipeElevs()

    End Sub

End Class
