' Serializes one pipe's settings into a single comma-separated record by appending fields, in a
' fixed order, to a StringBuilder and returning the text. Field meaning comes from position, so
' inserting, removing or reordering an append shifts every later field. Each variable-length list
' (length segments, vertices, design alerts, constraints, cost databases, cost multipliers,
' heat-transfer resistances, equivalent-length types) is preceded by its count. When
' OutputDependentDataOnly is True, the drawing and display fields are left out, and so are
' elevations for single-segment pipes. Nested objects such as the viscosity data and the
' heat-transfer resistances add their own BuildData text inline.
Option Strict Off
Option Explicit On

Imports System.Text
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Console

Partial Friend Class Pipe_Cls

    ''' <summary>
    ''' With the default False the full record is written; True produces the shorter record
    ''' described in the overview, with the optional blocks skipped while every other field keeps
    ''' its relative order.
    ''' </summary>
    Friend Function BuildData(Optional ByVal OutputDependentDataOnly As Boolean = False) As String
        Dim HTResCount As Integer
        Dim Index As Integer

        Dim sb = New StringBuilder()

        ' Only in EXE_Mode, a statement that throws is skipped and building continues, so a
        ' failing append just leaves that field out and a shorter string is still returned; in
        ' other modes the exception propagates to the caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        sb.Append(CommonNumbers.CDecimalWrite(ToSTR(mvarNumber))) 'pipe number
        sb.Append("," & mvarName.Trim) 'pipe name
        sb.Append("," & mvarLengthUnits.Trim)
        ' Elevation data is written for a full record, or for any pipe with more than one segment.
        ' Example: OutputDependentDataOnly True with NumLengthSegments 1 omits both of these
        ' fields and every segment end elevation below.
        If OutputDependentDataOnly = False Or NumLengthSegments > 1 Then
            sb.Append("," & mvarElevationUnits.Trim)
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarBeginElevation)))
        End If
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarNumLengthSegments)))
        ' The segment arrays are 1-based. Each segment writes its length, and its end elevation
        ' only under the same condition as above, so a segment takes one or two fields. With zero
        ' segments the loop does not run and only the count of 0 is written.
        For Index = 1 To mvarNumLengthSegments
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarLengthSegmentLength(Index))))
            If OutputDependentDataOnly = False Or NumLengthSegments > 1 Then
                sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarLengthSegmentEndElev(Index))))
            End If
        Next Index

        'These three items are only for making FAPE Pro updates easier
        If OutputDependentDataOnly = False Then
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(VertexType)))
            ' The vertex count comes from the diagram link of mGoPipe, cast to GoStroke; the
            ' coordinate arrays must therefore hold entries 1 through PointsCount.
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(DirectCast(mGoPipe.RealLink, GoStroke).PointsCount)))
            For Index = 1 To DirectCast(mGoPipe.RealLink, GoStroke).PointsCount
                ' X is read through the class's default indexed property, while Y and Z come
                ' straight from their arrays.
                sb.Append("," & CommonNumbers.CDecimalWrite(Me(Index).ToString)) 'X
                sb.Append("," & CommonNumbers.CDecimalWrite(mvarY(Index).ToString)) 'Y
                sb.Append("," & CommonNumbers.CDecimalWrite(mvarZ(Index).ToString)) 'Z
                ' When VertexType is 1, each vertex also carries its actual coordinates, so a
                ' vertex writes six values instead of three; the units string then follows the
                ' whole vertex list.
                If VertexType = 1 Then
                    sb.Append("," & CommonNumbers.CDecimalWrite(mvarXactual(Index).ToString))
                    sb.Append("," & CommonNumbers.CDecimalWrite(mvarYactual(Index).ToString))
                    sb.Append("," & CommonNumbers.CDecimalWrite(mvarZactual(Index).ToString))
                End If
            Next Index
            sb.Append("," & ActualXYZUnits.Trim)
        End If
        sb.Append("," & CommonNumbers.CBooleanWrite(Defined))
        sb.Append("," & CommonNumbers.CBooleanWrite(Locked))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(UpstreamJctLabel)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(DownstreamJctLabel)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarID)))
        sb.Append("," & mvarIDUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NonCylinderDimension1)))
        sb.Append("," & NonCylinderDimension1Units.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NonCylinderDimension2)))
        sb.Append("," & NonCylinderDimension2Units.Trim)
        sb.Append("," & mvarRoughnessDB.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarRoughnessType)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarRoughness)))
        sb.Append("," & mvarRoughnessUnits.Trim)
        sb.Append("," & mvarViscosityData.BuildData)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Geometry)))
        sb.Append("," & Material.Trim)
        sb.Append("," & Size.Trim)
        sb.Append("," & MaterialType.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarLosses)))

        ' The loss field is always prefixed with AddLossMgr.addLossVer; an empty PipeLossString
        ' writes that prefix followed by "None", so the field is never blank.
        If CommonStrings.EmptyString(PipeLossString) Then
            sb.Append("," & ComponentData.AddLossMgr.addLossVer & "None")
        Else
            sb.Append("," & ComponentData.AddLossMgr.addLossVer & PipeLossString)
        End If

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(DesignFactor(GlobalDeclarations.diaChangeEnum.diaInput))))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(DesignFactorLosses)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(InitialFlowType)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(InitialFlow)))
        sb.Append("," & InitialFlowUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidType)))
        ' A null or empty fluid name writes an empty field; otherwise the trimmed name is passed
        ' through RemoveFluidComma before it is appended.
        sb.Append("," & If(String.IsNullOrEmpty(FluidName), "", CommonStrings.RemoveFluidComma(FluidName.Trim, "", True)))

        ' Pressure and its units appear only for FluidType 2, 3, 4, 6 or 7. For any other type
        ' both fields are absent, so the position of every later field depends on FluidType.
        Select Case FluidType
            Case 2, 3, 4, 6, 7
                sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidPressure)))
                sb.Append("," & If(String.IsNullOrEmpty(FluidPressureUnits), "", FluidPressureUnits.Trim))
            Case Else

        End Select

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidTemperature)))
        sb.Append("," & If(String.IsNullOrEmpty(FluidTemperatureUnits), "", FluidTemperatureUnits.Trim))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidDensity)))
        sb.Append("," & FluidDensityUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidViscosity)))
        sb.Append("," & FluidViscosityUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidVaporPressure)))
        sb.Append("," & FluidVaporPressureUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(SpecialCondition)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ModelStatus)))

        ' A null or empty PipeClosedBy is written as "None".
        sb.Append("," & If(String.IsNullOrEmpty(PipeClosedBy), "None", PipeClosedBy))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(WorkspaceID)))
        If OutputDependentDataOnly = False Then
            sb.Append("," & CommonNumbers.CDecimalWrite(LabelX.ToString))
            sb.Append("," & CommonNumbers.CDecimalWrite(LabelY.ToString))
            sb.Append("," & CommonNumbers.CDecimalWrite(VRLabelX.ToString))
            sb.Append("," & CommonNumbers.CDecimalWrite(VRLabelY.ToString))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowNameNum)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowOnWorkspace)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowInModelData)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowInOutput)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ShowOnVR)))
            ' Color.Empty has no OLE value of its own here and is written as -1; any other color
            ' is written as its OLE integer from ColorTranslator.ToOle.
            If PipeColor = Color.Empty Then
                sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(-1)))
            Else
                sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ColorTranslator.ToOle(PipeColor))))
            End If
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(PipeStyle)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(PipeThickness)))
        End If

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(CInt(HeatTransferModel))))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(U)))
        sb.Append("," & mvarU_Units.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Internal_hc)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarAmbientTemperature)))
        sb.Append("," & mvarAmbientTemperatureUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(HTAreaRatio)))

        '====================
        'Workspace Display data
        '====================
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NumDesignAlerts)))
        ' Each design alert writes four fields: set ID, version, a constant 0 and the literal
        ' "None". The alert arrays are 1-based up to NumDesignAlerts.
        For Index = 1 To NumDesignAlerts
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarDesignAlertSetID(Index))))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarDesignAlertVersion(Index))))
            sb.Append(",0") 'not used any more
            sb.Append(",None")
        Next Index
        If OutputDependentDataOnly = False Then
            ' The length of the trimmed notes is written ahead of the notes text itself.
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Notes.Trim.Length)))
            sb.Append("," & Notes.Trim)
        End If

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(DesignFactorHeatTransfer)))

        If OutputDependentDataOnly = False Then
            sb.Append("," & CommonNumbers.CBooleanWrite(WSLabelDefaultLocation))
            sb.Append("," & CommonNumbers.CDecimalWrite(WSLabelFontname))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(WSLabelFontSize)))
            sb.Append("," & CommonNumbers.CDecimalWrite(CType(WSLabelFontBold, String)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(WSLabelFontItalic)))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ColorTranslator.ToOle(WSLabelColor))))
        End If
        'Added ver 5.0.1
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarOptimizeFlag)))
        sb.Append("," & CommonStrings.RemoveFluidComma(PipeSizeRangeName, "", True))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarLinkData)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarNumConstraints)))
        For Index = 1 To mvarNumConstraints
            sb.Append("," & CommonStrings.RemoveFluidComma(mvarConstraintName(Index), "", True))
        Next Index

        'Added ver 5.0.2
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(StaticBoundaryAngle)))

        'Added ver 5.0.3
        sb.Append("," & ConductivityUnits.Trim)
        sb.Append("," & ThicknessUnits.Trim)

        'Added ver 5.0.11
        sb.Append("," & CommonStrings.ToSTR(ResistanceGeometry).Trim)

        ' Only resistance slots 1 to 6 that are in use are counted: nonzero thickness, nonzero
        ' convection coefficient, or ConductivitySourceType 1. Example: if only slots 2 and 5
        ' qualify, 2 is written, followed by the records for slots 2 and 5.
        HTResCount = 0
        For Index = 1 To 6
            If mvarHTResistance(Index).Thickness <> 0 Or mvarHTResistance(Index).ConvectionCoeff <> 0 Or mvarHTResistance(Index).ConductivitySourceType = 1 Then
                HTResCount += 1
            End If
        Next Index
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(HTResCount)))
        ' The same test as the counting loop must be used here, or the written count will not
        ' match the number of resistance records that follow.
        For Index = 1 To 6
            If mvarHTResistance(Index).Thickness <> 0 Or mvarHTResistance(Index).ConvectionCoeff <> 0 Or mvarHTResistance(Index).ConductivitySourceType = 1 Then
                sb.Append("," & HTResistance(Index).BuildData)
            End If
        Next Index
        ' A fixed 0 and three "NA" fields are always written, keeping the positions of the fields
        ' after them.
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(0)))
        sb.Append(",NA")
        sb.Append(",NA")
        sb.Append(",NA")

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(StaticBoundaryAngleDownstream)))

        'Added ver 5.0.23
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(MomentumMixingLossUpstream)))

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ScalingFactor(GlobalDeclarations.diaChangeEnum.diaInput))))

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(KbaseComponentType)))

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NumParallelPipes)))

        ' The cost database count, the multiplier count and the multiplier types are written
        ' through ToSTR alone, without CDecimalWrite.
        sb.Append("," & ToSTR(mvarNumCostDBsUsed))
        For Index = 1 To mvarNumCostDBsUsed
            sb.Append("," & CommonStrings.RemoveFluidComma(mvarCostDBDesc(Index), "", True))
        Next Index

        sb.Append("," & ToSTR(mvarNumCostMults))
        sb.Append("," & mvarCostMultUnits)
        ' Each cost multiplier writes a pair: its type converted to an integer, then its value.
        For Index = 1 To mvarNumCostMults
            sb.Append("," & ToSTR(CInt(mvarCostMultType(Index))))
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(mvarCostMultValue(Index))))
        Next Index

        sb.Append("," & ToSTR(NumService))
        sb.Append("," & ServiceUnits)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ServiceStart)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ServiceEnd)))
        sb.Append("," & ToSTR(ZeroCostIfOptIsInitial))
        ' With VariableProperties 1 the fluid index is always written. Otherwise it is written
        ' only for a temporary object whose index is positive, and 0 is written in every other
        ' case.
        If ComponentData.SystemData.VariableProperties = 1 Then
            sb.Append("," & ToSTR(FluidIndex))
        Else
            If (ThisIsATempObj And FluidIndex > 0) Then
                sb.Append("," & ToSTR(FluidIndex))
            Else
                sb.Append("," & ToSTR(0)) 'Temporary solution to get Fluid to show up in Naviagation TreeView 
            End If
        End If
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FluidBulkModulus)))
        sb.Append("," & FluidBulkModulusUnits.Trim)

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(PartialFullPct)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(WallThickness)))
        sb.Append("," & WallThicknessUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(ModulusElasticity)))
        sb.Append("," & ModulusElasticityUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(PoissonRatio)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(WavespeedSource)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Wavespeed)))
        sb.Append("," & WavespeedUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(B)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NSections)))

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(RestraintType)))
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(RestraintValue)))

        'New Section Distribution Input
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(TransientOutputType)))
        sb.Append("," & ToSTR(NumTransientOutputSections))
        ' One value is written for each user-specified transient output section, reading the
        ' 1-based TransientOutputSectionsUser array.
        For Index = 1 To NumTransientOutputSectionsUser
            sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(TransientOutputSectionsUser(Index))))
        Next Index
        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NumThermalPipeSections)))

        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(mvarHeatFluxWithConvection)))
        sb.Append("," & mvarHeatFluxWithConvectionUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(ReferencePressureType)))
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(ReferencePressure)))
        sb.Append("," & ReferencePressureUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(ReferencePressureLocation)))

        sb.Append("," & CommonNumbers.CDecimalWrite(ToSTR(NumberOfEquivLengthTypes)))
        ' Equivalent-length types 0 to 7 with a positive quantity each write an index and quantity
        ' pair. Example: quantities only at 2 and 5 write ",2,q2,5,q5" after the count.
        For Index = 0 To 7
            If PipeEquivLengthTableQuantities(Index) > 0 Then
                sb.Append("," & CommonNumbers.CDecimalWrite(CStr(Index)))
                sb.Append("," & CommonNumbers.CDecimalWrite(CStr(PipeEquivLengthTableQuantities(Index))))
            End If
        Next Index
        sb.Append("," & CommonNumbers.CBooleanWrite(CBool(CStr(IncludeInSectioning))))

        sb.Append("," & CommonStrings.ToSTR(SegmentLenghtDisplayType))

        'ver 3.20 changes
        sb.Append("," & CommonStrings.ToSTR(AmbientFluidDB))
        sb.Append("," & CommonStrings.ToSTR(AmbientFluidType))
        sb.Append("," & AmbientFluidName.Trim)
        sb.Append("," & CommonStrings.ToSTR(AmbientFluidID))
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(AmbientFluidPressure)))

        sb.Append("," & AmbientFluidPressureUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(AmbientFluidVelocity)))
        sb.Append("," & AmbientFluidVelocityUnits.Trim)
        sb.Append("," & PipeSoilDepthUnits.Trim)
        sb.Append("," & CommonStrings.ToSTR(AmbientFluidPhase))
        sb.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(RockSoilRigidity)))
        sb.Append("," & RockSoilRigidityUnits.Trim)

        'Pipe trace data added 2020.04.14
        sb.Append("," & CommonNumbers.CDecimalWrite(CStr(TraceType)))
        sb.Append("," & CommonNumbers.CDecimalWrite(PowerPerLen.ToString))
        sb.Append("," & PowerPerLenUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(NumTurnsPerLen.ToString))
        sb.Append("," & NumTurnsPerLenUnits.Trim)

        ' NoSnap and isJctConnector go through CStr directly, without the CommonNumbers writers
        ' used for most other flags and numbers.
        sb.Append("," & CStr(NoSnap))
        sb.Append("," & CStr(isJctConnector))
        'Added 7.3.05
        sb.Append("," & CommonNumbers.CBooleanWrite(UseTemperatureOverride))
        sb.Append("," & CommonNumbers.CDecimalWrite(TemperatureOverride))
        sb.Append("," & TemperatureOverrideUnits.Trim)

        sb.Append("," & CommonNumbers.CBooleanWrite(ShowEquivalentLengths))
        sb.Append("," & EquivLengthUnits.Trim)

        'Added 7.17.005
        sb.Append("," & CommonNumbers.CDecimalWrite(BuriedPipePercentWavespeedIncreased))

        ' The filling/draining block always writes its initial state, interface location with
        ' units and location type, then a pressure flag, value and units, and a temperature flag,
        ' value and units.
        sb.Append("," & CommonNumbers.CDecimalWrite(FillingDrainingInitialState))
        sb.Append("," & CommonNumbers.CDecimalWrite(FillingDrainingInitialInterfaceLocation))
        sb.Append("," & FillingDrainingInitialInterfaceLocationUnits.Trim)
        sb.Append("," & CommonNumbers.CDecimalWrite(FillingDrainingInitialInterfaceLocationType))

        sb.Append("," & CommonNumbers.CBooleanWrite(FillingDrainingGasUsesAmbientPressure))
        sb.Append("," & CommonNumbers.CDecimalWrite(FillingDrainingGasInitialUserSpecifiedPressure))
        sb.Append("," & FillingDrainingGasInitialUserSpecifiedPressureUnits.Trim)

        sb.Append("," & CommonNumbers.CBooleanWrite(FillingDrainingGasUsesLiquidTemperature))
        sb.Append("," & CommonNumbers.CDecimalWrite(FillingDrainingGasInitialUserSpecifiedTemperature))
        sb.Append("," & FillingDrainingGasInitialUserSpecifiedTemperatureUnits.Trim)

        ' The result is returned by assigning to the function name, which is the whole accumulated
        ' record.
        BuildData = sb.ToString()
    End Function


End Class
