' Marches one pipe leg with a known mass flow from its upstream state to its downstream end, one
' computational section at a time. Each section is iterated either on stagnation pressure for a
' fixed section length, or on section length for a fixed Mach step. The flow-property updates are
' handed to PerformLengthMarchFlowCalc, PerformMachMarchFlowCalc or
' PerformMachMarchWithHeatTransferFlowCalc. After each section the downstream values become the
' next upstream values, hydrostatic pressure is accumulated, and wall heat-transfer data and
' internal results are stored on PipeObj and SolveMod. Problems are recorded through
' SetLocalIterationStrings, and a fully converged leg removes its own trailing leg-march messages
' again.
Option Strict Off
Option Explicit On

Imports CodeBase.MathFuncs.Algorithms
Imports CodeBase.MathFuncs.Thermo
Imports SolutionDLL
Imports SP.Infrastructure


Partial Module SOLVMOD2

#Region " LegCalc Subroutines "


    ''' <summary>
    ''' The "1" arguments hold the upstream state on entry and are advanced section by section, so
    ''' on a normal return they equal the "2" arguments and describe the downstream end. MaxMach is
    ''' the sonic Mach limit on entry and is overwritten in the isothermal model. DPHydro returns
    ''' the summed hydrostatic pressure change. SaveInternalResults and MocGridMarch choose where
    ''' the station results are written. An early exit on SolverError can leave the ByRef values
    ''' partway through a section.
    ''' </summary>
    Private Sub LegCalcKnownMdot_dxdM_Hybrid(ByVal Pipe As Integer, ByVal Mdot_pipe As Double, ByRef M1 As Double, ByRef M2 As Double, ByRef gamma1 As Double, ByRef GAMMA2 As Double, ByRef CP1 As Single, ByRef Z1 As Double, ByRef Z2 As Double, ByRef Po_1 As Double, ByRef Po_2 As Double, ByRef To_1 As Double, ByRef To_2 As Double, ByRef T1 As Double, ByRef T2 As Double, ByRef Ho_1 As Double, ByRef Ho_2 As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef DPHydro As Double, ByRef MaxMach As Double, Optional ByRef SaveInternalResults As Boolean = True, Optional ByVal MocGridMarch As Boolean = False)
        'This subroutine performs the calculations for a pipe leg with a known mass flow rate.
        'The pipe is marched from the upstream end to the downstream end one section at a time.
        Dim SectionLength, AvgGAMMA, TargetPo_2, LastPo_2, deltaPo, staticRG As Double
        Dim Central_Diff_Power_Function_Factor, Rarefraction_Func_Factor, central_gamma_factor, Gravity_Diff_Power_Function_Factor As Double
        Dim X_Length, totaltemperature_ratio, LastConverged2, LastSectionLength As Double
        Dim AvgMach, AvgRho, rho1, rho2, DesiredLegLength As Double
        Dim AvgGravityHead, GravityTerm, gravity_acceleration, NewValue As Double
        Dim AvgElevationFT, BeginningElevationFT As Double
        Dim numiterate, numberz As Long
        Dim Iterations As Integer
        Dim FL_D_factor As Single
        Dim completed As Boolean
        Dim LegConverged As Boolean = True
        Dim gravity As Integer
        Dim AsinPipeOK As Boolean
        Dim CalcMethod, BeginSection, SectionCount As Integer
        Dim SectionLength_Cmd, Machsize_Value, sonic_percent_used, ActualSectionLength As Single
        Dim ptError, figure_of_merit, sonic_velocity As Double
        Dim LastError As Integer
        Dim LastPercentError As Double
        Dim defined_tolerance, LegLengthErr As Single
        Dim dyn_objnum As Integer
        Dim dyn_description As String
        Dim ResultsArray(6) As Double
        Dim FirstChoked As Boolean
        Dim Index As Integer
        Dim fmIteration, nsegments As Integer
        Dim NeedToIterate As Boolean = False
        Dim TWall, VelocityFPS, Density As Single
        Dim TFilm As Double

        ' In MOC mode the pipe is split into NSections equal grid segments, and each one is
        ' marched as its own fixed-length leg by the outer loop. Otherwise the whole length is one
        ' pass that uses the solution method chosen in the solution data. myPipe is only used
        ' here; everything after this point goes through PipeObj(Pipe).
        Dim myPipe As Pipe_Cls = PipeObj(Pipe)
        'MocGridMarch is used to indicate when the MOC method is being employed
        If MocGridMarch Then
            ActualSectionLength = myPipe.LengthTotalFeet / myPipe.NSections
            nsegments = myPipe.NSections
            CalcMethod = 8          'Use the MOC method
        Else
            ActualSectionLength = myPipe.LengthTotalFeet
            nsegments = 1
            CalcMethod = ComponentData.SolutionData.SolutionMethod
        End If
        myPipe = Nothing

        ' Database sources 2 and 3 set the pipe's fluid concentrations through Chempak. Source 6
        ' updates the STP conditions, but only when concentration balance is on. Every other
        ' source leaves the fluid as it is.
        If ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 3 Then
            Call Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
        ElseIf (ComponentData.SystemData.DatabaseSource = 6) And ComponentData.SolutionData.ConcentrationBalance Then
            UpdateSTPConditions(CShort(Pipe), ComponentData.objtypesEnum.objtypePipe)
        End If

        ' Acts as a fractional end tolerance. The march stops once X_Length passes 0.9999999 of
        ' the length, and a section is trimmed only if it would end past length/0.9999999. For a
        ' 100 ft leg, that means beyond about 100.00001 ft.
        sonic_percent_used = 0.9999999!
        ' Despite its name, sonic_velocity is a Mach-number limit and is compared against M1 and
        ' M2 throughout.
        sonic_velocity = MaxMach
        DPHydro = 0.0#
        fmIteration = 0
        ' staticRG is the pipe's first output gas constant, used in the gravity-term denominators
        ' and in the rho calls further down.
        staticRG = PipeObj(Pipe).OutputRg(1)
        'If MachSize is 0, let the increment be 0.01
        If ComponentData.SolutionData.MachSize > 0.0! Then
            Machsize_Value = ComponentData.SolutionData.MachSize
        Else
            Machsize_Value = 0.01!
        End If

        ' Gravity is skipped when the pipe is horizontal or the system gravity is zero. With
        ' acceleration source 0 the system value is used directly. With source 1 the sign flips
        ' and the acceleration is later taken from RotationalAcceleration at each section's mid
        ' elevation, measured from elevation end 1 for non-negative flow and end 2 for reverse
        ' flow. Any other source leaves gravity_acceleration at zero.
        gravity = 1
        If PipeObj(Pipe).SinePipe = 0.0 Or ComponentData.SystemData.Gravity = 0.0 Then
            AsinPipeOK = False
            GravityTerm = 0.0
            gravity_acceleration = 0.0
            AvgGravityHead = 0.0
        Else
            AsinPipeOK = True
            If ComponentData.SystemData.AccelerationSource = 0 Then
                gravity_acceleration = ComponentData.SystemData.Gravity
            ElseIf ComponentData.SystemData.AccelerationSource = 1 Then
                gravity = -1
                If Mdot_pipe >= 0 Then
                    BeginningElevationFT = PipeObj(Pipe).PipeElevationFeet(1)
                Else
                    BeginningElevationFT = PipeObj(Pipe).PipeElevationFeet(2)
                End If
            End If
        End If

        ' X_Length is the distance already marched from the upstream end of the leg.
        X_Length = 0.0#
        With PipeObj(Pipe)
            ' FL_D_factor adds the pipe K factor, spread over the length as K*D/L, to the friction
            ' factor evaluated at the inlet Reynolds number. The product FL_D_factor*L/D then
            ' covers both wall friction and fittings. For example, K = 2, D = 0.5 ft and L = 100
            ' ft add 0.01.
            FL_D_factor = SolveMod.f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, T1, P1, False, False, 0.0, 0.0, 0.0, 0.0), False, -1.0F, True, -1.0F) + SolveMod.GetPipeKFactor(Pipe, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet
        End With

        ' The Mach-step methods obtain the section length by dividing by the friction term, so a
        ' frictionless, loss-free pipe falls back to the fixed-length method 3.
        If FL_D_factor = 0.0 And (CalcMethod = 2 Or CalcMethod = 4) Then CalcMethod = 3

        FirstChoked = False
        ' Methods 3 and 5 size the sections from NumCompSectionsMin, or use one section, and a
        ' positive SegmentLength shorter than the pipe takes priority. Methods 2 and 4 record a
        ' commanded length but start as fixed-length method 3 with FirstChoked set. The first
        ' section then finds out whether Mach rises fast enough to return to the requested method,
        ' as handled further down.
        Select Case CalcMethod
            Case 3, 5
                With PipeObj(Pipe)
                    If .NumCompSectionsMin > 0 Then
                        SectionLength = .LengthTotalFeet / .NumCompSectionsMin
                        .PipeWallHT.CreateSections(.NumCompSectionsMin, False)
                        .NumCompSections = .NumCompSectionsMin
                    Else
                        SectionLength = .LengthTotalFeet
                        .PipeWallHT.CreateSections(1, False)
                        .NumCompSections = 1
                    End If
                    If SolveMod.SegmentLength > 0.0! And SolveMod.SegmentLength < .LengthTotalFeet Then SectionLength = SolveMod.SegmentLength
                    SectionLength_Cmd = SectionLength
                End With
            Case 2, 4
                With PipeObj(Pipe)
                    If CalcMethod = 4 Then
                        SectionLength_Cmd = .LengthTotalFeet / .NumCompSectionsMin
                    Else
                        SectionLength_Cmd = .LengthTotalFeet
                    End If
                    SectionLength = SectionLength_Cmd
                    .PipeWallHT.CreateSections(1, False)
                    .NumCompSections = 1
                End With
                CalcMethod = 3
                FirstChoked = True
            Case 8    'MOC gradient circles
                SectionLength = ActualSectionLength
                SectionLength_Cmd = ActualSectionLength
        End Select

        ' Gives the first guess of the stagnation pressure drop over one section as
        ' Po1*gamma*M1^2/2*(fL/D). For example, Po1 = 100, gamma = 1.4, M1 = 0.2 and fL/D = 0.5
        ' give 1.4. With no friction a nominal 0.02 is used instead, so the guess is not zero.
        If FL_D_factor > 0.0 Then
            deltaPo = Po_1 * gamma1 * (M1 ^ 2) / 2.0 * (SectionLength * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced))
        Else
            deltaPo = Po_1 * gamma1 * (M1 ^ 2) / 2.0 * (SectionLength * 0.02 / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced))
        End If

        ' Only the convective heat-transfer models keep a wall profile. Row 0 takes the limited
        ' inlet temperature, row 6 the ambient temperature, and rows 1-5 the calculated profile in
        ' column numberz, which is still 0 here. TWall, VelocityFPS and Density come back from
        ' this call and feed the first section.
        With PipeObj(Pipe)
            Select Case .HeatTransferModel
                Case HT.Convection, HT.Enable_HT_LimitHS, HT.Enable_HT_Dittus, HT.Enable_HT_Sieder
                    .PipeWallHT(0, 0) = SolveMod.TemperatureLimit(T1)
                    .PipeWallHT(6, 0) = .AmbientTemperatureDegR
                    Call SolveMod.CalcWallTemperatureProfile(Pipe, Mdot_pipe, T1, P1, .AmbientTemperatureDegR, ResultsArray, TWall, TFilm, VelocityFPS, Density, True)
                    For Index = 1 To 5
                        .PipeWallHT(Index, numberz) = ResultsArray(Index)
                    Next Index
            End Select
        End With

        ' Station 0 at X = 0 is written before any section is marched. In MOC mode it is written
        ' to grid index 0 instead, and NewValue is still zero at this point.
        If SaveInternalResults Then
            numberz = 0
            Call SaveInternalPipeResults(numberz, 0.0#, Pipe, Mdot_pipe, Po_1, To_1, Ho_1, M1, T1, P1, Z1, NewValue, FL_D_factor, TWall, VelocityFPS, Density)
        ElseIf MocGridMarch Then
            Call SaveInternalPipeResults(fmIteration, fmIteration * ActualSectionLength, Pipe, Mdot_pipe, Po_1, To_1, Ho_1, M1, T1, P1, Z1, NewValue, FL_D_factor, TWall, VelocityFPS, Density)
        End If

        ' The outer loop runs once per MOC grid segment, or once for an ordinary march. In MOC
        ' mode each segment is forced back to method 8 with the grid length.
        For fmIteration = 1 To nsegments
            If MocGridMarch Then
                SectionLength = ActualSectionLength
                SectionLength_Cmd = SectionLength
                CalcMethod = 8
            End If
            ' Each pass of this loop produces one committed section. It ends when M2 reaches the
            ' sonic limit or X_Length reaches the end of the leg.
            Do 'Begin section iteration loop
                completed = False
                BeginSection = 0
                numiterate = 0
                LastError = -1
                LastSectionLength = SectionLength
                ' The fixed-length methods aim Po_2 at the current pressure-drop guess, which is
                ' carried over from the previous section.
                If CalcMethod = 3 Or CalcMethod = 5 Or CalcMethod = 8 Then
                    TargetPo_2 = Po_1 - deltaPo
                    ptError = 0.00005
                    LegLengthErr = 0.00001!
                Else 'Calculate as sections using minimum section length.
                    ' The Mach-step methods seed M2 one Mach step above M1.
                    M2 = M1 + Machsize_Value
                    ptError = 0.00001
                    LegLengthErr = 0.0!

                    ' If a method 4 step would pass the sonic limit, the march switches to
                    ' fixed-length method 5. M2 is set just below sonic and the length is cut to
                    ' the commanded or remaining length.
                    If CalcMethod = 4 And M2 > sonic_velocity Then
                        If SectionLength > SectionLength_Cmd Or X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then
                            M2 = sonic_velocity * 0.999
                            CalcMethod = 5
                            ptError = 0.00005
                            LegLengthErr = 0.000001!

                            DesiredLegLength = SectionLength
                            If SectionLength > SectionLength_Cmd Then
                                SectionLength = SectionLength_Cmd
                                SectionCount = SectionCount + 1
                                BeginSection = 1
                                If X_Length + SectionLength > PipeObj(Pipe).LengthTotalFeet / sonic_percent_used Then
                                    SectionLength = PipeObj(Pipe).LengthTotalFeet - X_Length
                                End If
                            Else
                                SectionLength = PipeObj(Pipe).LengthTotalFeet - X_Length
                                BeginSection = 0
                            End If
                            'the section start and ending pressures must be interpolated
                            TargetPo_2 = CommonNumbers.Interpolate_Y_Double(X_Length + SectionLength, X_Length, X_Length + DesiredLegLength, Po_1, Po_2)
                            deltaPo = Po_1 - TargetPo_2
                            completed = False
                            numiterate = 0
                            LastError = -1
                        End If
                    End If
                End If
                ' Both counters restart for every section. Iterations limits the passes against
                ' Max_Local_Iterations, and numiterate is capped at 50 separately.
                SectionCount = 0
                Iterations = 0
                ' Besides these exit conditions, the loop also leaves when numiterate exceeds 50
                ' or when DetectLocalIteration reports a stall (LastError = -2), leaving completed
                ' False.
                Do Until completed Or Iterations > ComponentData.SolutionData.Max_Local_Iterations Or M2 > sonic_velocity
' The retries after the loop jump back here, so the per-section resets above are skipped and
' Iterations keeps counting.
BeginIteration:
                    numiterate = numiterate + 1
                    ' The gravity head has the sign of the flow times the length times the sine,
                    ' so reverse flow flips it. For the accelerator option, a begin elevation of
                    ' 50 ft, X = 20, L = 10 and sine 0.5 give a midpoint of 62.5 ft.
                    If AsinPipeOK Then
                        AvgGravityHead = System.Math.Sign(Mdot_pipe) * SectionLength * PipeObj(Pipe).SinePipe
                        If ComponentData.SystemData.AccelerationSource = 1 Then
                            'Accelerator gravity option
                            AvgElevationFT = BeginningElevationFT + (X_Length + (SectionLength / 2)) * PipeObj(Pipe).SinePipe
                            gravity_acceleration = gravity * RotationalAcceleration(AvgElevationFT)
                        End If
                    End If

                    If CalcMethod = 3 Or CalcMethod = 5 Or CalcMethod = 8 Then
                        'Calculate using a fixed leg length
                        If M1 < sonic_velocity - 0.01 - Machsize_Value And (numiterate < 10 Or CalcMethod = 3) Then
                            ' LastPo_2 keeps the previous pressure drop so that the new one can be
                            ' checked for convergence.
                            If TargetPo_2 < ComponentData.SolutionData.PressureMinAllowed Then TargetPo_2 = ComponentData.SolutionData.PressureMinAllowed
                            Po_2 = TargetPo_2
                            LastPo_2 = deltaPo

                            PerformLengthMarchFlowCalc(Pipe, Mdot_pipe, M2, GAMMA2, CP1, Z2, Po_2, To_1, To_2, T1, T2, Ho_1, Ho_2, P1, P2, SectionLength, FL_D_factor, TWall, VelocityFPS, AvgGravityHead, gravity_acceleration, Density)
                            ' A SolverError of -5 or lower abandons the whole leg at once.
                            If SolveMod.SolverError <= -5 Then Exit Sub

                            If AsinPipeOK Then
                                ' Acceleration times head over the mean T*Z*Rg. It is subtracted
                                ' in the exponent below, so climbing flow lowers the target Po_2.
                                GravityTerm = gravity_acceleration * AvgGravityHead / (CommonNumbers.Avg_D(T1 * Z1, T2 * Z2) * staticRG) * 0.00128506746
                            End If
                            ' In the isothermal model the Mach limit is
                            ' 1/sqrt(GAMMA2)*SONIC_MACH_NUMBER, and it is passed back through
                            ' MaxMach. Every other model keeps the MaxMach it was given.
                            If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
                                sonic_velocity = 1.0 / Math.Sqrt(GAMMA2) * SONIC_MACH_NUMBER
                                MaxMach = sonic_velocity
                            Else
                                sonic_velocity = MaxMach
                            End If

                            AvgGAMMA = CommonNumbers.Avg_D(gamma1, GAMMA2)
                            AvgMach = CommonNumbers.Avg_D(M1, M2)
                            ' Uses ln(Po2/Po1) = -(mean gamma/2)*(mean
                            ' M)^2*[ln(To2/To1)+fL/D+ln(Z2/Z1)+ln(gamma2/gamma1)] - gravity term.
                            ' For example, mean gamma 1.4, mean M 0.3 and a bracket of 0.5 give
                            ' -0.0315, so Po2 is about 0.969*Po1. When a total temperature is not
                            ' positive, the log is replaced by the relative difference over the
                            ' mean.
                            If To_2 > 0.0 And To_1 > 0.0 Then
                                totaltemperature_ratio = -AvgGAMMA / 2 * AvgMach ^ 2 * (Math.Log(To_2 / To_1) + SectionLength * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + Math.Log(Z2 / Z1) + Math.Log(GAMMA2 / gamma1)) - GravityTerm
                            Else
                                totaltemperature_ratio = -AvgGAMMA / 2 * AvgMach ^ 2 * ((To_2 - To_1) / (0.5 * (To_2 + To_1)) + SectionLength * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + Math.Log(Z2 / Z1) + Math.Log(GAMMA2 / gamma1)) - GravityTerm
                            End If
                            TargetPo_2 = Po_1 * Math.Exp(totaltemperature_ratio)
                            If TargetPo_2 <= ComponentData.SolutionData.PressureMinAllowed Then TargetPo_2 = ComponentData.SolutionData.PressureMinAllowed
                            deltaPo = Po_1 - TargetPo_2

                            ' Converges when the relative change in deltaPo is below ptError or
                            ' the absolute change is below LegLengthErr. For example, a deltaPo of
                            ' 2.0 after 1.99995 gives 0.000025, which is under 0.00005.
                            If deltaPo <> 0.0 Then
                                figure_of_merit = Math.Abs((deltaPo - LastPo_2) / deltaPo)
                            Else
                                figure_of_merit = 0.0
                            End If
                            defined_tolerance = Math.Abs(deltaPo - LastPo_2)
                            dyn_objnum = 304
                            'Exit this loop when we have sufficient accuracy
                            dyn_description = "Stagnation Pressure"
                            ' Within 100 times the tolerance, and only with AutoDetectLocal at -1,
                            ' the stall detector is consulted.
                            If figure_of_merit < ptError * 100 And SolveMod.AutoDetectLocal = -1 Then
                                Call DetectLocalIteration(-Pipe, "Stagnation Pressure", 304, figure_of_merit, ptError, LastError, LastPercentError)
                                If SolveMod.SolverError <= -5 Then Exit Sub
                                If LastError = -2 Then Exit Do
                            End If
                            If (figure_of_merit < ptError) Or (defined_tolerance < LegLengthErr) Then
                                completed = True
                            End If
                        Else
                            ' A zero M2 is seeded with M1. LastConverged2 holds the previous M2
                            ' estimate for the under-relaxed update below.
                            If M2 = 0.0 Then M2 = M1
                            LastConverged2 = M2
                            If AsinPipeOK Then
                                AvgGravityHead = System.Math.Sign(Mdot_pipe) * PipeObj(Pipe).SinePipe * SectionLength

                                If ComponentData.SystemData.AccelerationSource = 1 Then
                                    'Accelerator Gravity Option
                                    AvgElevationFT = BeginningElevationFT + (X_Length + (SectionLength / 2)) * PipeObj(Pipe).SinePipe
                                    gravity_acceleration = gravity * RotationalAcceleration(AvgElevationFT)
                                End If
                            End If
                            ' AvgGAMMA is still zero if no pass has computed it yet, so gamma1
                            ' stands in for it.
                            If AvgGAMMA = 0.0 Then AvgGAMMA = gamma1
                            PerformMachMarchFlowCalc(Pipe, Mdot_pipe, M2, AvgGAMMA, CP1, Z2, Po_2, To_1, To_2, T1, T2, Ho_1, Ho_2, P1, P2, SectionLength, FL_D_factor, TWall, VelocityFPS, AvgGravityHead, gravity_acceleration, Density)

                            If SolveMod.SolverError <= -5 Then Exit Sub
                            If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
                                sonic_velocity = 1.0 / Math.Sqrt(GAMMA2) * SONIC_MACH_NUMBER
                                MaxMach = sonic_velocity
                            Else
                                sonic_velocity = MaxMach
                            End If

                            AvgGAMMA = CommonNumbers.Avg_D(gamma1, GAMMA2)
                            ' F_To, F_f, F_gamma and F_Gravity turn M1, M2 and the mean gamma into
                            ' the weights for the temperature, friction, gamma and gravity terms.
                            Central_Diff_Power_Function_Factor = F_To(M1, M2, AvgGAMMA)
                            Rarefraction_Func_Factor = F_f(M1, M2, AvgGAMMA)
                            central_gamma_factor = F_gamma(M1, M2, AvgGAMMA)
                            Gravity_Diff_Power_Function_Factor = F_Gravity(M1, M2, AvgGAMMA)

                            If AsinPipeOK Then
                                AvgMach = CommonNumbers.Avg_D(M1, M2)
                                GravityTerm = Gravity_Diff_Power_Function_Factor * gravity_acceleration * AvgGravityHead / (CommonNumbers.Avg_D(T1 * Z1, T2 * Z2) * staticRG) * 0.00128506746
                            End If
                            ' The exponent is ln((M2/M1)^2) for the fixed section length, built
                            ' from the same terms as before with the weights above.
                            If To_2 > 0.0 And To_1 > 0.0 Then
                                totaltemperature_ratio = Central_Diff_Power_Function_Factor * (Math.Log(To_2 / To_1) + Math.Log(Z2 / Z1)) + _
                                central_gamma_factor * Math.Log(GAMMA2 / gamma1) + SectionLength * Rarefraction_Func_Factor * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm
                            Else
                                totaltemperature_ratio = Central_Diff_Power_Function_Factor * ((To_2 - To_1) / (0.5 * (To_2 + To_1)) + Math.Log(Z2 / Z1)) + _
                                central_gamma_factor * Math.Log(GAMMA2 / gamma1) + SectionLength * Rarefraction_Func_Factor * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm
                            End If

                            ' The update is damped by half toward M1*exp(ratio/2). For example, M1
                            ' = 0.3 and ratio 0.2 give 0.3316, so a previous value of 0.32 moves
                            ' to 0.3258. Exponents of 300 or more go straight to the sonic limit.
                            If totaltemperature_ratio < 300 Then
                                M2 = LastConverged2 + 0.5 * (M1 * Math.Sqrt(Math.Exp(totaltemperature_ratio)) - LastConverged2)
                            Else
                                M2 = sonic_velocity
                            End If
                            If M2 > sonic_velocity Then M2 = sonic_velocity
                            ' Uses the relative change of M2 between passes, and LastConverged2 is
                            ' updated only after the check.
                            figure_of_merit = Math.Abs((M2 - LastConverged2) / M2)
                            dyn_objnum = 306
                            'Exit this loop when we have sufficient accuracy
                            dyn_description = "Mach Number"
                            If figure_of_merit < ptError * 100 And SolveMod.AutoDetectLocal = -1 Then
                                Call DetectLocalIteration(-Pipe, "Mach Number", 306, figure_of_merit, ptError, LastError, LastPercentError)
                                If SolveMod.SolverError <= -5 Then Exit Sub
                                If LastError = -2 Then Exit Do
                            End If
                            If figure_of_merit < ptError Then
                                completed = True
                            End If
                            LastConverged2 = M2
                        End If
                    Else 'Calculate using a fixed M2.
                        ' Fixed M2 means the section length is the unknown. XTSEnabled always uses
                        ' the adiabatic/isothermal formula.
                        Dim HTCalcModel_Cmd As HT = PipeObj(Pipe).HeatTransferModel
                        If GlobalDeclarations.XTSEnabled Then HTCalcModel_Cmd = HT.Adiabatic
                        Select Case HTCalcModel_Cmd
                            Case HT.Adiabatic, HT.Isothermal
                                PerformMachMarchFlowCalc(Pipe, Mdot_pipe, M2, GAMMA2, CP1, Z2, Po_2, To_1, To_2, T1, T2, Ho_1, Ho_2, P1, P2, SectionLength, FL_D_factor, TWall, VelocityFPS, AvgGravityHead, gravity_acceleration, Density)
                                If SolveMod.SolverError <= -5 Then Exit Sub
                                If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
                                    sonic_velocity = 1.0 / Math.Sqrt(GAMMA2) * SONIC_MACH_NUMBER
                                    MaxMach = sonic_velocity
                                Else
                                    sonic_velocity = MaxMach
                                End If

                                AvgGAMMA = CommonNumbers.Avg_D(gamma1, GAMMA2)
                                Central_Diff_Power_Function_Factor = F_To(M1, M2, AvgGAMMA)
                                Rarefraction_Func_Factor = F_f(M1, M2, AvgGAMMA)
                                central_gamma_factor = F_gamma(M1, M2, AvgGAMMA)
                                Gravity_Diff_Power_Function_Factor = F_Gravity(M1, M2, AvgGAMMA)

                                ' Here the gravity term is per unit length, because it sits in the
                                ' divisor together with fL/D.
                                If AsinPipeOK Then
                                    GravityTerm = Gravity_Diff_Power_Function_Factor * gravity_acceleration * System.Math.Sign(Mdot_pipe) * PipeObj(Pipe).SinePipe / (CommonNumbers.Avg_D(T1 * Z1, T2 * Z2) * staticRG) * 0.00128506746
                                End If

                                ' Uses L = [2ln(M2/M1) - F_To(ln To ratio + ln Z ratio) - F_gamma
                                ' ln gamma ratio] / (F_f*f/D + gravity). For example, M1 = 0.3 and
                                ' M2 = 0.31 give 0.0656, and with a divisor of 0.02 per ft that is
                                ' about 3.3 ft.
                                If To_2 > 0.0 And To_1 > 0.0 Then
                                    If FL_D_factor > 0.0 Then
                                        SectionLength = (2 * Math.Log(M2 / M1) - Central_Diff_Power_Function_Factor * (Math.Log(To_2 / To_1) + Math.Log(Z2 / Z1)) - central_gamma_factor * Math.Log(GAMMA2 / gamma1)) / (Rarefraction_Func_Factor * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm)
                                    Else
                                        ' With no friction and no gravity there is nothing to
                                        ' divide by, so the section takes the rest of the leg.
                                        If GravityTerm <> 0.0 Then
                                            SectionLength = (2 * Math.Log(M2 / M1) - Central_Diff_Power_Function_Factor * (Math.Log(To_2 / To_1) + Math.Log(Z2 / Z1)) - central_gamma_factor * Math.Log(GAMMA2 / gamma1)) / GravityTerm
                                        Else
                                            SectionLength = ActualSectionLength - X_Length
                                        End If
                                    End If
                                Else
                                    SectionLength = (2 * Math.Log(M2 / M1) - ( _
                                           Central_Diff_Power_Function_Factor * ((To_2 - To_1) / CommonNumbers.Avg_D(To_2, To_1) + Math.Log(Z2 / Z1)) + _
                                               central_gamma_factor * Math.Log(GAMMA2 / gamma1) _
                                       )) / (Rarefraction_Func_Factor * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm)
                                End If
                            ' The heat-transfer models compute the length inside the called
                            ' routine, and the Mach limit stays at MaxMach.
                            Case HT.Convection, HT.Enable_HT_Dittus, HT.Limit_HS_to_HG, HT.Enable_HT_LimitHS, HT.Enable_HT_Sieder, HT.SensibleHeatFlux
                                PerformMachMarchWithHeatTransferFlowCalc(Pipe, Mdot_pipe, M1, M2, gamma1, GAMMA2, CP1, Z1, Z2, Po_2, To_1, To_2, T1, T2, Ho_1, Ho_2, P1, P2, SectionLength, FL_D_factor, TWall, VelocityFPS, AvgGravityHead, AsinPipeOK, gravity_acceleration, Density)

                                If SolveMod.SolverError <= -5 Then Exit Sub
                                sonic_velocity = MaxMach
                        End Select

                        ' A negative length means M2 cannot be reached going forward, so the
                        ' length is halved from the previous one instead. Otherwise convergence is
                        ' judged on the relative or absolute change in length.
                        If SectionLength < 0.0 Then
                            If LastSectionLength > 0.0 Then
                                SectionLength = LastSectionLength / 2.0
                            Else
                                SectionLength = Math.Abs(SectionLength) / 2.0
                            End If
                        Else
                            figure_of_merit = Math.Abs((SectionLength - LastSectionLength) / SectionLength)
                            defined_tolerance = Math.Abs(SectionLength - LastSectionLength)
                            dyn_objnum = 305
                            'Exit this loop when we have sufficient accuracy
                            dyn_description = "Computing Section Length Change"
                            If figure_of_merit < ptError * 100 And SolveMod.AutoDetectLocal = -1 Then
                                Call DetectLocalIteration(-Pipe, "Computing Section Length Change", 305, figure_of_merit, ptError, LastError, LastPercentError)
                                If SolveMod.SolverError <= -5 Then Exit Sub
                                If LastError = -2 Then Exit Do
                            End If
                            If (figure_of_merit < ptError) Or (defined_tolerance < LegLengthErr) Then
                                completed = True
                            End If
                            LastSectionLength = SectionLength
                        End If
                    End If

                    ' Entered by a method 2 or 4 leg that started as fixed-length, once Mach rises
                    ' more than one step. It reverts to the requested method and sizes the length
                    ' for exactly one step as 2ln(M2/M1)/(F_f*fL/D), capped at the leg length.
                    ' FL_D_factor was nonzero at the start, or method 3 would have been chosen.
                    If FirstChoked And M2 > M1 + Machsize_Value Then
PerformSingleSectionCalculation:
                        FirstChoked = False
                        CalcMethod = ComponentData.SolutionData.SolutionMethod
                        With PipeObj(Pipe)
                            If CalcMethod = 4 Then
                                SectionLength_Cmd = ActualSectionLength / .NumCompSectionsMin
                            End If
                            M2 = M1 + Machsize_Value
                            Rarefraction_Func_Factor = F_f(M1, M2, gamma1)
                            SectionLength = 2.0 * Math.Log(M2 / M1) / (Rarefraction_Func_Factor * FL_D_factor / .IDFeet(diaChangeEnum.diaSolverReduced))
                            If SectionLength > ActualSectionLength Then SectionLength = ActualSectionLength
                            .PipeWallHT.CreateSections(1, True)
                        End With
                        SectionCount = 0
                        completed = False
                        numiterate = 0
                    Else
                        ' When a method 2 section converges but would pass the end, it is cut to
                        ' the remaining length and re-solved as fixed-length method 3. The target
                        ' pressure is interpolated along the section, and the M2 seed and
                        ' tolerances depend on whether M1 is a full step below sonic.
                        If X_Length + SectionLength > ActualSectionLength / sonic_percent_used And CalcMethod = 2 And SectionCount <= 2 And completed Then
                            DesiredLegLength = SectionLength
                            SectionLength = ActualSectionLength - X_Length
                            TargetPo_2 = CommonNumbers.Interpolate_Y_Double(X_Length + SectionLength, X_Length, X_Length + DesiredLegLength, Po_1, Po_2)
                            deltaPo = Po_1 - TargetPo_2
                            completed = False
                            numiterate = 0
                            LastError = -1
                            If M1 < sonic_velocity - Machsize_Value Then
                                ptError = 0.00005
                                LegLengthErr = 0.000001!
                                M2 = M1
                            Else
                                ptError = 0.00001
                                LegLengthErr = 0
                                M2 = M1 + Machsize_Value
                                If M2 > sonic_velocity Then M2 = sonic_velocity
                            End If
                            CalcMethod = 3
                            BeginSection = 0
                        ElseIf SectionLength < 0.0 And (CalcMethod = 2 Or CalcMethod = 4) And SectionCount <= 2 Then
                            'try again with a shorter section length
                            With PipeObj(Pipe)
                                If CalcMethod = 2 Then SectionLength_Cmd = ActualSectionLength / 10.0!
                                SectionLength = SectionLength_Cmd
                                If X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then SectionLength = ActualSectionLength - X_Length
                                FL_D_factor = SolveMod.f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, T1, P1, False, False, 0.0, 0.0, 0.0, 0.0), False, -1.0F, True, -1.0F) + SolveMod.GetPipeKFactor(Pipe, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet
                                deltaPo = Po_1 * gamma1 * (M1 ^ 2) / 2.0 * (SectionLength * FL_D_factor / .IDFeet(diaChangeEnum.diaSolverReduced))
                            End With
                            TargetPo_2 = Po_1 - deltaPo
                            completed = False
                            numiterate = 0
                            LastError = -1
                            ptError = 0.00005
                            LegLengthErr = 0.000001!
                            CalcMethod = 5
                            BeginSection = 0
                        ElseIf completed Then
                            If CalcMethod >= 4 And SectionCount <= 1 Then
                                Select Case CalcMethod
                                    Case 4
                                        'Add a section provided the section length needs to be decreased
                                        If SectionLength > SectionLength_Cmd Or X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then
                                            CalcMethod = 5
                                            ptError = 0.00005
                                            LegLengthErr = 0.000001!
                                            DesiredLegLength = SectionLength
                                            If SectionLength > SectionLength_Cmd Then
                                                SectionLength = SectionLength_Cmd
                                                SectionCount = SectionCount + 1
                                                BeginSection = 1
                                                If X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then SectionLength = ActualSectionLength - X_Length
                                            Else
                                                SectionLength = ActualSectionLength - X_Length
                                                BeginSection = 0
                                            End If
                                            TargetPo_2 = CommonNumbers.Interpolate_Y_Double(X_Length + SectionLength, X_Length, X_Length + DesiredLegLength, Po_1, Po_2)
                                            deltaPo = Po_1 - TargetPo_2
                                            completed = False
                                            numiterate = 0
                                            LastError = -1
                                        End If

                                    Case 5
                                        If M2 > M1 + Machsize_Value Then
                                            CalcMethod = 4
                                            ptError = 0.00001
                                            LegLengthErr = 0.000001!
                                            SectionLength = CommonNumbers.Interpolate_Y_Double(M1 + Machsize_Value, M1, M2, 0.0, SectionLength)
                                            M2 = M1 + Machsize_Value
                                            completed = False
                                            numiterate = 0
                                            LastError = -1
                                            SectionCount = SectionCount + 1
                                            BeginSection = 1
                                        ElseIf ComponentData.SolutionData.SolutionMethod = 2 Then
                                            CalcMethod = 2
                                        End If
                                End Select
                            End If
                        End If
                    End If
                    Iterations = Iterations + 1
                    If numiterate > 50 Then Exit Do
                Loop

                ' A section that did not converge gets one retry in the other method, 4 becoming 5
                ' or 5 becoming 4. NeedToIterate is never cleared, so only one such retry happens
                ' in the whole call.
                If Not completed Then
                    If CalcMethod >= 4 And BeginSection <= 1 And Not NeedToIterate Then
                        Select Case CalcMethod
                            Case 4
                                CalcMethod = 5
                                ptError = 0.00005
                                LegLengthErr = 0.000001!
                                SectionLength = SectionLength_Cmd
                                If X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then
                                    SectionLength = ActualSectionLength - X_Length
                                    BeginSection = 0
                                Else
                                    BeginSection = 1
                                    SectionCount = SectionCount + 1
                                End If
                                If FL_D_factor > 0.0 Then
                                    deltaPo = Po_1 * gamma1 * (M1 ^ 2) / 2.0 * (SectionLength * FL_D_factor / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced))
                                Else
                                    deltaPo = Po_1 * gamma1 * (M1 ^ 2) / 2.0 * (SectionLength * 0.02 / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced))
                                End If
                                TargetPo_2 = Po_1 - deltaPo
                                numiterate = 0
                                LastError = -1
                                NeedToIterate = True
                                GoTo BeginIteration
                            Case 5
                                ' Retrying in the Mach-step method is only attempted while M1 is
                                ' below 0.9999999 of the limit, and M2 is capped at the sonic
                                ' limit.
                                If M1 < sonic_velocity * sonic_percent_used Then
                                    CalcMethod = 4
                                    ptError = 0.00001
                                    LegLengthErr = 0.000001!
                                    BeginSection = 1
                                    SectionCount = SectionCount + 1
                                    If Machsize_Value < sonic_velocity - M1 Then
                                        M2 = M1 + Machsize_Value
                                    Else
                                        M2 = sonic_velocity
                                    End If
                                    numiterate = 0
                                    LastError = -1
                                    NeedToIterate = True
                                    GoTo BeginIteration
                                End If
                        End Select
                    End If
                    ' A section that hit the 50-pass cap without converging is recorded under code
                    ' 221.
                    If numiterate > 50 Then
                        dyn_objnum = 221
                        dyn_description = "Leg March"
                        SetLocalIterationStrings(-Pipe, dyn_description, dyn_objnum, Common_Mod.GetSpecialOutputFlags(3, False), Common_Mod.GetSpecialOutputFlags(3, False))
                    End If
                End If
                ' FirstChoked can still be set when the loop left without reaching the check
                ' above, so the switch is repeated here.
                If FirstChoked And M2 > M1 + Machsize_Value Then GoTo PerformSingleSectionCalculation

                If Iterations > ComponentData.SolutionData.Max_Local_Iterations Then
                    dyn_objnum = 221
                    dyn_description = "Leg March"
                    SetLocalIterationStrings(-Pipe, dyn_description, dyn_objnum, Common_Mod.GetSpecialOutputFlags(3, False), Common_Mod.GetSpecialOutputFlags(3, False))
                End If
                ' Supersonic results stop the march before the section is committed: above
                ' 1/sqrt(GAMMA2) for isothermal flow (code 323), otherwise above Mach 1 (code
                ' 324).
                If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
                    If M2 > 1.0 / Math.Sqrt(GAMMA2) Then
                        dyn_objnum = 323
                        dyn_description = "Leg March (Isothermal)"
                        SetLocalIterationStrings(-Pipe, dyn_description, dyn_objnum, Common_Mod.GetSpecialOutputFlags(3, False), Common_Mod.GetSpecialOutputFlags(3, False))
                        Exit Sub
                    End If
                Else
                    If M2 > 1.0 Then
                        dyn_objnum = 324
                        dyn_description = "Leg March (exceeded Mach 1)"
                        SetLocalIterationStrings(-Pipe, dyn_description, dyn_objnum, Common_Mod.GetSpecialOutputFlags(3, False), Common_Mod.GetSpecialOutputFlags(3, False))
                        Exit Sub
                    End If
                End If

                ' Adds mean density times length times sine, scaled by the acceleration and a
                ' fixed constant. NewValue is also written into the saved station results.
                If AsinPipeOK Then
                    'average head equals the average rho*g*Sin(theta)
                    rho1 = rho(Pipe, P1, T1, staticRG, Z1)
                    rho2 = rho(Pipe, P2, T2, staticRG, Z2)
                    AvgRho = (rho1 + rho2) / 2
                    With PipeObj(Pipe)

                        NewValue = AvgRho * SectionLength * .SinePipe * 0.0069444438888889 * gravity_acceleration

                    End With
                    DPHydro = DPHydro + NewValue
                End If

                ' Commits the section: the downstream values become the upstream values for the
                ' next section and for the caller.
                X_Length = X_Length + SectionLength
                LastSectionLength = 0.0
                gamma1 = GAMMA2
                Po_1 = Po_2
                To_1 = To_2
                Ho_1 = Ho_2
                M1 = M2
                Z1 = Z2
                T1 = T2
                P1 = P2
                ' numberz counts committed sections. For convective models the wall sections are
                ' grown on demand and the profile is recomputed at the new upstream state.
                numberz = numberz + 1
                With PipeObj(Pipe)
                    .NumCompSections = numberz
                    Select Case .HeatTransferModel
                        Case HT.Convection, HT.Enable_HT_LimitHS, HT.Enable_HT_Dittus, HT.Enable_HT_Sieder
                            If numberz > .PipeWallHT.NumSections Then
                                .PipeWallHT.CreateSections(numberz, True)
                            End If
                            .PipeWallHT(0, numberz) = SolveMod.TemperatureLimit(T1)
                            .PipeWallHT(6, numberz) = .AmbientTemperatureDegR
                            Call SolveMod.CalcWallTemperatureProfile(Pipe, Mdot_pipe, T1, P1, .AmbientTemperatureDegR, ResultsArray, TWall, TFilm, VelocityFPS, Density, False)
                            For Index = 1 To 5
                                .PipeWallHT(Index, numberz) = ResultsArray(Index)
                            Next Index
                    End Select
                End With

                ' The results array is widened with ReDim Preserve whenever a pipe needs more
                ' segments than any before it.
                If SaveInternalResults Or MocGridMarch Then
                    If numberz > SolveMod.MaxPipeResultsSegments Then
                        SolveMod.MaxPipeResultsSegments = numberz
                        ReDim Preserve SolveMod.InternalPipeResults(GlobalDeclarations.MaxPipeIndex, SolveMod.MaxPipeResultsSegments)
                    End If
                    ' On the MOC grid, results are saved only when X_Length lands on the grid
                    ' point at Single precision.
                    If MocGridMarch Then
                        ' On the MOC grid, results are saved only when X_Length equals the grid
                        ' point at Single precision.
                        If CSng(X_Length) = CSng(ActualSectionLength * fmIteration) Then Call SaveInternalPipeResults(fmIteration, ActualSectionLength * fmIteration, Pipe, Mdot_pipe, Po_2, To_2, Ho_2, M2, T2, P2, Z2, NewValue, FL_D_factor, TWall, VelocityFPS, Density)
                    Else
                        Call SaveInternalPipeResults(numberz, X_Length, Pipe, Mdot_pipe, Po_2, To_2, Ho_2, M2, T2, P2, Z2, NewValue, FL_D_factor, TWall, VelocityFPS, Density)
                    End If
                End If

                ' The next fixed-length section is trimmed so it cannot run past the end of the
                ' leg.
                If (CalcMethod = 3 Or CalcMethod = 5) And X_Length + SectionLength > ActualSectionLength / sonic_percent_used Then SectionLength = ActualSectionLength - X_Length

            Loop While Not (M2 >= sonic_velocity Or X_Length > ActualSectionLength * sonic_percent_used)

            ' Reaching the limit short of the length scaled by SONIC_MACH_NUMBER is recorded as
            ' choking (code 322) and marks the leg unconverged.
            If M2 >= sonic_velocity AndAlso X_Length < ActualSectionLength * SONIC_MACH_NUMBER Then
                dyn_objnum = 322
                dyn_description = "Leg March (choked before end of pipe)"
                SetLocalIterationStrings(-Pipe, dyn_description, dyn_objnum, Common_Mod.GetSpecialOutputFlags(3, False), Common_Mod.GetSpecialOutputFlags(3, False))
                LegConverged = False
            End If
            ' A section that ended without converging also marks the whole leg unconverged.
            If LegConverged Then
                If Not completed Then LegConverged = False
            End If
        Next 'end of fmIteration loop

        ' After a converged leg, trailing local-iteration entries for this pipe (stored under
        ' -Pipe) with a leg-march code are dropped from the end. The five parallel arrays and the
        ' count shrink together, and the removal stops at the first entry belonging to another
        ' object or code.
        If LegConverged AndAlso SolveMod.LocalIterationObj IsNot Nothing AndAlso SolveMod.LocalIterationObj.Length > 1 Then
            If SolveMod.LocalIterationObj(SolveMod.LocalIterationObj.Length - 1) = -Pipe Then
                Dim i As Integer = SolveMod.LocalIterationObj.Length - 1
                Dim dyn_objnumValues() As Integer = {221, 304, 305, 306, 321, 322, 323, 324, 325}
                While SolveMod.LocalIterationObj(i) = -Pipe
                    If dyn_objnumValues.Contains(SolveMod.LocalIterationCode(i)) Then
                        i -= 1
                        ReDim Preserve SolveMod.LocalIterationMsg(i)
                        ReDim Preserve SolveMod.LocalIterationObj(i)
                        ReDim Preserve SolveMod.LocalIterationCode(i)
                        ReDim Preserve SolveMod.LocalIterationValue(i)
                        ReDim Preserve SolveMod.LocalIterationTolerance(i)
                        SolveMod.NumLocalIterationStored -= 1
                    Else
                        Exit While
                    End If
                End While
            End If
        End If

    End Sub


#End Region

End Module
