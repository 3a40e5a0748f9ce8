Option Strict Off
Option Explicit On

Imports ARMDLL
Imports System.Math

Partial Module SOLVMOD2

    Private Const SONIC_MACH_NUMBER As Double = 0.99

    '=================================================================================================================================
    'Purpose: Calculate the compressor/pump efficiency, whether it is from a map or curve fit
    'This routine calculates the efficiency of the pump at jct
    Friend Sub Get_Efficiency_From_CompressorMap(jct As Integer, Optional ByVal ReadingArchive As Boolean = False)
        Dim i As Integer, tempLgIndex As Integer, Eff As Double, t As Integer, UpperConfig As Double
        Dim dCompRefPressure As Double
        Dim dCompRefTemperature As Double
        Dim dOutputP As Double
        Dim dOutputT As Double
        Dim MapType As CompressorMapTypeEnum
        Dim LowerConfigNumber As Integer
        Dim LowerConfigIndex As Integer
        Dim LowerConfigRPM As Single
        Dim LowerConfigFileName As String
        Dim LowerConfigRD As Integer
        Dim UpperConfigRPM As Single
        Dim UpperConfigFileName As String
        Dim UpperConfigRD As Integer
        Dim lDataCheckStatus As Integer
        Dim bIsPumpWarningNeeded As Boolean

        With JctObj(jct).JPump
            ' Only this type computes efficiency from the map. Otherwise the stored
            ' EfficiencyDecimal is used as it stands, subject to the check below.
            If .ThermalEffType = 2 Then
                'Liquid pressure energy input to pump rotating shaft not thermal energy input - the machine mechanical efficiency enters the performance equation as an efficiency factor
                tempLgIndex = JctObj(jct).PipeIndex(1)
                i = PipeObj(tempLgIndex).PipeInWhichLeg
                ' The map describes one machine, so the leg flow is shared equally among the
                ' parallel pumps.
                Dim VolumeFlowRateThroughPump As Double = SolverLegObj(i).FlowLeg / JctObj(jct).JPump.NumberParallelPumps

                'work out normalized volumetric flows
                Dim RPMOfPump As Double = JctObj(jct).JPump.SpeedSolver * JctObj(jct).JPump.RatedPumpSpeedRPM
                ' The inlet side follows the flow sign: positive flow uses PipeIndex(1), reverse
                ' flow PipeIndex(2). The stagnation state at that pipe's end at this junction is
                ' the inlet condition used to correct flow and speed.
                If VolumeFlowRateThroughPump >= 0.0 Then
                    tempLgIndex = JctObj(jct).PipeIndex(1)
                Else
                    tempLgIndex = JctObj(jct).PipeIndex(2)
                End If
                Dim EndPointNumber As Integer = FindPipeEndpoint(tempLgIndex, jct)
                dOutputP = PipeObj(tempLgIndex).OutputPressureStag(EndPointNumber)
                dOutputT = PipeObj(tempLgIndex).OutputTemperatureStag(EndPointNumber)

                Dim mapDataLookupVolumeFlow As Double
                Dim mapDataLookupSpeed As Double
                MapType = .PumpConfig(.CurrentConfig).CompressorMapType
                ' If MapType matches neither case, both lookup values stay zero.
                Select Case (MapType)
                    Case CompressorMapTypeEnum.TYPE_CORRECTED
                        dCompRefPressure = .compressorReferenceInletConditions.pressure
                        dCompRefTemperature = .compressorReferenceInletConditions.temperature
                        'go with normalized flows at reference flowrate
                        mapDataLookupVolumeFlow = Abs(VolumeFlowRateThroughPump) * CommonNumbers.Sqrt(dOutputT / dCompRefTemperature) * (dCompRefPressure / dOutputP)
                        mapDataLookupSpeed = RPMOfPump / CommonNumbers.Sqrt(dOutputT / dCompRefTemperature)
                    Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                        'go with normalized flows at reference flowrate
                        mapDataLookupVolumeFlow = Abs(VolumeFlowRateThroughPump) * CommonNumbers.Sqrt(dOutputT) / dOutputP
                        mapDataLookupSpeed = RPMOfPump / CommonNumbers.Sqrt(dOutputT)
                End Select

                'FIND THE PROPER RPM NODE POINTS
                Dim clRPM As Double = 0.0

                'find node directly above current pump speed
                Dim UpperConfigNumber As Integer = 0
                ' The first config at or above the lookup speed becomes the upper bracket, so
                ' configs must be in ascending speed order.
                For LowerConfigNumber = 1 To .NumConfigs
                    Select Case (MapType)
                        Case CompressorMapTypeEnum.TYPE_CORRECTED
                            clRPM = .PumpConfig(LowerConfigNumber).RPM
                        Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                            ' Config speeds are put on the same per root temperature basis as the
                            ' lookup speed so the two can be compared.
                            clRPM = .PumpConfig(LowerConfigNumber).RPM / CommonNumbers.Sqrt(ConvertTemperature(1.0, .RefInletTemperatureUnits, "deg. R"))
                    End Select
                    'if we find the speed directly above the current set it flag to quit as we found it
                    If (mapDataLookupSpeed <= clRPM) Then
                        UpperConfigNumber = LowerConfigNumber
                        Exit For
                    End If
                Next LowerConfigNumber

                ' Speeds at or below the first config use configs 1 and 2, and speeds above every
                ' config use the last two. Outside the map the result is extrapolated, and at
                ' least two configs are needed.
                If (UpperConfigNumber = 1) Then
                    LowerConfigIndex = 1
                    UpperConfigNumber = 2
                ElseIf (UpperConfigNumber = 0) Then
                    LowerConfigIndex = .NumConfigs - 1
                    UpperConfigNumber = .NumConfigs
                Else
                    LowerConfigIndex = UpperConfigNumber - 1
                End If

                Select Case (MapType)
                    Case CompressorMapTypeEnum.TYPE_CORRECTED
                        LowerConfigRPM = .PumpConfig(LowerConfigIndex).RPM
                        UpperConfigRPM = .PumpConfig(UpperConfigNumber).RPM
                    Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                        LowerConfigRPM = CSng(.PumpConfig(LowerConfigIndex).RPM / CommonNumbers.Sqrt(ConvertTemperature(1.0, .RefInletTemperatureUnits, "deg. R")))
                        UpperConfigRPM = CSng(.PumpConfig(UpperConfigNumber).RPM / CommonNumbers.Sqrt(ConvertTemperature(1.0, .RefInletTemperatureUnits, "deg. R")))
                End Select

                ' The curve fit type of the current config decides how both bracketing configs are
                ' read.
                If (.PumpConfig(.CurrentConfig).CurveFitType = 2) Then   'raw points
                    LowerConfigFileName = .PumpConfig(LowerConfigIndex).RawDataFileName
                    LowerConfigRD = ComponentData.RawDataManager.GetDataSetIndex(LowerConfigFileName)
                    UpperConfigFileName = .PumpConfig(UpperConfigNumber).RawDataFileName
                    UpperConfigRD = ComponentData.RawDataManager.GetDataSetIndex(UpperConfigFileName)
                    ' A data set index of zero or less means the file was not found. Both
                    ' efficiencies then stay zero, which the check below turns into 1.0.
                    If (LowerConfigRD > 0) AndAlso (UpperConfigRD > 0) Then
                        Eff = ComponentData.RawDataManager(LowerConfigRD).GetInterpolatedValueSolverUnits(CSng(mapDataLookupVolumeFlow), 2, True, lDataCheckStatus, bIsPumpWarningNeeded) 'Interpolate the raw data file with the lookup volume flow to find the efficiency
                        UpperConfig = ComponentData.RawDataManager(UpperConfigRD).GetInterpolatedValueSolverUnits(CSng(mapDataLookupVolumeFlow), 2, True, lDataCheckStatus, bIsPumpWarningNeeded) 'Interpolate the raw data file with the lookup volume flow to find the efficiency
                    Else
                        FileOpenError = True
                        FileOpenErrorStr = "Curve fit files for compressor calculated data do not exist: " & LowerConfigFileName & ", " & UpperConfigFileName & vbCrLf & vbCrLf
                        FileOpenErrorStr = FileOpenErrorStr & "These files expected in: " & ComponentData.RawDataManager.Directory
                        Eff = 0.0
                    End If
                Else    'curve fit constants
                    ' Quartic in lookup flow: with constants 0.5 and 0.1 and the rest zero, a
                    ' lookup flow of 2 gives 0.7. Eff and UpperConfig are locals, so they start at
                    ' zero on every call.
                    For t = 0 To 4
                        Eff = Eff + (.PumpConfig(LowerConfigIndex).EffCurveFitConstantSolver(t) * mapDataLookupVolumeFlow ^ t)
                        UpperConfig = UpperConfig + (.PumpConfig(UpperConfigNumber).EffCurveFitConstantSolver(t) * mapDataLookupVolumeFlow ^ t)
                    Next t
                End If

                'find efficiency value
                Eff = CommonNumbers.Interpolate_Y_Double(mapDataLookupSpeed, LowerConfigRPM, UpperConfigRPM, Eff, UpperConfig)
                .EfficiencyDecimal = CSng(Eff)
            Else 'Default efficiency
            End If

            ' A zero or above-one efficiency becomes 1.0, so the power division below is never by
            ' zero.
            If (.EfficiencyDecimal = 0.0) Or (.EfficiencyDecimal > 1.0) Then _
                .EfficiencyDecimal = 1.0

            .IdealPower = CalcCompressorIdealPower(jct, True, 0.0, ReadingArchive)
            ' Example: 100 ideal power at 0.8 efficiency gives 125.
            .PowerBtups = CSng(.IdealPower / .EfficiencyDecimal)
        End With
    End Sub

    '=====================================================================================================
    '================================================================================
    Friend Sub UpdateCompressorAndControlValveVolFlows(ByRef ChangedLegFlows As Boolean)

        Dim JctIndx As Integer, i1 As Integer, i2 As Integer
        Dim ChangeFlag As Boolean
        'Update the leg flow and pipe flow based on the flow from booster compressor or controlled vavle pressure drop curve
        ChangedLegFlows = False

        For JctIndx = 1 To MaxJctIndex
            With JctObj(JctIndx)
                ChangeFlag = False
                'Limits the curve flow air compressors
                Select Case (.JctType)
                    Case GlobalDeclarations.TypeOfJctEnum.ePump    'compressor and fan
                        ' And binds tighter than Or, so this reads PumpType 1, or ControlType 1 in
                        ' the flow control state.
                        If (.JPump.PumpType = 1) _
                                Or (.JPump.ControlType = 1) And (Pump_Mod.PumpCtrlState(JctIndx) = SolveMod.PumpCtrlStateEnum.PumpCtrlStateFlow) Then 'Compressor and relief arrangement when valve is closed
                            ChangeFlag = True
                        End If
                    Case GlobalDeclarations.TypeOfJctEnum.eControlValve   'control valve
                        If (.JControlValve.ValveType = 2) And (.JControlValve.ControlType = 0) And (.SpecialConditionSolver = GlobalDeclarations.JunctionSpecialConditionEnum.JCT_FREE) Then 'Downstream vavle pressure control
                            ChangeFlag = True
                        End If
                End Select
                If ChangeFlag Then
                    i1 = .LegsAtJct(1)
                    i2 = .LegsAtJct(2)
                    If (i1 > 0) Then
                        ' Both leg and pipe flows are refreshed so the pipes see the flow taken
                        ' from the pump curve or valve pressure drop.
                        SolverLegObj(i1).FlowLeg = FindKnownFlowInLeg(i1)   'Solve for flow from pressure differnce
                        TransferLegFlowToPipe(i1)
                    End If
                    If (i2 > 0) Then
                        SolverLegObj(i2).FlowLeg = FindKnownFlowInLeg(i2)
                        TransferLegFlowToPipe(i2)
                    End If
                    ' ChangedLegFlows is set whenever a qualifying junction has a leg, even if the
                    ' recomputed flow equals the old one.
                    If (i1 > 0) Or (i2 > 0) Then
                        ChangedLegFlows = True
                    End If
                End If
            End With
        Next JctIndx
    End Sub

    '================================================================================
    ' Purpose: Recalculates the Choke status of dependent flows
    'Note in order to flow check dependent flow pipes, need to see if whole leg's flow is dependent flow!!
    '
    ' Called by: SolveSystemIteration
    Friend Sub UpdateDependentChokedFlows()
        Const TOL_CHOKED_FLOW As Double = 0.99

        Dim LegIndx As Integer
        Dim OldChokeStatus() As Integer
        Dim OldFlowLeg() As Double

        Dim EndIndex As Integer, LegFlowSign As Integer
        Dim LegAtJctIndx As Integer
        Dim flagCHOKE As Integer
        Dim TotalFlowAtJct As Double
        Dim flagUpstreamStatus As Boolean
        Dim i1 As Integer

        Dim JctIndex As Integer
        Dim ratio As Single

        Dim UpperflowAtJct() As Double
        Dim LowerflowAtJct() As Double

        Dim bKnown As Boolean
        Dim flagKnownFlow As Boolean
        Dim NewFlow1 As Double
        Dim NewFlowOut As Double
        Dim OldChokeStatus1 As Integer, NewFlowLN As Single


        ReDim OldChokeStatus(NumSolverLegObjs)
        ReDim OldFlowLeg(NumSolverLegObjs)

        ReDim UpperflowAtJct(NumSolverLegObjs)
        ReDim LowerflowAtJct(NumSolverLegObjs)

        'Store the old flows and set all upper limits very high (greater than any possible flow)
        For LegIndx = 1 To NumSolverLegObjs
            OldFlowLeg(LegIndx) = SolverLegObj(LegIndx).FlowLeg
            ' Bounds start far outside any flow so the first balance is never clipped.
            UpperflowAtJct(LegIndx) = 1.0E+30
            LowerflowAtJct(LegIndx) = -1.0E+30
            OldChokeStatus(LegIndx) = SolverLegObj(LegIndx).ChokeStatus
        Next LegIndx

        'Reset the dependent legs to unchoked condition (will be rechoked as necessary)
        For LegIndx = 1 To NumSolverLegObjs
            ' Dependent choking is rebuilt from scratch on each call. Legs are rechoked in the
            ' loop below only where a junction balance still applies.
            If SolverLegObj(LegIndx).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT Then
                SolverLegObj(LegIndx).ChokeStatus = GlobalDeclarations.ChokeParams.UNCHOKED
            End If
        Next LegIndx

        'Loop on this to update everyone choked status after we update a valve's choked status
        Dim flagChanged As Integer = -1
        ' flagChanged is -1 for true and 0 for false. The loop repeats until a full pass changes
        ' no choke status and every balanced flow agrees with its balance within 0.001%.
        Do While flagChanged
            flagChanged = 0
            For LegIndx = 1 To NumSolverLegObjs
                With SolverLegObj(LegIndx)
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeVariable) Then
                        flagUpstreamStatus = False
                        flagKnownFlow = False
                        NewFlowLN = 0.0

                        ' The sign is fixed from the flow before either end is balanced, so a leg
                        ' with zero flow balances to zero at both ends.
                        LegFlowSign = Sign(.FlowLeg) ' Are we an input or an output for this dependent leg ?
                        For EndIndex = 1 To 2
                            If Not IsKnownPressureAtEndOfLeg(LegIndx, EndIndex) Then
                                JctIndex = SolverLegObj(LegIndx).JctIndexAtEndPoint(EndIndex)

                                'Find sum of known flows at this jct
                                flagCHOKE = 0 'Track # of dependent chokes
                                If ((JctObj(JctIndex).JctType = GlobalDeclarations.TypeOfJctEnum.eNormalJct) _
                                Or (JctObj(JctIndex).JctType = GlobalDeclarations.TypeOfJctEnum.eElevationChange)) And (JctObj(JctIndex).FlowJct <> 0.0) Then 'Only allow for 1 legs flow to use simple flow summation check for flow at junction for normal junctions
                                    TotalFlowAtJct = JctObj(JctIndex).FlowJct
                                ElseIf (JctObj(JctIndex).JctType = GlobalDeclarations.TypeOfJctEnum.eSpray) And SprayJctIsOpen(JctIndex) Then
                                    'If we are spray and open, the spray flow is a known flow
                                    TotalFlowAtJct = -JctObj(JctIndex).JSpray.FlowOut      'Spray flow
                                ElseIf (ReliefValveType(JctIndex) = ReliefTypeEnum.RELIEF_VALVE_SONICFAN) And SprayJctIsOpen(JctIndex) Then
                                    'If we are relief valve that is open, the capacity spray flow is a known
                                    TotalFlowAtJct = -JctObj(JctIndex).JReliefValve.MDotSpray
                                Else
                                    TotalFlowAtJct = 0.0
                                End If
                                'Add in any other known flows at the junction (non-CV/Pump/dependent flows)
                                For LegAtJctIndx = 1 To JctObj(JctIndex).NumLegsAtJct
                                    i1 = JctObj(JctIndex).LegsAtJct(LegAtJctIndx)
                                    If (LegIndx <> i1) Then   'don't use the leg entering into this calc
                                        'Add in other known flows at this jct (except flow possibly changing in regulating CVs and pumps)
                                        'Make sure is not prv or psv or pressure control pumps jcts because in this case this is not a control leg
                                        'This leg should be known static pressure controlled
                                        If (SolverLegObj(i1).LegType >= SolverLegObject.legtypeEnum.legtypeKnownDirect) _
                                            And (Not JctIsPRV(JctIndex) And Not JctIsPSV(JctIndex) And
                                                 Pump_Mod.PumpCtrlState(JctIndex) <= SolveMod.PumpCtrlStateEnum.PumpCtrlStateFlow) Then

                                            'Transfered mass flows in leg's positive direction, so take care sign as JctObj LegsAtJctSigned will use positive does not mean into the jct
                                            TotalFlowAtJct += SolverLegObj(i1).FlowLeg * Sign(JctObj(JctIndex).LegsAtJctSigned(LegAtJctIndx))
                                            'Check enclosed valves to see that they are choked protecting downstream
                                            ' (choked in any way: this routine's own test, >= CHOKE_DEPENDENT, as below)
                                        ElseIf (SolverLegObj(i1).LegType = SolverLegObject.legtypeEnum.legtypeVariable) And (SolverLegObj(i1).ChokeStatus >= GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT) Then
                                            flagCHOKE = flagCHOKE + 1
                                            TotalFlowAtJct += SolverLegObj(i1).FlowLeg * Sign(JctObj(JctIndex).LegsAtJctSigned(LegAtJctIndx))
                                            'Note jct that has the dependent leg flow into the jct should not check non-dependent legs at jct for unchoked condition - this pressure is set already from other flow values by design
                                        Else
                                            ' Any other kind of leg means the junction flow is not
                                            ' fixed by summation, so this end gives no balance.
                                            flagCHOKE = 0 ' Not all the control legs needed for a flow check jct are choked
                                            Exit For
                                        End If
                                    End If
                                Next
                                'If we have all dependent switching CV legs, check the upper bound on pressure flow relationship
                                If (flagCHOKE > 0) And (.ChokeStatus <= GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT) Then
                                    If (.ChokeStatus = GlobalDeclarations.ChokeParams.UNCHOKED) Then
                                        .ChokeStatus = GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT
                                        flagChanged = -1 'Force the loops to be redone since there is a change in valve choke status
                                    End If
                                    Select Case EndIndex
                                        Case 1 'Upstream end
                                            ' Example: known flows summing to 5 at the upstream
                                            ' junction of a positive-flow leg set the leg flow to
                                            ' 5, clipped to any bounds set earlier in this call.
                                            TotalFlowAtJct *= LegFlowSign 'Flow in same direction as dependent leg leaves flow balance point and enters my leg
                                            If (TotalFlowAtJct > UpperflowAtJct(LegIndx)) Then TotalFlowAtJct = UpperflowAtJct(LegIndx)
                                            If (TotalFlowAtJct < LowerflowAtJct(LegIndx)) Then TotalFlowAtJct = LowerflowAtJct(LegIndx)
                                            .FlowLeg = TotalFlowAtJct
                                            NewFlowLN = CSng(TotalFlowAtJct)
                                            flagUpstreamStatus = True
                                        Case 2 'Downstream end
                                            TotalFlowAtJct = -TotalFlowAtJct * LegFlowSign 'Enters balace point in the opposite direction as dependent leg which is the direction flow is leaving my leg
                                            'Take the average of the translated end flows
                                            If (flagUpstreamStatus) Then TotalFlowAtJct = 0.5 * (NewFlowLN + TotalFlowAtJct)
                                            If (TotalFlowAtJct > UpperflowAtJct(LegIndx)) Then TotalFlowAtJct = UpperflowAtJct(LegIndx)
                                            If (TotalFlowAtJct < LowerflowAtJct(LegIndx)) Then TotalFlowAtJct = LowerflowAtJct(LegIndx)
                                            .FlowLeg = TotalFlowAtJct
                                            flagKnownFlow = True
                                    End Select
                                Else 'No choke ANDs presently so neutralize flag down stream to use from upstream choke
                                    ' Carries the upstream result forward so the convergence ratio
                                    ' below compares against it when the downstream end gives no
                                    ' balance.
                                    If (flagUpstreamStatus) Then _
                                        TotalFlowAtJct = NewFlowLN
                                End If
                            End If
                        Next 'End Index

                        'Resolve the dependent flow for flag solve
                        If (flagUpstreamStatus Or flagKnownFlow) Then
                            ' Choke limits are only recomputed when the balanced flow has grown in
                            ' magnitude past its value on entry to this routine and still lies
                            ' strictly inside the current bounds.
                            If (.ChokeStatus = GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT And (((.FlowLeg > 0.0) And (.FlowLeg > OldFlowLeg(LegIndx)))) Or ((.FlowLeg < 0.0) And (.FlowLeg < OldFlowLeg(LegIndx)))) Then
                                If (.FlowLeg < UpperflowAtJct(LegIndx)) And (.FlowLeg > LowerflowAtJct(LegIndx)) Then
                                    LegCalcKnownMdot(LegIndx, .FlowLeg, NewFlow1, bKnown, 0, 0.99F, True, True)
                                    If bKnown Then
                                        OldChokeStatus1 = .ChokeStatus
                                        NewFlowOut = LegCalcKnownDP(LegIndx)
                                        If (.ChokeStatus >= GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT) Then
                                            .FlowLeg = TOL_CHOKED_FLOW * NewFlowOut
                                        End If
                                        If (NewFlowOut > 0) Then
                                            ' The bounds sit 1% inside the choked flow and persist
                                            ' across passes of the outer loop, so later balances
                                            ' at either end are clipped to them. A choked flow of
                                            ' 100 gives an upper bound of 99, and -100 gives a
                                            ' lower bound of -99.
                                            UpperflowAtJct(LegIndx) = TOL_CHOKED_FLOW * NewFlowOut
                                        Else
                                            LowerflowAtJct(LegIndx) = TOL_CHOKED_FLOW * NewFlowOut
                                        End If
                                        ' The status may only rise here. If the pressure-drop
                                        ' calculation lowered it, the earlier choke status is
                                        ' restored.
                                        If (OldChokeStatus1 >= .ChokeStatus) Then
                                            .ChokeStatus = OldChokeStatus1 'Don't undo choking unless its unchoked
                                        End If
                                    End If
                                End If
                            End If
                            ' With Option Strict Off a nonzero Double converts to True, so this
                            ' guards the division below against a zero leg flow.
                            If (.FlowLeg) Then
                                ratio = Math.Abs(TotalFlowAtJct / .FlowLeg)
                            Else
                                ratio = 0.0
                            End If
                            ' Inverting ratios below one makes the test symmetric: 100 against 99
                            ' and 99 against 100 both give about 1.0101. Either one forces another
                            ' pass because it exceeds 1.00001. A zero balance flow leaves the
                            ' ratio at 0 and forces nothing.
                            If (ratio < 1.0) And (ratio <> 0.0) Then ratio = 1.0F / ratio
                            If (ratio > 1.00001) Then
                                flagChanged = -1
                            End If

                            TransferLegFlowToPipe(LegIndx)
                        End If
                        ' A variable leg that got no balance at either end loses its dependent
                        ' choke, which forces another pass.
                        If (flagUpstreamStatus = False) And (flagKnownFlow = False) Then
                            If (.ChokeStatus = GlobalDeclarations.ChokeParams.CHOKE_DEPENDENT) Then
                                .ChokeStatus = GlobalDeclarations.ChokeParams.UNCHOKED
                                flagChanged = -1 'Force the loops to be redone since there is a change in valve choke status
                            End If
                        End If
                    End If
                End With
            Next
        Loop 'Loop on flag Changed to restore all leg choke status until choke patterns stop changing
    End Sub


    Private Sub UpdateDependentFlows()

        Dim i As Short, Endpoint As Short, ThisEnd As Short, AnotherJctIndex As Short, flagCanBeSolved As Short, flagChanged As Short
        Dim Sign_Nondependent_Flows() As Short
        Dim totalFlowAtJct As Double, AnotherJctLegIndx As Short, JctSign As Short

        ' Zero marks a dependent leg not yet resolved. -1 marks a resolved or non-dependent leg
        ' whose flow others may use.
        ReDim Sign_Nondependent_Flows(NumSolverLegObjs)

        Dim OtherLegIndex As Short

        'Loop on this to calculate any new leg flags set for this cycle on any leg type
        flagCanBeSolved = 0
        For i = 1 To NumSolverLegObjs
            With SolverLegObj(i)
                If (.LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect) Or (.LegType = SolverLegObject.legtypeEnum.legtypeDependentIndirect) Then
                    Sign_Nondependent_Flows(i) = 0
                    flagCanBeSolved = -1
                Else
                    Sign_Nondependent_Flows(i) = -1
                End If
            End With
        Next

        ' flagCanBeSolved holds only 0 or -1 because Not is bitwise on a Short. Not -1 is 0 and
        ' Not 0 is -1, while Not 1 would be -2 and still count as true.
        If Not flagCanBeSolved Then Return

        flagChanged = -1
        Do While flagChanged 'Loop on resolving dependent flows till no new dependent flow solutions happen
            flagChanged = 0
            For i = 1 To NumSolverLegObjs
                With SolverLegObj(i)
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect) Then
                        If (Sign_Nondependent_Flows(i) = 0) Then 'Check to see if your leg gets its flow from a direct dependent flow leg
                            ' The leg copies the flow of the other leg at its controlling
                            ' junction. That is the PRV or discharge-pressure pump at its last
                            ' junction, or the PSV or suction-pressure pump at its first. The
                            ' junction is taken to have two legs, and the one that is not this leg
                            ' is used.
                            If JctIsPRV(.LastJctIndex) Then
                                OtherLegIndex = JctObj(.LastJctIndex).LegsAtJct(1)
                                If OtherLegIndex = i Then
                                    OtherLegIndex = JctObj(.LastJctIndex).LegsAtJct(2)
                                End If
                            ElseIf JctIsPSV(.FirstJctIndex) Then
                                OtherLegIndex = JctObj(.FirstJctIndex).LegsAtJct(1)
                                If OtherLegIndex = i Then
                                    OtherLegIndex = JctObj(.FirstJctIndex).LegsAtJct(2)
                                End If
                            ElseIf JctIsControlDischargePressurePump(.LastJctIndex) Then
                                OtherLegIndex = JctObj(.LastJctIndex).LegsAtJct(1)
                                If (OtherLegIndex = i) Then
                                    OtherLegIndex = JctObj(.LastJctIndex).LegsAtJct(2)
                                End If
                            ElseIf JctIsControlSuctionPressurePump(.FirstJctIndex) Then
                                OtherLegIndex = JctObj(.FirstJctIndex).LegsAtJct(1)
                                If OtherLegIndex = i Then
                                    OtherLegIndex = JctObj(.FirstJctIndex).LegsAtJct(2)
                                End If
                            Else
                                OtherLegIndex = 0
                            End If

                            If OtherLegIndex > 0 Then
                                ' A chain of direct dependent legs resolves one link per pass, in
                                ' any order. The loop ends because each change marks one more leg
                                ' resolved.
                                If (Not SolverLegObj(OtherLegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect) _
                                    Or (SolverLegObj(OtherLegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect And Sign_Nondependent_Flows(OtherLegIndex) = -1) Then
                                    .FlowLeg = SolverLegObj(OtherLegIndex).FlowLeg
                                    Sign_Nondependent_Flows(i) = -1
                                    flagChanged = -1
                                End If
                            End If
                        End If 'End check for direct dependent flow leg and got new flow

                    End If
                End With
            Next
        Loop
        ' Indirect legs are resolved after direct ones so they can use the flows just copied. This
        ' loop also stops once a pass resolves no new leg.
        flagChanged = -1
        Do While flagChanged 'Loop on resolving dependent flows till no new dependent flow solutions happen

            flagChanged = 0
            For i = 1 To NumSolverLegObjs
                With SolverLegObj(i)

                    If (.LegType = SolverLegObject.legtypeEnum.legtypeDependentIndirect) Then
                        If (Sign_Nondependent_Flows(i) = 0) Then 'Check to see if your leg gets its flow from a direct dependent flow leg
                            For Endpoint = 1 To 2
                                ThisEnd = Endpoint
                                AnotherJctIndex = CShort(SolverLegObj(i).JctIndexAtEndPoint(ThisEnd))
                                flagCanBeSolved = -1
                                With JctObj(AnotherJctIndex)
                                    ' Ends at a free spray, tank, pressure control or free
                                    ' elevation change junction cannot fix the flow by summation.
                                    If (.JctType = GlobalDeclarations.TypeOfJctEnum.eSpray And .SpecialCondition = GlobalDeclarations.JunctionSpecialConditionEnum.JCT_FREE) Then
                                        flagCanBeSolved = 0
                                    ElseIf (.JctType = GlobalDeclarations.TypeOfJctEnum.eTank) Then
                                        flagCanBeSolved = 0
                                    ElseIf (.JctType = GlobalDeclarations.TypeOfJctEnum.ePressureControl) Then
                                        flagCanBeSolved = 0
                                    ElseIf (.JctType = GlobalDeclarations.TypeOfJctEnum.eElevationChange And .SpecialCondition = GlobalDeclarations.JunctionSpecialConditionEnum.JCT_FREE) Then
                                        flagCanBeSolved = 0
                                    End If
                                End With
                                If flagCanBeSolved Then
                                    If JctObj(AnotherJctIndex).JctType = GlobalDeclarations.TypeOfJctEnum.eNormalJct And JctObj(AnotherJctIndex).FlowJct <> 0.0 Then
                                        totalFlowAtJct = JctObj(AnotherJctIndex).FlowJct
                                    Else
                                        totalFlowAtJct = 0.0
                                    End If
                                    JctSign = 1
                                    Dim AnotherLegObj As Short
                                    For AnotherJctLegIndx = 1 To JctObj(AnotherJctIndex).NumLegsAtJct
                                        AnotherLegObj = JctObj(AnotherJctIndex).LegsAtJct(AnotherJctLegIndx)
                                        If (i = AnotherLegObj) Then
                                            'skip myself
                                            JctSign = Sign(JctObj(AnotherJctIndex).LegsAtJctSigned(AnotherJctLegIndx))
                                        Else
                                            ' Every other leg at the junction must already be
                                            ' resolved and known, and the junction must not be a
                                            ' PRV, PSV or pressure-controlled pump. Otherwise this
                                            ' end is dropped and the other end is tried.
                                            If (Sign_Nondependent_Flows(AnotherLegObj)) Then
                                                'Always translate a legs flow to its position in pipe direction
                                                If (SolverLegObj(AnotherLegObj).LegType >= SolverLegObject.legtypeEnum.legtypeKnownDirect) _
                                                    And (Not SolverLegObj(AnotherLegObj).LegType = SolverLegObject.legtypeEnum.legtypeTopping) _
                                                    And (Not JctIsPRV(AnotherJctIndex) And Not JctIsPSV(AnotherJctIndex) And Pump_Mod.PumpCtrlState(AnotherJctIndex) <= SolveMod.PumpCtrlStateEnum.PumpCtrlStateFlow) Then
                                                    totalFlowAtJct += SolverLegObj(AnotherLegObj).FlowLeg * Sign(JctObj(AnotherJctIndex).LegsAtJctSigned(AnotherJctLegIndx))
                                                Else
                                                    flagCanBeSolved = 0
                                                    Exit For
                                                End If
                                            Else 'Must use some judgment here if can check this junction
                                                'Give a shot at checking this jet - assume dependent leg is not at source tank jct
                                                flagCanBeSolved = 0
                                                Exit For
                                            End If
                                        End If
                                    Next

                                End If

                                If flagCanBeSolved Then
                                    ' The leg carries the balance of all other flows: others
                                    ' summing to 3 with JctSign 1 give a leg flow of -3. The first
                                    ' solvable end decides the flow.
                                    .FlowLeg = totalFlowAtJct * -JctSign
                                    Sign_Nondependent_Flows(i) = -1
                                    flagChanged = -1
                                    Exit For
                                End If
                            Next Endpoint
                            'End Index
                        End If
                    End If
                End With
            Next
        Loop

    End Sub

    Friend Sub UpdateDynamicMixtureFlags()
        Dim jctIndex As Integer
        For jctIndex = 1 To MaxJctIndex
            JctObj(jctIndex).IsDynamicMixture = JctIsDynamicMixture(jctIndex)
        Next
    End Sub

End Module
