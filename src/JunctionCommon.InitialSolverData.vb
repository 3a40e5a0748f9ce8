' For each network solve or transient time step, this code resets a junction's solver-side state.
' For XTS transient analysis it also copies up to two event definitions from mvarInternalType into
' the mvarEvent* arrays. It puts the transient data tables into solver units and converts each
' event's trigger value into the base unit of its family, while turning the tags of the watched
' pipes or junctions into indices. It then hands off to mvarInternalType.SetupInitialSolverData
' and sets TransientExists from the solver type and the internal type. Because it runs again on
' every step, each assignment here starts over from the stored input rather than building on the
' last call.
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Workspace_Mod
Imports CodeBase.Geometry_Mod
Imports CodeBase.GraphicUtilities_Mod
Imports CodeBase.Valve_Mod
Imports CodeBase.Units_Mod
Imports CodeBase.MinorLossCoeff_Mod
Imports CodeBase.PumpCurve_Mod
Imports CodeBase.Compressor_Mod
Imports CodeBase.SolveMod
Imports CodeBase.CommonImports
Imports CodeBase.JunctionCommon_Mod

Friend Partial Class JunctionCommon


    ''' <summary>
    ''' ClearMessagesFlag defaults to True; passing False keeps the existing transient messages and
    ''' the TransientDataExtrapolated flag for this call. SolverType is only read here and passed on
    ''' to the internal type.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum, Optional ByRef ClearMessagesFlag As Boolean = True)

        ' Subroutine to set up any variables in a Junction derived class that need to be set before solving the network
        '***** NOTE: THIS SUBROUTINE SHOULD BE CALLED AGAIN FOR EACH TIME STEP (SAME JUNCTION) AND SHOULD NOT PERFORM ANY ACTION THAT SHOULD ONLY BE 
        ' PERFORMED ONCE FOR A DEVICE
        Dim uIndex As Integer
        'set any variables in the base class:
        'NOTE:  SpecialPCondition does not need to be set in the base class, Only for derived classes
        SpecialConditionSolver = SpecialCondition
        ' Both the solver and per-step conditions restart from the user's SpecialCondition, so a
        ' condition changed while solving an earlier step does not carry into the next one.
        SpecialConditionForTimeStep = SpecialCondition
        ' The correction value goes back to 1 and its flag to False, so a laminar or non-Newtonian
        ' correction from a previous solve is not reused.
        LaminarOrNonNewtonianCorrectionValue = 1.0#
        LaminarOrNonNewtonianCorrectionWasApplied = False

        'set any variables in the derived calls
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then
            ' Only XTS transients enter this block; water hammer runs skip it but are still
            ' handled when TransientExists is set at the end.
            If ClearMessagesFlag Then Call ClearTransientMessages()
            'set transient variables
            TransientJctPressure = OutputPressureStag
            If ClearMessagesFlag Then TransientDataExtrapolated = False

            ' The raw data set is looked up by file name, and only an index above zero is treated
            ' as found; otherwise no raw data arrays are prepared.
            Dim TransientIndex As Integer = ComponentData.RawDataManager.GetDataSetIndex(RawDataFileName)
            If TransientIndex > 0 Then ComponentData.RawDataManager(TransientIndex).SetupArraysInSolverUnits(-1.0F, -1.0F, -1.0F, , JctIndex)

            'set data for transient
            EventStartTime = 0.0#
            ' JctHasEvents is copied on every call, so the event block below follows the current
            ' input each time.
            JctHasEvents = mvarInternalType.JctHasEvents
            ' The last-event time starts at the transient start time in seconds, while
            ' EventStartTime is zeroed above.
            TimeLastEvent = ComponentData.TransientControl.StartTimeSeconds
            If JctHasEvents Then
                With mvarInternalType
                    PctDependentValues = .PctDependentValues
                    TransientSpecialCondition = .TransientSpecialCondition
                    AbsoluteTime = .AbsoluteTime
                    StartIndex = 1
                    ' There are two event slots, 0 and 1, and each is copied into the solver
                    ' arrays. The first and second object indices copied here are overwritten
                    ' below with resolved indices when AbsoluteTime >= 1.
                    For uIndex = 0 To 1
                        mvarRepeatTransient(uIndex) = .RepeatTransient(uIndex)
                        mvarEventParameter(uIndex) = .EventParameter(uIndex)
                        mvarEventOperator(uIndex) = .EventOperator(uIndex)
                        mvarEventFirstLocation(uIndex) = .EventFirstLocation(uIndex)
                        mvarEventFirstObject(uIndex) = .EventFirstObject(uIndex)
                        mvarEventSecondLocation(uIndex) = .EventSecondLocation(uIndex)
                        mvarEventSecondObject(uIndex) = .EventSecondObject(uIndex)
                        mvarEventFirstObjectIndex(uIndex) = .EventFirstObjectIndex(uIndex)
                        mvarEventSecondObjectIndex(uIndex) = .EventSecondObjectIndex(uIndex)

                    Next uIndex
                    TransientData0 = .TransientData(0)
                    TransientData1 = .TransientData(1)

                    ' The same AbsoluteTime >= 1 test later decides whether event values are
                    ' converted; those junctions start with the flag at 0 and all others at -1.
                    If AbsoluteTime >= 1 Then
                        TransEventFlag = 0
                    Else
                        TransEventFlag = -1
                    End If

                    ' A table is converted only when it has at least one data point. If its Y
                    ' units are a gauge pressure, the ambient pressure at the elevation of the
                    ' pipe at EventFirstLocation(0) is passed so values can be shifted to
                    ' absolute; otherwise the -1.0F default is passed.
                    If .TransientData(0).NumDataPoints >= 1 Then
                        Dim TransValue As Single = -1.0F
                        Dim ResultUnits As UnitsType = UnitsType.unitsPressPSI
                        If IsUnitsInFamily(ResultUnits, .TransientData(0).YUnits) Then
                            If Not IsPressAbsolute(.TransientData(0).YUnits) Then
                                Dim ElevationValue As Single = PipeElevationFeet(.EventFirstLocation(0))
                                TransValue = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, , , ElevationValue)
                            End If
                        End If
                        .TransientData(0).SetupArraysInSolverUnits(, , TransValue, LocalJctIndex:=JctIndex)
                        ' Valves using the base area ratio loss type get further passes on the
                        ' same table after the pressure pass: BaseAreaRatio alone for constant
                        ' input, BaseAreaRatio with LossValueUser for time-variant input, and for
                        ' any other input neither. In every case it ends with SetupArraysInCvUnits
                        ' for PipeIndex(1).
                        If JctType = CompTypeEnum.CompTypeValve Then
                            If JValve.LossType = ValveLossTypeEnum.LossTypeBaseAreaRatio Then
                                If JValve.PctDependentValues = TransientInputTypeEnum.TransientInputTypeConstant Then
                                    .TransientData(0).SetupArraysInSolverUnits(BaseAreaRatio)
                                ElseIf JValve.PctDependentValues = TransientInputTypeEnum.TransientInputTypeTimeVariant Then
                                    .TransientData(0).SetupArraysInSolverUnits(BaseAreaRatio, JValve.LossValueUser)
                                End If
                                .TransientData(0).SetupArraysInCvUnits(PipeIndex(1))
                            End If
                        End If
                        ' Natural convection heat exchangers mark table 0 as a temperature
                        ' differential; the table 1 block below has no such step.
                        If JctType = CompTypeEnum.CompTypeHeatExchanger AndAlso JHeatExch.HexType = ExchangerTypeEnum.ExchangerTypeNaturalConvection Then
                            .TransientData(0).SetupArraysInSolverUnits(IsTemperatureDifferential:=True)
                        End If


                    End If
                    ' Table 1 goes through the same gauge-pressure and valve steps as table 0,
                    ' using EventFirstLocation(1) for the elevation.
                    If .TransientData(1).NumDataPoints >= 1 Then
                        Dim TransValue As Single = -1.0F
                        Dim ResultUnits As UnitsType = UnitsType.unitsPressPSI
                        If IsUnitsInFamily(ResultUnits, .TransientData(1).YUnits) Then
                            If Not IsPressAbsolute(.TransientData(1).YUnits) Then
                                Dim ElevationValue As Single = PipeElevationFeet(.EventFirstLocation(1))
                                TransValue = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, , , ElevationValue)
                            End If
                        End If
                        .TransientData(1).SetupArraysInSolverUnits(, , TransValue, LocalJctIndex:=JctIndex)
                        If JctType = CompTypeEnum.CompTypeValve Then
                            If JValve.LossType = ValveLossTypeEnum.LossTypeBaseAreaRatio Then
                                If JValve.PctDependentValues = TransientInputTypeEnum.TransientInputTypeConstant Then
                                    .TransientData(1).SetupArraysInSolverUnits(BaseAreaRatio)
                                ElseIf JValve.PctDependentValues = TransientInputTypeEnum.TransientInputTypeTimeVariant Then
                                    .TransientData(1).SetupArraysInSolverUnits(BaseAreaRatio, JValve.LossValueUser)
                                End If
                                .TransientData(1).SetupArraysInCvUnits(PipeIndex(1))
                            End If
                        End If
                    End If

                    If AbsoluteTime >= 1 Then
                        For TransIndex As Integer = 0 To 1
                            ' The second slot is used only for types above single event. For
                            ' example, when AbsoluteTime equals TransientTypeSingleEvent, the loop
                            ' exits before index 1, so only slot 0 gets a solver value and
                            ' resolved index.
                            If TransIndex = 1 And .AbsoluteTime <= TransientTypeEnum.TransientTypeSingleEvent Then Exit For
                            ' Each case scales EventValue into the base unit of its family and,
                            ' where an object is watched, resolves its tag with PipeIndexFromTag
                            ' or JctIndexFromTag depending on whether the event watches a pipe or
                            ' a junction.
                            Select Case .EventParameter(TransIndex)
                                Case eventEnum.eventTime, eventEnum.eventTimeDiff
                                    ' Time events watch no object, so no index is resolved for
                                    ' them.
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsTimeSeconds, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsTimeSeconds).BaseUnit)
                                Case eventEnum.eventStaticPressure, eventEnum.eventStagPressure
                                    'must set index here
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                    Dim TransValue As Single = -1.0F
                                    Dim ResultUnits As UnitsType = UnitsType.unitsPressPSI
                                    If IsUnitsInFamily(ResultUnits, .EventValueUnits(TransIndex)) Then
                                        If Not IsPressAbsolute(.EventValueUnits(TransIndex)) Then
                                            ' The ambient pressure is found from the pipe index
                                            ' and location, which is why the index must be
                                            ' resolved on the line above before this call.
                                            TransValue = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, mvarEventFirstObjectIndex(TransIndex), .EventFirstLocation(TransIndex))
                                        End If
                                    End If
                                    mvarEventValueSolver(TransIndex) = Units_Mod.ConvertPressure(.EventValue(TransIndex), .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPressPSI).BaseUnit, TransValue)
                                Case eventEnum.eventReservoirSurfacePressure
                                    'must set "first object index" here-note this is on only one transient parameter
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                    Dim TransValue As Single = -1.0F
                                    Dim ResultUnits As UnitsType = UnitsType.unitsPressPSI
                                    If IsUnitsInFamily(ResultUnits, .EventValueUnits(TransIndex)) Then
                                        If Not IsPressAbsolute(.EventValueUnits(TransIndex)) Then
                                            ' The elevation comes from the watched reservoir
                                            ' junction, so the index resolved above must be valid
                                            ' before JctObj is indexed here.
                                            Dim ElevationValue As Single = JctObj(mvarEventFirstObjectIndex(TransIndex)).PipeElevationFeet(.EventFirstLocation(TransIndex))
                                            TransValue = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, , , ElevationValue)
                                        End If
                                    End If
                                    mvarEventValueSolver(TransIndex) = Units_Mod.ConvertPressure(.EventValue(TransIndex), .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPressPSI).BaseUnit, TransValue)
                                Case eventEnum.eventReservoirGasMass
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsMassLbm, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsMassLbm).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventReservoirTemperature
                                    mvarEventValueSolver(TransIndex) = Units_Mod.ConvertTemperature(.EventValue(TransIndex), .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsTempF).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventMassFlow
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsMassFlow, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsMassFlow).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventVolFlow
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsVolumeFlow, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsVolumeFlow).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventVelocity
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsVelocity, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsVelocity).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventHGL, eventEnum.eventEGL
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsLength, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsLength).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventPumpSpeed
                                    ' Setting "Decimal" writes into mvarInternalType's stored
                                    ' units, so the change persists into later calls and later
                                    ' time steps.
                                    If UnitsExist(.EventValueUnits(TransIndex)) = False Then .EventValueUnits(TransIndex) = "Decimal" 'if unit is not yet defined then set to decimal(for compatibility) since speed factors do not have assigned units yet
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsPctOpen, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPctOpen).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventCheckValve, eventEnum.eventReliefValve, eventEnum.eventControlValve
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                    ' Check, relief and control valve events store the event
                                    ' operator as an integer instead of a converted EventValue.
                                    mvarEventValueSolver(TransIndex) = CInteger(.EventOperator(TransIndex))
                                Case eventEnum.eventJctDiffPress, eventEnum.eventJctDiffStagPress
                                    ' Differences are converted with the -1.0F default and no
                                    ' ambient lookup, since a pressure difference is the same in
                                    ' gauge or absolute terms.
                                    mvarEventValueSolver(TransIndex) = Units_Mod.ConvertPressure(.EventValue(TransIndex), .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPressPSI).BaseUnit, -1.0F)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventJctDiffHGL, eventEnum.eventJctDiffEGL
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsLength, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsLength).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventPipeDiffPress, eventEnum.eventPipeDiffStagPress
                                    ' Pipe differences convert to the base unit of the PSI
                                    ' family, as junction differences above do, the unit the
                                    ' solver compares the two pipes' pressures in.
                                    mvarEventValueSolver(TransIndex) = Units_Mod.ConvertPressure(.EventValue(TransIndex), .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPressPSI).BaseUnit, -1.0F)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                    ' Pipe differences compare two pipes, so both the first and
                                    ' second object tags are resolved.
                                    mvarEventSecondObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventSecondObject(TransIndex))
                                Case eventEnum.eventPipeDiffHGL, eventEnum.eventPipeDiffEGL
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsLength, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsLength).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventFirstObject(TransIndex))
                                    mvarEventSecondObjectIndex(TransIndex) = PipeIndexFromTag(mvarEventSecondObject(TransIndex))
                                Case eventEnum.eventSprayOutflow
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsVolumeFlow, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsVolumeFlow).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventReservoirGradeline, eventEnum.eventReservoirLiquidHeight
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsLength, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsLength).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventReservoirLiquidVolume
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsVolume, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsVolume).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventValvePercentOpen
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex) * Units_Mod.GetConversionFactor(UnitsType.unitsPctOpen, .EventValueUnits(TransIndex), Units_Mod.UnitFamily(UnitsType.unitsPctOpen).BaseUnit)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventValveCv
                                    ' Cv is stored unconverted, and Kv below is turned into Cv, so
                                    ' the solver holds valve coefficients as Cv either way.
                                    mvarEventValueSolver(TransIndex) = .EventValue(TransIndex)
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                                Case eventEnum.eventValveKv
                                    mvarEventValueSolver(TransIndex) = Units_Mod.Kv_To_Cv(.EventValue(TransIndex))
                                    mvarEventFirstObjectIndex(TransIndex) = JctIndexFromTag(mvarEventFirstObject(TransIndex))
                            End Select
                        Next TransIndex
                    End If
                End With
            End If
        End If

        ' The internal type gets its own setup after the event fields above are filled. An
        ' exception there is logged and swallowed, so the TransientExists step below still runs.
        Try
            Call mvarInternalType.SetupInitialSolverData(SolverType)

        Catch ex As Exception
            Call WriteLog(ex)
        End Try

        ' This reads mvarInternalType.JctHasEvents rather than the local copy, which is set only
        ' for XTS. For a transient junction without events, TransientExists keeps its earlier
        ' value.
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Or SolverType = analysisTypeEnum.analysisTypeTransientWH Then
            If mvarInternalType.JctHasEvents Then TransientExists = mvarInternalType.TransientExists
        Else
            ' Steady-state solves always clear TransientExists, whatever the internal type holds.
            TransientExists = False
        End If

    End Sub


End Class
