' Sets starting values for the solver's junctions, pipes and legs: pressures, temperatures,
' enthalpies, concentrations, Mach numbers and leg flows. It then checks those guesses for sonic
' choking. Junction pressures and temperatures are first seeded from averages over junctions whose
' values are fixed. Each solver leg then interpolates its interior junctions and derives pipe end
' states from its end junctions. Leg flows come from known flows, user initial flows or a low-Mach
' estimate, and are then mapped, passed to dependents and limited for choking. All state is shared
' through module-level arrays such as JctObj, PipeObj and SolverLegObj, and the routine returns
' early whenever SolverError becomes STMCALC_ERROR.
Partial Module SolveMod

    ''' <summary>
    ''' The flag is only read. When it is True, progress lines go to FORMSolutionProgress and
    ''' DoEvents keeps the list scrolling while initialization runs.
    ''' </summary>
    Private Sub InitialGuess(Optional ByRef ShowFormIterateMessages As Boolean = False)

        'ShowFormIterateMessages is an optional parameter that tells initial guess routine
        'to show a series of messages to the user.  It must be explicitly passed as True to
        'do this.

        'Assign initial guesses prior to solution of the model
        'Also make sure liquid initial pressures and temperatures are unchanged in subsequent simulations

        Dim AveJctP As Single
        ' Single-precision running sum, later divided into the mean pressure used to seed unknown
        ' junctions.
        Dim AveJctT As Single
        Dim AvePipeT As Double
        ' Counts junctions contributing to AveJctT; the similarly named variable on the next line
        ' counts junctions contributing to AveJctP.
        Dim NumKnown_T_Jcts As Integer
        Dim NumKnownJcts_T As Integer
        Dim JctP As Double
        Dim JctT As Double
        Dim P2 As Double
        Dim LegLengthPercent As Single
        Dim Z1 As Double
        Dim Mach As Double
        Dim FlowLeg As Single
        Dim Cp As Single
        Dim Sign2 As Single
        Dim JctUp As Integer
        Dim IsKnownRefPressure As Boolean
        Dim TIsKnown As Boolean
        Dim LegIndex As Integer
        Dim FlowDirection As Double
        Dim A1 As Double
        Dim PipeIndex As Integer
        Dim LegPipeNum As Integer
        Dim JctAtPipeEnd As Integer
        Dim i As Integer
        ' Scratch buffers for SwitchMixtureFraction; they are filled for indexes 1 to
        ' NumberOfPureFluids, so that count must not exceed the mixture size used in the ReDim
        ' below.
        Dim temp1() As Single
        Dim temp2() As Single
        Dim msg As String
        Dim JunctionIndex As Integer
        Dim NumPipes As Integer

        ' Upper bound is the fluid count of project fluid 1, matching the only branch that uses
        ' these buffers, which requires exactly one project fluid.
        ReDim temp1(ComponentData.SystemData.ProjectFluid(1).CPNumFluidsInMixture)
        ReDim temp2(ComponentData.SystemData.ProjectFluid(1).CPNumFluidsInMixture)

        'Set the various case counters to zero
        TotalTHIterations = 0      'Set total number of thermal calcs to zero
        TotalCIterations = 0
        TotalFlowIterations = 0    'Set total number of flow iterations to zero
        TotalPIterations = 0       'Set total number of pump pressure iterations to zero
        TotalOptimizationCalls = 0 'Set total number of solution method calls to zero
        'Zero out the history counter
        HistoryNumber = 0

        ' The handler is armed only when ErrorTrap is set; otherwise runtime errors propagate to
        ' the caller, although the explicit GoTo further down still reaches the handler.
        If ErrorTrap Then On Error GoTo ErrorEncountered

        If ShowFormIterateMessages Then
            msg = "Initializing model..."
            AddMessageToIterateForm(msg)
            ' Moving TopIndex to the last item keeps the newest message visible, and DoEvents lets
            ' the form repaint before the long work starts.
            FORMSolutionProgress.LST_Message.TopIndex = FORMSolutionProgress.LST_Message.Items.Count - 1
            Application.DoEvents()
        End If

        ' Called before NEQNS is compared with MaxJctIndex further down.
        Call SetNEQNS()

        FlowRateMinAllowed = 0.0

        'Obtaining average pressure and temperatures
        AveJctP = 0
        AveJctT = 0
        NumKnownJcts_T = 0
        NumKnown_T_Jcts = 0

        With ComponentData.SolutionData

            ' Sums the pressures of junction types that fix pressure, and counts them for the
            ' mean. Only tanks marked as reference pressure, PLTmdm junctions, exit-type filters
            ' and strainers, exit relief valves of type 2 or 3, PRV/PSV control valves, pumps in
            ' set-pressure control, and sprays contribute.
            For JunctionIndex = 1 To MaxJctIndex
                Select Case JctObj(JunctionIndex).JctType
                    Case CompType.Tank
                        With JctObj(JunctionIndex)
                            ' Tank pressure is the mean of static and stagnation, e.g. 14.0 and
                            ' 15.0 give 14.5.
                            JctP = (JctObj(JunctionIndex).OutputPressureStatic + JctObj(JunctionIndex).OutputPressureStag) / 2D 'Average pressure
                        End With
                        If JctObj(JunctionIndex).JTank.IsReferencePressure Then
                            AveJctP = AveJctP + JctP
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        End If

                    Case CompType.PLTmdm
                        AveJctP = AveJctP + JctObj(JunctionIndex).OutputPressureStag
                        NumKnownJcts_T = NumKnownJcts_T + 1

                    Case CompType.Filter
                        If Is_Exit_Type(JunctionIndex) Then
                            AveJctP = AveJctP + JctObj(JunctionIndex).OutputPressureStag
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        End If

                    Case CompType.Strainer
                        If Is_Exit_Type(JunctionIndex) Then
                            AveJctP = AveJctP + JctObj(JunctionIndex).OutputPressureStag
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        End If

                    Case CompType.CmpndOr1WayVlv
                        If Is_Exit_Type(JunctionIndex) Then
                            ' Among exit-type relief valves, only types 2 and 3 add their
                            ' stagnation pressure.
                            If ReliefValveType(JunctionIndex) = 2 Or ReliefValveType(JunctionIndex) = 3 Then
                                AveJctP = AveJctP + JctObj(JunctionIndex).OutputPressureStag
                                NumKnownJcts_T = NumKnownJcts_T + 1
                            End If
                        End If

                    Case CompType.VlvCntrl
                        ' PRV and PSV junctions contribute the static/stagnation mean, as tanks
                        ' do; flow control valves add nothing to the average.
                        If JctIsPRV(JunctionIndex) Then
                            AveJctP = AveJctP + (JctObj(JunctionIndex).OutputPressureStatic + JctObj(JunctionIndex).OutputPressureStag) / 2D
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        ElseIf JctIsPSV(JunctionIndex) Then
                            AveJctP = AveJctP + (JctObj(JunctionIndex).OutputPressureStatic + JctObj(JunctionIndex).OutputPressureStag) / 2D
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        ElseIf JctIsFCV(JunctionIndex) Then

                        End If
                    Case CompType.Pump
                        ' A pump in SetDP control or any higher state contributes its control
                        ' pressure setting, not its current junction pressure.
                        If PumpCtrlState(JunctionIndex) >= PumpControlState.SetDP Then
                            AveJctP = AveJctP + JctObj(JunctionIndex).JPump.PumpControlPressure
                            NumKnownJcts_T = NumKnownJcts_T + 1
                        End If

                    Case CompType.Spray
                        ' Spray exit pressure is converted from its own units before it is summed,
                        ' so it can be averaged with the other contributors.
                        AveJctP = AveJctP + ConvertPressure(JctObj(JunctionIndex).JSpray.ExitPressure, JctObj(JunctionIndex).JSpray.ExitPressureUnits, "")
                        'Note pressure for temperature potentially is recalculated in the initial gues routin as the mixing pressure pressure.  It can be recalculated in the initial guess for mixing pressure
                        NumKnownJcts_T = NumKnownJcts_T + 1
                End Select

                ' Runs for every junction, whatever its type: isolated junctions and junctions in
                ' approved or unapproved loops start with zero junction flow.
                If JctObj(JunctionIndex).ModelStatus = StatusEnum.Isolated Then
                    JctObj(JunctionIndex).FlowJct = 0

                ElseIf JctObj(JunctionIndex).ModelStatus = StatusEnum.PartOfApprovedLoop Or JctObj(JunctionIndex).ModelStatus = StatusEnum.PartOfUnapprovedLoop Then
                    'Set flow junction = 0
                    JctObj(JunctionIndex).FlowJct = 0
                End If
            Next

            'If no know pressures exist, use starting junction as reference
            i = 1

            ' The mean is formed only when there are more junctions than equations; otherwise
            ' control jumps to the handler without a runtime error. With no pressure contributors,
            ' junction 1's stagnation pressure is the fallback, e.g. two reference tanks at 20 and
            ' 30 give 25.
            If MaxJctIndex > NEQNS Then
                If NumKnownJcts_T > 0 Then
                    AveJctP = AveJctP / NumKnownJcts_T
                Else
                    AveJctP = CSng(JctObj(1).OutputPressureStag)
                End If
            Else
                GoTo ErrorEncountered
            End If

            'Assign initial guess to junctions
            For JctUp = 1 To MaxJctIndex
                ' A junction is left alone when it has a known pressure, is a topping junction, or
                ' is a spray or type-3 relief valve without an equation number. Every other
                ' junction gets a guess.
                IsKnownRefPressure = IsKnownPressure(JctUp) 'Added function to compensate for problem in 6/9/2022 version 5.09.3333
                If Not (IsKnownRefPressure Or IsSetToppingJct(JctUp) Or (JctObj(JctUp).JctType = CompType.Spray And JctObj(JctUp).JctEqnNumber = 0) Or (ReliefValveType(JctUp) = 3 And JctObj(JctUp).JctEqnNumber = 0)) Then
                    If Not UnitsExist(JctObj(JctUp).InitialPressureUnits) Then
                        ' i flips only for junctions taking this branch. With AveJctP = 100,
                        ' junction 1 gets 100*(1-0.001) = 99.9, junction 2 gets 100.2 and junction
                        ' 3 gets 99.7, so no two guesses coincide.
                        i = -1 * i     'Alternate signs to prevent excess zeros
                        P2 = AveJctP * (1 + i * 0.001 * JctUp) 'Added 0.001 * JctUp code to generate a unique initial guess
                        ' Guards a near-zero mean: junction 5 would get 0.5 instead. Above index
                        ' 1000 the offset exceeds 100%, e.g. junction 1500 with i = -1 gives
                        ' -0.5*AveJctP, which Abs on the next line turns positive.
                        If Math.Abs(P2) < 0.01 Then P2 = JctUp * 0.1
                        JctObj(JctUp).OutputPressureStag = Math.Abs(P2)
                    Else
                        ' A user-supplied initial pressure takes priority over the averaged guess
                        ' and is stored in psia.
                        JctObj(JctUp).OutputPressureStag = ConvertPressure(JctObj(JctUp).InitialPressure, JctObj(JctUp).InitialPressureUnits, "psia")
                    End If
                End If
            Next JctUp

            ' Temperatures are seeded only when heat transfer is modeled; otherwise junction
            ' temperatures keep whatever values they already hold.
            If IsHeatTransferModeled() = True Then

                'If no know temperatures exist, use starting junction as reference
                i = 1

                'Calculate average temperature
                For PipeIndex = 1 To MaxJctIndex
                    Select Case JctObj(PipeIndex).JctType
                        Case CompType.Tank
                            ' Only tanks with known initial conditions contribute, using the mean
                            ' of static and stagnation temperatures.
                            If JctObj(PipeIndex).JTank.KnownInitialConditions Then
                                AveJctT = AveJctT + 0.5 * (JctObj(PipeIndex).OutputTemperatureStatic + JctObj(PipeIndex).OutputTemperatureStag)
                                NumKnown_T_Jcts = NumKnown_T_Jcts + 1
                            End If
                        Case CompType.PLTmdm
                            AveJctT = AveJctT + 0.5 * (JctObj(PipeIndex).OutputTemperatureStatic + JctObj(PipeIndex).OutputTemperatureStag)
                            NumKnown_T_Jcts = NumKnown_T_Jcts + 1
                        Case CompType.Branch

                            'Assign temperatures to plena
                            If Not UnitsExist(JctObj(PipeIndex).InitialTemperatureUnits) Then
                                With JctObj(PipeIndex).JBranch
                                    If .BoundaryFlow > 0 And .BoundaryTempEnthFlag <> 1 Then
                                        JctObj(PipeIndex).OutputTemperatureStag = ConvertTemperature(.BoundaryTemperature, .BoundaryTemperatureUnits, "deg. R")
                                        JctObj(PipeIndex).OutputTemperatureStag = TemperatureLimit(JctObj(PipeIndex).OutputTemperatureStag)
                                        JctObj(PipeIndex).OutputTemperatureStatic = JctObj(PipeIndex).OutputTemperatureStag
                                        AveJctT = AveJctT + JctObj(PipeIndex).OutputTemperatureStag
                                        NumKnown_T_Jcts = NumKnown_T_Jcts + 1
                                    End If
                                End With
                            Else
                                With JctObj(PipeIndex)
                                    ' A branch with a user initial temperature always contributes
                                    ' it, after limiting, and static is set equal to stagnation.
                                    .OutputTemperatureStag = ConvertTemperature(.InitialTemperature, .InitialTemperatureUnits, "")
                                    .OutputTemperatureStag = TemperatureLimit(.OutputTemperatureStag)
                                    .OutputTemperatureStatic = .OutputTemperatureStag
                                    AveJctT = AveJctT + .OutputTemperatureStag
                                    NumKnown_T_Jcts = NumKnown_T_Jcts + 1
                                End With
                            End If

                        Case CompType.FlowJct
                            With JctObj(PipeIndex)
                                ' Flow junctions contribute only when JFlowKnown.Position is 0,
                                ' using the static/stagnation mean.
                                If .JFlowKnown.Position = 0 Then
                                    AveJctT = AveJctT + 0.5 * (.OutputTemperatureStatic + .OutputTemperatureStag)
                                    NumKnown_T_Jcts = NumKnown_T_Jcts + 1
                                End If
                            End With
                    End Select
                Next

                'If no known temperatures exist, use starting junction as reference
                i = 1

                ' When no junction contributes a temperature, no assignment happens. For example,
                ' known temperatures of 500 and 540 give AvePipeT = 520 after TemperatureLimit.
                If NumKnown_T_Jcts > 0 Then
                    AvePipeT = AveJctT / NumKnown_T_Jcts
                    AvePipeT = TemperatureLimit(AvePipeT)

                    'Assign temperatures to remaining junctions
                    For JctUp = 1 To MaxJctIndex
                        With JctObj(JctUp)
                            ' Junctions with known temperatures are skipped. Only the stagnation
                            ' temperature is set here; OutputTemperatureStatic is not touched.
                            If Not IsKnownTemperature(JctUp) Then
                                If Not UnitsExist(.InitialTemperatureUnits) Then
                                    .OutputTemperatureStag = AvePipeT 'Use the average temperature for all junctions with unknown temperature

                                Else
                                    .OutputTemperatureStag = ConvertTemperature(.InitialTemperature, .InitialTemperatureUnits, "deg. R")
                                    .OutputTemperatureStag = TemperatureLimit(.OutputTemperatureStag)
                                End If
                            End If
                        End With
                    Next
                End If
            End If

            ' A single pure fluid gives concentration 1.0. A single project mixture copies its
            ' mixture fractions, converted when FractionUnitsType is 2. Any other case splits
            ' evenly, e.g. 4 fluids give 0.25 each.
            For PipeIndex = 1 To MaxPipeIndex
                If NumberOfPureFluids = 1 Then
                    PipeObj(PipeIndex).OutputConc(1) = 1.0
                ElseIf ComponentData.SystemData.NumberOfProjectFluids = 1 Then
                    For i = 1 To ComponentData.SystemData.ProjectFluid(1).CPNumFluidsInMixture
                        PipeObj(PipeIndex).OutputConc(i) = ComponentData.SystemData.ProjectFluid(1).CPMixture(i).MixtureFraction
                    Next

                    If ComponentData.SystemData.FractionUnitsType = 2 Then
                        For i = 1 To NumberOfPureFluids
                            temp1(i) = PipeObj(PipeIndex).OutputConc(i)
                        Next
                        ' Converts the copied fractions through temp1/temp2 before they are
                        ' written back to the pipe.
                        Call SwitchMixtureFraction(2, temp1, temp2)
                        For i = 1 To NumberOfPureFluids
                            PipeObj(PipeIndex).OutputConc(i) = temp2(i)
                        Next i
                    End If

                Else
                    For i = 1 To NumberOfPureFluids
                        PipeObj(PipeIndex).OutputConc(i) = 1.0 / NumberOfPureFluids
                    Next
                End If

            Next

            ' Runs only after every pipe's OutputConc is set, so the composition arrays are built
            ' from current fractions.
            If ComponentData.SystemData.DatabaseSource = DBSourceEnum.RefProp Then
                Call ConfigurePipeCompositionArrays_Arrow()
            End If

            'Set initial values for pipe variables
            For LegIndex = 1 To NumSolverLegObjs
                NumPipes = SolverLegObj(LegIndex).NumPipes
                For LegPipeNum = 1 To NumPipes
                    With SolverLegObj(LegIndex)
                        ' A zero temperature or pressure means unset. A known-flow junction at the
                        ' leg start borrows the far end's temperature and its pressure minus 0.1,
                        ' e.g. 50.0 becomes 49.9.
                        If JctObj(.FirstJctIndex).JctType = CompType.FlowJct Then
                            JunctionIndex = .FirstJctIndex
                            If JctObj(JunctionIndex).JFlowKnown.Position = 1 Then
                                If JctObj(JunctionIndex).OutputTemperatureStag = 0 Then 'give default value if value set to zero
                                    'Define flow junction temperatures
                                    JctT = JctObj(.LastJctIndex).OutputTemperatureStag
                                    JctObj(JunctionIndex).OutputTemperatureStag = TemperatureLimit(JctT)
                                End If
                                If JctObj(JunctionIndex).OutputPressureStag = 0 Then 'give default value if value set to zero
                                    JctObj(JunctionIndex).OutputPressureStag = JctObj(.LastJctIndex).OutputPressureStag - 0.1
                                End If
                            End If
                        ElseIf JctObj(.LastJctIndex).JctType = CompType.FlowJct Then
                            JunctionIndex = .LastJctIndex
                            If JctObj(JunctionIndex).JFlowKnown.Position = 1 Then
                                If JctObj(JunctionIndex).OutputTemperatureStag = 0 Then 'give default value if value set to zero
                                    'Define flow junction temperatures
                                    JctT = JctObj(.FirstJctIndex).OutputTemperatureStag
                                    JctObj(JunctionIndex).OutputTemperatureStag = TemperatureLimit(JctT)
                                End If
                                If JctObj(JunctionIndex).OutputPressureStag = 0 Then 'give default value if value set to zero
                                    JctObj(JunctionIndex).OutputPressureStag = JctObj(.FirstJctIndex).OutputPressureStag - 0.1
                                End If
                            End If
                        End If


                        With SolverLegObj(LegIndex)
                            ' Mean of the leg end temperatures; it is recomputed for every pipe
                            ' and feeds the Cp call below.
                            AvePipeT = 0.5 * (JctObj(.FirstJctIndex).OutputTemperatureStag + JctObj(.LastJctIndex).OutputTemperatureStag)
                            AvePipeT = TemperatureLimit(AvePipeT)
                            'Define pressure and temperatures as appropriate
                            PipeIndex = .PipeIndex(LegPipeNum)
                            ' Every pipe but the last ends at an interior junction of the leg. A
                            ' still-zero pressure there is interpolated by fractional length, e.g.
                            ' ends at 100 and 80 with 0.25 give 95.
                            If LegPipeNum < .NumPipes Then
                                'Assign values to branch junctions
                                LegLengthPercent = .PercentLengthAlongLeg(LegPipeNum)
                                ' A positive signed index means the pipe runs along the leg, so
                                ' its end 2 is the next junction down the leg; a negative index
                                ' means end 1 is.
                                If .PipeIndexSigned(LegPipeNum) > 0 Then
                                    JctAtPipeEnd = PipeObj(PipeIndex).JctIndexAtPipeEnd(2)
                                Else
                                    JctAtPipeEnd = PipeObj(PipeIndex).JctIndexAtPipeEnd(1)
                                End If
                                If JctObj(JctAtPipeEnd).OutputPressureStag = 0 Then
                                    JctObj(JctAtPipeEnd).OutputPressureStag = LegLengthPercent * (JctObj(.LastJctIndex).OutputPressureStag - JctObj(.FirstJctIndex).OutputPressureStag) + JctObj(.FirstJctIndex).OutputPressureStag
                                End If

                                'Revised temperature when pressure condition on branch junction
                                If JctObj(JctAtPipeEnd).OutputTemperatureStag = 0 Then
                                    JctT = LegLengthPercent * (JctObj(.LastJctIndex).OutputTemperatureStag - JctObj(.FirstJctIndex).OutputTemperatureStag) + JctObj(.FirstJctIndex).OutputTemperatureStag
                                    JctObj(JctAtPipeEnd).OutputTemperatureStag = TemperatureLimit(JctT)
                                End If
                                With JctObj(JctAtPipeEnd)

                                    ' Enthalpy is filled only if still zero, using the pressure
                                    ' and temperature just assigned. A property failure aborts the
                                    ' whole initialization.
                                    If .OutputEnthalpyStag = 0D Then
                                        .OutputEnthalpyStag = H_From_T(.OutputTemperatureStag, .OutputPressureStag, PipeIndex)
                                        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                                    End If
                                End With
                            End If

                        End With

                        'Assign default values to pipe values
                        With PipeObj(PipeIndex)

                            ' Pipe end pressures copy their end junctions. This depends on those
                            ' junctions having been seeded earlier in this routine.
                            .OutputPressureStag(1) = JctObj(.JctIndexAtPipeEnd(1)).OutputPressureStag
                            .OutputPressureStag(2) = JctObj(.JctIndexAtPipeEnd(2)).OutputPressureStag

                            JctT = JctObj(.JctIndexAtPipeEnd(1)).OutputTemperatureStag
                            .OutputTemperatureStag(1) = TemperatureLimit(JctT)
                            ' When JctAtLegEndPoint returns nonzero for the end-2 junction, end 2
                            ' reuses end 1's temperature instead of the junction's own.
                            If JctAtLegEndPoint(.JctIndexAtPipeEnd(2), True) <> 0 Then
                                JctT = PipeObj(PipeIndex).OutputTemperatureStag(1)
                            Else
                                JctT = JctObj(.JctIndexAtPipeEnd(2)).OutputTemperatureStag
                            End If
                            .OutputTemperatureStag(2) = TemperatureLimit(JctT)
                            .OutputMachNumber(1) = 0.1 'Initialize at low Mach number
                            .OutputMachNumber(2) = 0.1
                            ' Both enthalpies are computed before the single error check that
                            ' follows them.
                            .OutputEnthalpyStag(1) = H_From_T(.OutputTemperatureStag(1), .OutputPressureStag(1), PipeIndex)
                            .OutputEnthalpyStag(2) = H_From_T(.OutputTemperatureStag(2), .OutputPressureStag(2), PipeIndex)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                            ' Z is evaluated once at end 1 and copied to end 2.
                            .OutputZ(1) = Z(PipeIndex, .OutputPressureStag(1), .OutputTemperatureStag(1), 1)
                            .OutputZ(2) = .OutputZ(1)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                            'Calculate initial values for CP, gamma, and Rg to be used in DP loss calc
                            If .OutputPressureStag(1) > 0 Then
                                Z1 = .OutputPressureStag(1)
                            Else
                                Z1 = 15.0
                            End If

                            Cp = CP_Arrow(PipeIndex, AvePipeT, Z1)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                            ' For PPDS, a zero Cp is retried at pressures raised by 15.0 each
                            ' time, for at most 26 retries. The raised Z1 is then also passed to
                            ' GammaInPipe.
                            If Cp = 0 And ComponentData.SystemData.DatabaseSource = DBSourceEnum.PPDS Then
                                For i = 0 To 25
                                    If Cp > 0 Then Exit For
                                    Z1 = Z1 + 15.0
                                    Cp = CP_Arrow(PipeIndex, AvePipeT, Z1)
                                Next
                            End If
                            .OutputGamma(1) = GammaInPipe(PipeIndex, .OutputTemperatureStag(1), Z1, Cp, False)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                            .OutputGamma(2) = .OutputGamma(1)
                            'Calculate single-phase Mach number
                            Mach = MachFunction(.OutputMachNumber(1), .OutputGamma(1), .OutputZ(1), .OutputRg(1))
                            ' Orients the estimate by the pipe's signed index within the leg.
                            FlowDirection = Sign(SolverLegObj(LegIndex).PipeIndexSigned(LegPipeNum), True) 'Reversed since Mach function returns minimum Mach number (not signed value)
                            A1 = .Area(diaChangeEnum.diaSolverReduced)
                            .OutputFlowPipe = FlowDirection * Z1 * A1 * Mach / Sqrt(Math.Abs(.OutputTemperatureStag(1)))
                        End With

                        ' Fills end-junction enthalpies that are still zero, using this pipe's
                        ' fluid, so later pipes on the same junction do not overwrite them.
                        With JctObj(PipeObj(PipeIndex).JctIndexAtPipeEnd(1))
                            If .OutputEnthalpyStag = 0 Then
                                .OutputEnthalpyStag = H_From_T(.OutputTemperatureStag, .OutputPressureStag, PipeIndex)
                                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                            End If
                        End With

                        'Set boundary branch stagnation enthalpy
                        With JctObj(PipeObj(PipeIndex).JctIndexAtPipeEnd(2))
                            If .OutputEnthalpyStag = 0 Then
                                .OutputEnthalpyStag = H_From_T(.OutputTemperatureStag, .OutputPressureStag, PipeIndex)
                                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                            End If
                        End With
                    End With
                Next LegPipeNum
            Next

            'Using known flows, initialize variable Leg Flows
            'This section of code does not work well for solution of transient problems
            'since manual external variations of flow cannot be detected.

            For LegIndex = 1 To NumSolverLegObjs
                With SolverLegObj(LegIndex)
                    If .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then
                        .FlowLeg = FindKnownFlowInLeg(LegIndex) 'Recalc flow leg to homogenize flow direction
                        .FlowLegUserUnits = FindKnownUserUnitsFlowInLeg(LegIndex)
                    ElseIf .LegType = SolverLegObject.legtypeEnum.legtypeSummed Then
                        Continue For 'Process these at the very end
                    ElseIf .LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                        .FlowLeg = 0
                        .FlowLegUserUnits = 0
                    Else
                        FlowLeg = 0.0
                        For LegPipeNum = 1 To .NumPipes
                            PipeIndex = .PipeIndex(LegPipeNum)
                            With PipeObj(PipeIndex)
                                If UnitsExist(.InitialFlowUnits) Then
                                    ' The user flow is converted to lbm/s and oriented by the
                                    ' pipe's direction in the leg. The result is narrowed to
                                    ' Single, e.g. pipes with -3 and 2 give -3.
                                    Dim temp As Double = Convert_To_lbm_s(.InitialFlowUnits, PipeIndex) * .InitialFlow
                                    Sign2 = CSng(temp * Sign(SolverLegObj(LegIndex).PipeIndexSigned(LegPipeNum), True))
                                    ' The strict comparison keeps the first pipe on a tie in
                                    ' magnitude.
                                    If Math.Abs(Sign2) > Math.Abs(FlowLeg) Then
                                        FlowLeg = Sign2
                                    End If
                                End If
                                'Find flow of greatest magnitude in Leg considering sign of flow with respect
                                'to direction of travel for each pipe and insert into FlowLeg

                            End With
                        Next
                        'Should have found a nonzero flow rate in leg in above loop
                        If FlowLeg <> 0 Then
                            .FlowLeg = FlowLeg
                        Else
                            'No known flow in leg
                            .FlowLeg = PipeObj(.PipeIndex(1)).OutputFlowPipe
                        End If
                    End If
                End With
            Next
            ' Propagates the leg flows just set to known-flow objects and dependent flows; the
            ' same pair runs again after summed legs are converted.
            Call MapKnownFlows(False)
            Call UpdateDependentFlows()

            'Set initial values for pipe variables
            For LegIndex = 1 To NumSolverLegObjs
                NumPipes = SolverLegObj(LegIndex).NumPipes
                For LegPipeNum = 1 To NumPipes
                    PipeIndex = SolverLegObj(LegIndex).PipeIndex(LegPipeNum)
                    With PipeObj(PipeIndex)
                        If PipeObj(PipeIndex).OutputFlowPipe <> 0 Then
                            Dim tMach As Single = F_Trans(.OutputPressureStag(1), .OutputTemperatureStag(1), Math.Abs(.OutputFlowPipe), .Area(diaChangeEnum.diaSolverReduced))
                            .OutputMachNumber(1) = M_Trans(tMach, .OutputZ(1), .OutputGamma(1), .OutputRg(1))
                            ' A result of exactly 1 or 0 is replaced by 0.1, which also keeps the
                            ' division on the next lines nonzero.
                            If .OutputMachNumber(1) = 1 Or .OutputMachNumber(1) = 0 Then .OutputMachNumber(1) = 0.1 '(Initialize at low Mach number)
                            .OutputMachNumber(2) = .OutputMachNumber(1)
                            ' Sound speed = velocity / Mach, e.g. flow 2, area 0.1 and density 10
                            ' give velocity 2, and Mach 0.1 gives 20.
                            .OutputASonic(1) = Math.Abs(.OutputFlowPipe) / (.Area(diaChangeEnum.diaSolverReduced) * rho(PipeIndex, .OutputPressureStag(1), .OutputTemperatureStag(1))) / .OutputMachNumber(1)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                            .OutputASonic(2) = .OutputASonic(1)
                        Else
                            .OutputMachNumber(1) = 0
                            .OutputMachNumber(2) = 0
                            .OutputASonic(1) = 0
                            .OutputASonic(2) = 0
                        End If
                    End With
                Next LegPipeNum
            Next

            'Zero out pipe to pipe DPs in pump legs. Subsequent call to 'UpdatePumpDP' will calc and
            'set non-zero values on all pump legs.
            Call ZeroPumpDPInLegs()

            ' Only pumps reach the DP update: non-pump junctions, flow-junction pumps and pumps
            ' with control state above 3 are skipped.
            If ComponentData.NumberOfComponentTypes(CompType.Pump) + ComponentData.NumberOfComponentTypes(CompType.Compressor) > 0 Then
                For JctUp = 1 To MaxJctIndex
                    'Skip non-pump junctions
                    If JctObj(JctUp).JctType <> CompType.Pump Then Continue For
                    'Skip if pump is not running
                    If PumpCtrlState(JctUp) > 3 Then Continue For
                    'Skip flow junction pumps
                    If JctIsFlowPump(JctUp) Then Continue For

                    'Correct pump DP in all legs connected to pump junction
                    'This does not seem to work all the time...
                    If JctObj(JctUp).JPump.PumpCategory = 4 Then

                    Else
                        ' A pump whose junction is not inside a leg (index 0 or less) is skipped.
                        FlowLeg = MaxPumpMDot(JctUp)
                        With JctObj(JctUp)
                            LegIndex = .JctInWhichLeg
                            If LegIndex <= 0 Then
                                Continue For
                            End If
                        End With
                        With SolverLegObj(LegIndex)
                            ' On solvable leg types, a leg flow above the pump's positive maximum
                            ' becomes half that maximum, e.g. maximum 10 and leg flow 14 give 5.
                            ' The pump DP is then evaluated at that flow.
                            If .FlowLeg > FlowLeg And FlowLeg > 0 And .LegType < SolverLegObject.legtypeEnum.legtypeMaxSolvableLegType Then .FlowLeg = FlowLeg / 2.0F
                            .PumpDPArray = CompressorDP(JctUp, .FlowLeg) + .PumpDPArray
                        End With
                    End If
                Next JctUp
            End If

            'Get unadjusted pipe pressure drop due to elevation changes
            For PipeIndex = 1 To MaxPipeIndex
                ' Per-pipe elevation pressure drop, evaluated with argument 1, before the legs sum
                ' them.
                PipeObj(PipeIndex).PipeDP_Hydro = CalcPipeDP_Hydro(PipeIndex, 1)
            Next

            For LegIndex = 1 To NumSolverLegObjs
                With SolverLegObj(LegIndex)
                    ' Reset before summing, because the value is accumulated pipe by pipe and this
                    ' routine runs at every initialization.
                    .LegDP_Hydro = 0

                    'Reversed dp sign to be consistent with FIG file.  Because of this the
                    'module pipe dp diagnostic for hydrostatic is wrong for pipes with different length segments
                    'for internal diameter.
                    For LegPipeNum = 1 To .NumPipes
                        PipeIndex = .PipeIndex(LegPipeNum)
                        ' Each pipe's contribution is multiplied by the Sign factor of its signed
                        ' index, so its orientation in the leg decides the sign of its term.
                        .LegDP_Hydro = .LegDP_Hydro + PipeObj(PipeIndex).PipeDP_Hydro * Sign(.PipeIndexSigned(LegPipeNum), True)
                    Next
                End With
            Next

            'Set the flag telling if all pipes are isothermal

            AllPipesIsothermal = False
            ' LNSrchOnAllFlows always counts as isothermal. Otherwise one non-isothermal pipe
            ' clears the flag and ends the scan.
            If .SolutionMethod = SolutionMethodEnum.LNSrchOnAllFlows Then
                AllPipesIsothermal = True
            Else
                AllPipesIsothermal = True 'Set flag to false if any pipe is not isothermal
                For PipeIndex = 1 To MaxPipeIndex
                    LegIndex = PipeObj(PipeIndex).PipeInWhichLeg
                    If PipeObj(PipeIndex).HeatTransferModel <> HT.Isothermal Then
                        AllPipesIsothermal = False
                        Exit For
                    End If
                Next
            End If

            ' Recomputes every junction's enthalpy from its current temperature and pressure,
            ' overwriting the values set above; PipeIndex indexes fluids in the inner loop.
            For JunctionIndex = 1 To MaxJctIndex
                TIsKnown = False
                With JctObj(JunctionIndex)
                    For PipeIndex = 1 To NumberOfPureFluids
                        If JctObj(JunctionIndex).OutputConc(PipeIndex) > 0 Then
                            ' A junction with any positive concentration is evaluated with its
                            ' negated junction index rather than a pipe index.
                            JctObj(JunctionIndex).OutputEnthalpyStag = _
                                H_From_T(JctObj(JunctionIndex).OutputTemperatureStag, _
                                        JctObj(JunctionIndex).OutputPressureStag, _
                                        -1 * JunctionIndex)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                            TIsKnown = True
                            Exit For
                        End If
                    Next

                    If Not TIsKnown Then
                        ' Without positive concentrations, the junction borrows an adjacent pipe:
                        ' its only pipe, or its first pipe when that pipe's signed index is
                        ' positive, else its second pipe.
                        If .NumberOfPipes = 1 Then
                            PipeIndex = .PipeIndex(1)
                        Else
                            If .PipeIndexSigned(1) > 0 Then
                                PipeIndex = .PipeIndex(1)
                            Else
                                PipeIndex = .PipeIndex(2)
                            End If
                        End If
                        JctObj(JunctionIndex).OutputEnthalpyStag = _
                            H_From_T(JctObj(JunctionIndex).OutputTemperatureStag, _
                                     JctObj(JunctionIndex).OutputPressureStag, _
                                    PipeIndex)
                        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                    End If
                End With
            Next JunctionIndex

            ' For mixtures, ConcentrationBalance is forced True only for the concentration and STP
            ' rebuild, then restored to its prior value.
            If NumberOfPureFluids > 1 Then
                Dim TempOK As Boolean = .ConcentrationBalance
                .ConcentrationBalance = True
                CalcJctandPipeConcentrations(False, True)
                AFTSetConcentrations(NumberOfPureFluids, 1, ComponentData.objtypesEnum.objtypePipe, True)
                UpdateSTPConditions(1, ComponentData.objtypesEnum.objtypePipe)
                SetSTPandNormalDensityOnAllPipes()
                CalcJctandPipeConcentrations(True, False)
                .ConcentrationBalance = TempOK
                'Using known flows, initialize variable Leg Flows
                For LegIndex = 1 To NumSolverLegObjs
                    With SolverLegObj(LegIndex)
                        ' Known-flow legs are re-read after the STP and density update, and before
                        ' dependent flows and pipe flows are refreshed.
                        If .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then
                            .FlowLeg = FindKnownFlowInLeg(LegIndex) 'Recalc flow leg to homogenize flow direction
                        End If
                    End With
                Next
                'Now calculate known boundary branch fulid mixture compositions
                UpdateDependentFlows()
                TransferLegFlowToPipe(0)

                ResetSTPandNormalFlowrates()
            Else
                ' Single-fluid case: every junction gets concentration 1; PipeIndex indexes
                ' junctions here.
                For PipeIndex = 1 To MaxJctIndex
                    JctObj(PipeIndex).OutputConc(1) = 1
                Next

                ' Only RefProp needs the junction composition arrays, the junction flow data and
                ' the refreshed STP density and flow rates.
                If ComponentData.SystemData.DatabaseSource = DBSourceEnum.RefProp Then
                    Call ConfigureJctCompositionArrays_Arrow()
                    SetJunctionFlowData()
                    'Using known flows, initialize variable Leg Flows
                    For LegIndex = 1 To NumSolverLegObjs
                        With SolverLegObj(LegIndex)
                            If .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then
                                .FlowLeg = FindKnownFlowInLeg(LegIndex) 'Recalc flow leg to homogenize flow direction
                            End If
                        End With
                    Next

                    SetSTPandNormalDensityOnAllPipes()
                    ResetSTPandNormalFlowrates()

                End If
            End If
        End With 'SolutionData

        ' Summed legs, skipped when leg flows were assigned, are now treated as variable legs
        ' before flows are mapped and propagated a second time.
        For LegIndex = 1 To NumSolverLegObjs
            With SolverLegObj(LegIndex)
                If .LegType = SolverLegObject.legtypeEnum.legtypeSummed Then .LegType = SolverLegObject.legtypeEnum.legtypeVariable
            End With
        Next

        Call MapKnownFlows(False)
        Call UpdateDependentFlows()

        ' Junction enthalpies and special valve losses are updated from the final flows before the
        ' fatal-error check.
        Call CalcJctEnthalpies(True)
        Call UpdateSpecialValveLosses()

        If FatalSolverErrorExists() Then Exit Sub

        If ShowFormIterateMessages Then
            'Show message indicating choking is being checked based on initial guesses
            FORMSolutionProgress.LST_Message.Items.Add("Checking if sonic choking exists based on initial guesses...")
            FORMSolutionProgress.LST_Message.TopIndex = FORMSolutionProgress.LST_Message.Items.Count - 1
            Application.DoEvents()
        End If

        ' Runs before the choking loop, so the check sees updated spray junctions.
        UpdateSprayJcts()

        'Finally validate choking
        Dim FlowWasLimited As Boolean = False
        Dim LegFlowRate As Double
        For LegIndex = 1 To NumSolverLegObjs
            LegFlowRate = SolverLegObj(LegIndex).FlowLeg
            Const RequiredAtt As Single = 0.8
            ' Each leg's flow is passed in a local and stored back afterwards, so any limit
            ' CheckChokedFlow applies through the argument is kept. A cancel request stops the
            ' loop partway through.
            Call CheckChokedFlow(LegIndex, LegFlowRate, FlowWasLimited, RequiredAtt)
            SolverLegObj(LegIndex).FlowLeg = LegFlowRate
            If CancelSolver() Then Exit Sub
            UpdateFormIterateTime()
        Next
        ' Dependent choked flows are updated once, after all legs, and only when the flag was
        ' raised.
        If FlowWasLimited Then
            UpdateDependentChokedFlows()
        End If
        If FatalSolverErrorExists() Then Exit Sub

        Exit Sub

ErrorEncountered:

        ' GENERAL_ERROR is the default. Runtime error 9 with numErrorTraps at 1 or less instead
        ' stores 9 as the solver error and returns silently.
        SolverError = SolverErrorEnum.GENERAL_ERROR
        If Err.Number = 9 And numErrorTraps <= 1 Then
            SolverError = CType(Err.Number, SolverErrorEnum)
            Exit Sub
        Else
            ' All other cases, including the jump made when junctions do not outnumber equations,
            ' show ErrorToString of the current error number to the user.
            msg = "The following error occurred during initialization:" & vbCrLf & vbCrLf
            msg = msg & "".PadLeft(6) & ErrorToString(Err.Number)
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

End Module
