' Computes orifice loss factors and advances finite-tank junction states during a transient solve,
' working on the shared JctObj and PipeObj arrays and reporting failures through
' SolveMod.SolverError. FindKFactorOrificeKeenan runs a Newton iteration on the pressure ratio
' across an orifice, limits the result near choking, and turns the pressure drop into a K-factor.
' TransientTankUpdate_Arrow runs a finite-difference Newton scheme for each tank as a state
' machine, doing one stage per call and writing the trial pressure and temperature to the junction
' outputs. Each stage reads pipe flows and enthalpies through NetMassEnergyFlowIntoJunction, so
' its finite differences only reflect a perturbation if the pipe results are recomputed between
' calls. CheckFiniteTankComposition posts a dynamic-mixing message for each finite-depth tank
' whose composition flag is set.
Partial Module SOLVMOD2

    ''' <summary>
    ''' Solves for the pressure ratio across the orifice, moves it below the choked ratio where
    ''' needed, then turns the resulting pressure drop into K = 2·ΔP·ρ·A²/mdot² times fixed
    ''' constants. A is the area of PipeIndexForArea, so the K can be referred to either flanking
    ''' pipe. mdot divides the result and must be nonzero. An unconverged iteration only sets
    ''' SolverError, and the last iterate is still used.
    ''' </summary>
    Friend Function FindKFactorOrificeKeenan(ByVal JctIndex As Integer, ByVal mdot As Double, ByVal PipeIndexForArea As Integer, Optional ByVal UseStaticPressureUpstream As Boolean = False) As Single
        'Assumptions:
        '1) Orifice discharge coefficient is dependent only on pipe and junction Reynolds numbers.  Incompressibility is assumed.
        'This method determines the "adjusted" K-Factor for an orifice junction based on the Keenan equation interated with Exxon 
        'compressibility results.  The K-Factor returned is normalized to the area of the pipe passed.  K-Factor is defined
        'based on computed velocity head upstream of the junction.

        'Defines Local Variables
        Dim A As Single 'Flow Area at Orifice
        Dim Pup As Double 'Upstream Stagnation Pressure
        Dim Tup As Double 'Upstream Stagnation Temperature
        Dim TstaticUp As Double 'Upstream Static Temperature
        Dim PstaticUp As Double 'Upstream Static Pressure
        Dim Pdown As Double 'Downstream Pressure
        Dim PdownStag As Double 'Downstream Stagnation Pressure
        Dim Mup As Double 'Mach Number at Upstream Node
        Dim Mdown As Double 'Mach Number at Orifice
        Dim Gamma As Double 'Local ratio of specific heats
        Dim Zup As Double 'Local compressibility factor
        Dim Rgup As Double 'Local gas constant
        Dim K As Double 'Normalized K-Factor
        Dim rhoup As Double 'Upstream static density
        Dim rhoStagUp As Double 'Upstream stagnation density
        Dim Pratio As Double 'Pressure ratio for guessed conditions
        Dim DeltaPress As Double 'Differential Pressure Across Junction
        Dim GammaRatio As Double '(Gamma - 1) / Gamma
        Dim MassFluxSquared As Double 'Square of mass flow per unit orifice area
        Dim Coeff As Double 'Pressure coefficient of the flow equation
        Dim f As Double 'function value
        Dim fprime As Double 'function value derivative
        Dim PratioNew As Double 'temporary pressure ratio
        Dim PrevPratio As Double 'temporary pressure ratio
        Dim Error1 As Single 'Internal iteration error
        Dim ErrorMax As Single 'max iteration error
        Dim Iteration As Integer 'iteration passes
        Dim IterationCount As Integer 'iteration count
        Dim PratioChoked As Double 'Critical (choked) pressure ratio
        Dim PipeIdx1, PipeIdx2 As Integer

        ' The loop exits only once Iteration exceeds this, so it runs at most 501 Newton passes.
        IterationCount = 500

        'Get the area of the pipes flanking the orifice
        PipeIdx1 = JctObj(JctIndex).PipeIndex(1)
        ' A non-positive second index means there is no downstream pipe, and the junction's own
        ' stagnation pressure is used instead.
        PipeIdx2 = JctObj(JctIndex).PipeIndex(2)

        'Get the area of the orifice
        A = CType(JctObj(JctIndex).SpecificJunctionType.LossValue * PipeObj(PipeIdx1).Area(diaChangeEnum.diaSolverReduced), Single)

        'Compute upstream pressures
        With PipeObj(PipeIdx1)
            ' Station 2 of the upstream pipe is read here and station 1 of the downstream pipe
            ' below, the two pipe ends on either side of the junction.
            Pup = .OutputPressureStag(2)
            Tup = .OutputTemperatureStag(2)
            Gamma = .OutputGamma(2)
            Zup = .OutputZ(2)
            Rgup = .OutputRg(2)
            ' Mup comes from the upstream stagnation state with the flow spread over the full pipe
            ' area.
            Mup = M_Trans(F_Trans(Pup, Tup, mdot, .Area(diaChangeEnum.diaSolverReduced)), Zup, Gamma, Rgup)

            ' The static temperature call on the next line takes PstaticUp as an input, so this
            ' line must run first.
            PstaticUp = PStatic(0, Pup, Mup, Gamma, Rgup, Tup, Tup, -1)
            TstaticUp = TStatic(0, Tup, PstaticUp, Mup, Gamma, Rgup, -1)

        End With

        'Get the unmodified pressure at the orifice
        Mdown = M_Trans(F_Trans(Pup, Tup, mdot, A), Zup, Gamma, Rgup)
        Pdown = PStatic(0, Pup, Mdown, Gamma, Rgup, Tup, Tup, -1)

        ' rhoup is used both in the flow coefficient (static option) and in the final K, whichever
        ' upstream reference is chosen.
        rhoup = DensityStaticInPipe(PipeIdx1, 2, mdot)
        ' Isentropic stagnation density: with Gamma 1.4 and Mup 0.5, the factor is 1.05^2.5 ≈
        ' 1.13, so rhoStagUp ≈ 1.13·rhoup.
        rhoStagUp = rhoup * (1.0R + (Gamma - 1.0R) / 2.0R * Mup ^ 2.0R) ^ (1.0R / (Gamma - 1.0R))

        If PipeIdx2 > 0 Then
            PdownStag = PipeObj(PipeIdx2).OutputPressureStag(1)
        Else
            PdownStag = JctObj(JctIndex).OutputPressureStag
        End If

        'Determine the starting pressure ratio
        If PstaticUp > 0.0 Then
            ' The starting ratio must use the same upstream reference (static or stagnation) as
            ' Coeff below, because the final Pdown is rebuilt from that reference.
            If UseStaticPressureUpstream Then
                Pratio = Pdown / PstaticUp
            Else
                Pratio = Pdown / Pup
            End If
        Else
            ' A non-positive upstream static pressure leaves no usable ratio, so the start falls
            ' back to the SONIC_MACH_NUMBER constant.
            Pratio = SONIC_MACH_NUMBER
        End If
        ' Above 1, the bracket in f turns negative and there is no root. Starting just below 1
        ' aims Newton at the root between the choked ratio and 1, not the one below the choked
        ' ratio.
        If Pratio >= 1.0 Then Pratio = 0.99999999999 'Keep the starting ratio below unity

        GammaRatio = (Gamma - 1.0R) / Gamma
        ' The orifice area A must be nonzero. A LossValue of zero makes this division fail.
        MassFluxSquared = mdot ^ 2.0R / A ^ 2.0R
        ' Coeff is negative for Gamma > 1, so f = 0 when the mass flux squared equals a positive
        ' multiple of Gamma/(Gamma−1)·P·ρ·(r^(2/γ) − r^((γ+1)/γ)), the isentropic nozzle flux
        ' relation.
        If UseStaticPressureUpstream Then
            Coeff = -9266.124261289926 * PstaticUp * rhoup / GammaRatio
        Else
            Coeff = -9266.124261289926 * Pup * rhoStagUp / GammaRatio
        End If

        'Initialize Iteration Counter and Maximum Iteration Error Parameters
        Iteration = 0
        PratioNew = Pratio
        PrevPratio = 0.0R
        ' Convergence is judged on the relative change of the ratio between passes, not on the
        ' size of f.
        ErrorMax = 0.0001!
        Do
            Iteration = Iteration + 1
            PrevPratio = PratioNew 'Store Pratio for Iteration Error Calculation
            ' The bracket r^(2/γ) − r^((γ+1)/γ) is zero at r = 0 and r = 1 and peaks at the choked
            ' ratio. When the flux exceeds that peak, f has no root and Newton wanders.
            f = MassFluxSquared + Coeff * (PratioNew ^ (2.0R / Gamma) - PratioNew ^ ((Gamma + 1.0R) / Gamma))
            ' fprime is the exact derivative of f. It vanishes at the choked ratio, so Newton
            ' steps grow very large as the solution nears choking.
            fprime = Coeff * (2.0R / Gamma * PratioNew ^ (2.0R / Gamma - 1.0R) - (Gamma + 1.0R) / Gamma * PratioNew ^ (1.0R / Gamma))
            PratioNew = PratioNew - f / fprime
            ' An overshoot to 1 or above is pulled back to 0.9, keeping the next pass on the
            ' subsonic branch.
            If PratioNew >= 1 Then PratioNew = 0.9 'Don't let Pratio reach unity
            Error1 = Math.Abs((PratioNew - PrevPratio) / PratioNew)
            If Iteration < 5 Then Error1 = 1.0! 'This ensures at least 5 data passes
        Loop Until Error1 < ErrorMax Or Iteration > IterationCount

        Pratio = PratioNew

        'Store iteration information.
        If Iteration > IterationCount Then
            ' The flag is only raised here. The function carries on and returns a K built from the
            ' unconverged ratio.
            SolveMod.SolverError = SolveMod.SolverErrorEnum.GENERAL_ERROR
        End If

        'Exxon Limit Correction
        PratioChoked = (2.0 / (Gamma + 1.0)) ^ (Gamma / (Gamma - 1.0))
        If Pratio < PratioChoked Then
            ' A ratio below critical is replaced by a fixed 90% of critical (0.4755 for Gamma
            ' 1.4), not by the iterated value, which caps the pressure drop.
            Pratio = PratioChoked * 0.9
        End If

        'Compute the adjusted pressure drop

        If UseStaticPressureUpstream Then
            ' Rebuilding Pdown from the same reference used in the iteration keeps DeltaPress
            ' consistent with the solved ratio.
            Pdown = Pratio * PstaticUp

            'Limits pressure values to valid pressure limits to avoid possible small negative values generated
            Pdown = PressureLimit(Pdown)

            'Reassign final absolute value for differential pressure
            DeltaPress = PstaticUp - Pdown
        Else
            Pdown = Pratio * Pup

            'Limits pressure values to valid pressure limits to avoid possible small negative values generated
            Pdown = PressureLimit(Pdown)

            'Reassign final absolute value for differential pressure
            DeltaPress = Pup - Pdown

        End If

        'Return a k-factor based on upstream conditions normalized to the area of the pipe passed
        K = 2.0 * DeltaPress / 0.0069444438888889 * 32.17404 * rhoup * PipeObj(PipeIndexForArea).Area(diaChangeEnum.diaSolverReduced) ^ 2.0R / mdot ^ 2.0R
        Return CSng(K)

    End Function
    ''' <summary>
    ''' Each call advances every unconverged finite-depth tank by one stage of a cycle. Guess
    ''' evaluates the base point, Guess_dP evaluates a pressure-perturbed point, and Guess_dT
    ''' (adiabatic or known-heat tanks only) evaluates a temperature-perturbed point, then takes a
    ''' Newton step. Isothermal tanks take their step at the end of Guess_dP. FiniteTanksConverged
    ''' becomes True only when every tank junction counts as converged, and then all tank iteration
    ''' state is reset for the next time step.
    ''' </summary>
    Friend Sub TransientTankUpdate_Arrow(ByVal CurrentTime As Single, ByVal TimeStep As Single, ByVal CurrentStep As Integer, ByRef FiniteTanksConverged As Boolean)

        'Assumptions
        ' 1) The finite tank is using mixture composition properties at the current time.
        ' 2) A finite tank's refrigerant definition is fixed for any analysis.

        Dim J As Integer
        Dim N As Integer
        Dim MaxJctIdx As Integer
        Dim FiniteTankCount As Integer
        Dim FiniteTankConvergedCount As Integer
        Dim PressureGuess As Double
        Dim TemperatureGuess As Double
        Dim TankAdjustPress As Boolean

        Dim VolGuess As Double
        Dim HeatRateGuess As Double

        Dim P0 As Double
        Dim T0 As Double
        Dim m0 As Double
        Dim e0 As Double
        Dim V0 As Double

        Dim d As Double

        Dim err As Double
        Dim derr As Double
        Dim tol As Double
        Dim tolEnergy As Double
        Dim dp As Double
        Dim dT As Double

        Dim mA As Double
        Dim mB As Double
        Dim mC As Double
        Dim mD As Double

        Dim e As Double
        Dim y As Double
        Dim dTemp As Double

        Dim TransGuessDP As Double

        Dim det As Double

        Dim dPress As Double

        Dim AppliedRelax As Double

        Dim Slope_Rho_dP As Double
        Dim Slope_Rho_dT As Double

        Dim Slope_NetMassInt_dP As Double
        Dim Slope_NetEnergyInt_dP As Double
        Dim Slope_EnergyDensInt_dP As Double

        Dim Slope_NetMassInt_dT As Double
        Dim Slope_NetEnergyInt_dT As Double
        Dim Slope_EnergyDensInt_dT As Double

        Dim Fm As Double
        Dim Fe As Double

        Dim Gm_dP As Double
        Dim Ge_dP As Double

        FiniteTanksConverged = False

        TankAdjustPress = False

        FiniteTankCount = 0
        FiniteTankConvergedCount = 0
        ' A tank junction whose type falls outside the cases below is counted but never converged,
        ' so FiniteTanksConverged stays False while one exists.
        MaxJctIdx = MaxJctIndex

        For J = 1 To MaxJctIdx
            If JctObj(J).JctType = JctDeclarations.TankJunc Then
                'Initialize Variables
                FiniteTankCount = FiniteTankCount + 1
                ' Tanks that converged in an earlier call of this time step are counted again
                ' without being touched.
                If JctObj(J).JTank.Trans_Converged Then
                    FiniteTankConvergedCount = FiniteTankConvergedCount + 1
                Else
                    Select Case JctObj(J).JTank.TankType
                        ' Upper-source tanks take pressure and temperature from the control
                        ' parameters, defaulting to their steady values. They never set
                        ' Trans_Converged, so they are re-evaluated and re-counted on every call.
                        Case Tank.FiniteTankAllowableType.InfiniteUpperSource
                            PressureGuess = SolveMod.GetControlParameterValue(J, CurrentTime, Convert.ToSingle(JctObj(J).JTank.SurfacePressureSteady), -1, -1, False, False, False, dataTypes.T_TANK_PRESSURE, 0.0!)
                            TemperatureGuess = SolveMod.GetControlParameterValue(J, CurrentTime, Convert.ToSingle(JctObj(J).JTank.TemperatureSteady), -1, -1, False, False, False, dataTypes.T_TANK_TEMPERATURE, 0.0!)
                            JctObj(J).OutputPressureStag = PressureGuess
                            JctObj(J).OutputTemperatureStag = TemperatureGuess
                            FiniteTankConvergedCount = FiniteTankConvergedCount + 1
                        Case Tank.FiniteTankAllowableType.FiniteDepth
                            'On the first step the tank is left unchanged.
                            If CurrentStep = 0 Then
                                FiniteTankConvergedCount = FiniteTankConvergedCount + 1
                                Exit Select
                            End If
                            With JctObj(J).JTank
                                ' These values were stored at the last convergence, so they
                                ' describe the tank at the start of the time step.
                                P0 = .TransientTankPressure
                                T0 = .TransientTankTemperature
                                If .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.KnownHeatAndVolume Then
                                    ' TransientVolume is read here before it is overwritten with
                                    ' the new volume guess a few lines below.
                                    V0 = .TransientVolume
                                    d = .TransientHeatRate
                                Else
                                    V0 = .InitialTankVolumeSolver
                                    d = 0.0R 'No added heat rate as an adiabatic tank
                                End If
                                m0 = .TransientTankMass
                                e0 = .TransientInternalEnergy
                                If .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.KnownHeatAndVolume Then
                                    ' Known-heat tanks take volume and heat rate from the control
                                    ' parameters at CurrentTime. Other tanks keep the starting
                                    ' volume and no added heat.
                                    VolGuess = SolveMod.GetControlParameterValue(J, CurrentTime, CSng(.VolumeSteady), -1, -1, False, False, False, dataTypes.T_TANK_TEMPERATURE, 0.0!)
                                    HeatRateGuess = SolveMod.GetControlParameterValue(J, CurrentTime, 0.0!, -1, -1, False, False, False, dataTypes.T_TANK_PRESSURE, 0.0!)
                                    .TransientVolume = VolGuess
                                    .TransientHeatRate = HeatRateGuess
                                Else
                                    VolGuess = V0
                                    HeatRateGuess = d
                                End If
                                'Begin Solving for New Pressures and Temperatures
                                TransGuessDP = 1.0R
                                ' Finite-difference steps for pressure and temperature. The same
                                ' dp is added in Guess and removed in Guess_dP, so the base
                                ' pressure is restored.
                                dp = 0.01R
                                dT = 0.01R
                                err = 1.0E+10
                                derr = 1.0E+10
                                tol = 0.0001
                                tolEnergy = 0.01
                                ' Tolerances loosen as iterations grow: up to 10 iterations the
                                ' mass and energy tolerances are 1e-4 and 0.01, up to 100 they are
                                ' 1e-3 and 0.1, and beyond that 0.01 and 1.0.
                                If .Trans_Num_Iterations <= 10 Then
                                    tol = 0.0001
                                    tolEnergy = 0.01
                                ElseIf .Trans_Num_Iterations <= 100 Then
                                    tol = 0.001
                                    tolEnergy = 0.1
                                Else
                                    tol = 0.01
                                    tolEnergy = 1.0
                                End If

                                ' Trans_Guess_Stage persists in the tank between calls. Each
                                ' branch records its evaluation in its own set of fields and sets
                                ' up the next stage.
                                Select Case .Trans_Guess_Stage
                                    Case Tank.FiniteTankGuessStage.Guess
                                        'This code is run once and then cycles between (1) Guess_dP, (2) Guess_DT and these conditions.
                                        'Note: The residuals are not computed in this step
                                        Call NetMassEnergyFlowIntoJunction(J, .Trans_NetMassIn_Guess, .Trans_NetEnergyIn_Guess)
                                        .Trans_Rho_Guess = rho(-J, .Trans_Pressure_Guess, .Trans_Temperature_Guess, -1, -1)
                                        ' The energy density is ρ·h minus the pressure scaled by
                                        ' fixed constants, which is internal energy per unit
                                        ' volume. TransientInternalEnergy is this value times the
                                        ' volume.
                                        .Trans_EnergyDens_Guess = .Trans_Rho_Guess * H_From_T(.Trans_Temperature_Guess, .Trans_Pressure_Guess, -J) - .Trans_Pressure_Guess / 0.0069444438888889 * 0.00128506746
                                        ' The base-point values are now saved in the _Guess
                                        ' fields. The pressure is raised so the next call
                                        ' evaluates the perturbed point.
                                        .Trans_Pressure_Guess += dp
                                        .Trans_Guess_Stage = Tank.FiniteTankGuessStage.Guess_dP
                                    Case Tank.FiniteTankGuessStage.Guess_dP
                                        'This code gets the first and second derivatives for the relaxation step.
                                        'Note: The residuals are not computed in this step
                                        Call NetMassEnergyFlowIntoJunction(J, .Trans_NetMassIn_Guess_dP, .Trans_NetEnergyIn_Guess_dP)
                                        .Trans_Rho_Guess_dP = rho(-J, .Trans_Pressure_Guess, .Trans_Temperature_Guess, -1, -1)
                                        .Trans_EnergyDens_Guess_dP = .Trans_Rho_Guess_dP * H_From_T(.Trans_Temperature_Guess, .Trans_Pressure_Guess, -J) - .Trans_Pressure_Guess / 0.0069444438888889 * 0.00128506746
                                        ' The pressure perturbation is removed, so any later step
                                        ' starts from the base pressure.
                                        .Trans_Pressure_Guess -= dp
                                        Select Case .FiniteTankThermodynamics
                                            Case Tank.FiniteTankThermodynamicType.Adiabatic, Tank.FiniteTankThermodynamicType.KnownHeatAndVolume
                                                .Trans_Temperature_Guess += dT
                                                .Trans_Guess_Stage = Tank.FiniteTankGuessStage.Guess_dT
                                            Case Tank.FiniteTankThermodynamicType.Isothermal
                                                ' An isothermal tank solves only the mass balance,
                                                ' in pressure alone. The residual is the density
                                                ' implied by the old mass plus the inflow over the
                                                ' step, minus the density at the guess.
                                                mA = (m0 + TimeStep * (1.0R - TransGuessDP) * .TransientMassInflow) / VolGuess
                                                mB = TimeStep * TransGuessDP / VolGuess
                                                err = mA + mB * .Trans_NetMassIn_Guess - .Trans_Rho_Guess
                                                ' Requiring at least one completed iteration stops
                                                ' the first pass from accepting the initial guess
                                                ' unchecked.
                                                If Math.Abs(err) < tol AndAlso .Trans_Num_Iterations > 0 Then
                                                    .Trans_Converged = True
                                                    .TransientTankPressure = .Trans_Pressure_Guess
                                                    .TransientTankTemperature = .Trans_Temperature_Guess
                                                    .TransientTankMass = .Trans_Rho_Guess * VolGuess
                                                    .TransientInternalEnergy = .Trans_EnergyDens_Guess * VolGuess
                                                    ' The net inflows at the accepted state are stored
                                                    ' and weighted by (1 − TransGuessDP) in the next
                                                    ' time step's balances.
                                                    Call NetMassEnergyFlowIntoJunction(J, .TransientMassInflow, .TransientEnergyInflow)
                                                    FiniteTankConvergedCount = FiniteTankConvergedCount + 1
                                                    ' Continue For skips the non-finite check and the
                                                    ' junction output write for this tank.
                                                    Continue For
                                                End If
                                                mC = (.Trans_Rho_Guess_dP - .Trans_Rho_Guess) / dp
                                                mD = (.Trans_NetMassIn_Guess_dP - .Trans_NetMassIn_Guess) / dp
                                                ' det is d(err)/dP = mB·d(inflow)/dP − d(ρ)/dP. For
                                                ' example, err 0.02, mB·mD −0.5 and mC 0.3 give det
                                                ' −0.8 and y = 0.025.
                                                det = mB * mD - mC
                                                y = -err / det

                                                'Trap for y cases where the pressure goes negative
                                                If y + .Trans_Pressure_Guess < 0.0R Then
                                                    y = -.Trans_Pressure_Guess * 0.5R
                                                End If
                                                ' The relaxation factor shrinks as iterations mount:
                                                ' 1 on the first step, 0.75 through 10, 0.5 through
                                                ' 20, then 0.1.
                                                If .Trans_Num_Iterations = 0 Then
                                                    AppliedRelax = 1.0R
                                                ElseIf .Trans_Num_Iterations <= 10 Then
                                                    AppliedRelax = 0.75R
                                                ElseIf .Trans_Num_Iterations <= 20 Then
                                                    AppliedRelax = 0.5R
                                                Else
                                                    AppliedRelax = 0.1R
                                                End If
                                                .Trans_Pressure_Guess += AppliedRelax * y
                                                .Trans_Guess_Stage = Tank.FiniteTankGuessStage.Guess
                                                .Trans_Num_Iterations += 1
                                        End Select
                                    Case Tank.FiniteTankGuessStage.Guess_dT
                                        'This code gets the first and second derivatives for the Newton-Rhapson step.
                                        'Both pressure and temperature are known so both error functions are computed.
                                        Call NetMassEnergyFlowIntoJunction(J, .Trans_NetMassIn_Guess_dT, .Trans_NetEnergyIn_Guess_dT)
                                        ' The temperature is still raised by dT here, so these
                                        ' fields hold the temperature-perturbed point.
                                        .Trans_Rho_Guess_dT = rho(-J, .Trans_Pressure_Guess, .Trans_Temperature_Guess, -1, -1)
                                        .Trans_EnergyDens_Guess_dT = .Trans_Rho_Guess_dT * H_From_T(.Trans_Temperature_Guess, .Trans_Pressure_Guess, -J) - .Trans_Pressure_Guess / 0.0069444438888889 * 0.00128506746

                                        mA = (m0 + TimeStep * (1.0R - TransGuessDP) * .TransientMassInflow) / VolGuess
                                        mB = TimeStep * TransGuessDP / VolGuess
                                        ' Old internal energy plus heat added over the step, plus
                                        ' a pressure–volume term from the volume change, all per
                                        ' unit of new volume. With a weight of 1 this reduces to
                                        ' (e0 + TimeStep·HeatRateGuess)/VolGuess.
                                        e = (e0 + TimeStep * (1.0R - TransGuessDP) * (.TransientEnergyInflow + d) + TimeStep * TransGuessDP * HeatRateGuess + (1.0R - TransGuessDP) * (V0 - VolGuess) * P0 / 0.0069444438888889 * 0.00128506746) / VolGuess
                                        ' dPress adds a work term for a volume change: V0 = 10 and
                                        ' VolGuess = 9.5 give 0.0526. It is zero when the volume
                                        ' is unchanged.
                                        dPress = TransGuessDP * (V0 - VolGuess) / VolGuess

                                        ' Both residuals use the base-point fields, so they
                                        ' measure the state found in the Guess stage, not either
                                        ' perturbed point.
                                        err = mA + mB * .Trans_NetMassIn_Guess - .Trans_Rho_Guess
                                        derr = e + mB * .Trans_NetEnergyIn_Guess + dPress * .Trans_Pressure_Guess / 0.0069444438888889 * 0.00128506746 - .Trans_EnergyDens_Guess

                                        If Math.Abs(err) < tol AndAlso Math.Abs(derr) < tolEnergy AndAlso .Trans_Num_Iterations > 0 Then
                                            .Trans_Converged = True
                                            .TransientTankPressure = .Trans_Pressure_Guess
                                            .TransientTankTemperature = .Trans_Temperature_Guess
                                            .TransientTankMass = .Trans_Rho_Guess * VolGuess
                                            .TransientInternalEnergy = .Trans_EnergyDens_Guess * VolGuess
                                            Call NetMassEnergyFlowIntoJunction(J, .TransientMassInflow, .TransientEnergyInflow)
                                            FiniteTankConvergedCount = FiniteTankConvergedCount + 1
                                            Continue For
                                        End If

                                        Slope_Rho_dP = (.Trans_Rho_Guess_dP - .Trans_Rho_Guess) / dp
                                        Slope_NetMassInt_dP = (.Trans_NetMassIn_Guess_dP - .Trans_NetMassIn_Guess) / dp
                                        Slope_NetEnergyInt_dP = (.Trans_NetEnergyIn_Guess_dP - .Trans_NetEnergyIn_Guess) / dp
                                        Slope_EnergyDensInt_dP = (.Trans_EnergyDens_Guess_dP - .Trans_EnergyDens_Guess) / dp

                                        Slope_Rho_dT = (.Trans_Rho_Guess_dT - .Trans_Rho_Guess) / dT
                                        Slope_NetMassInt_dT = (.Trans_NetMassIn_Guess_dT - .Trans_NetMassIn_Guess) / dT
                                        Slope_NetEnergyInt_dT = (.Trans_NetEnergyIn_Guess_dT - .Trans_NetEnergyIn_Guess) / dT
                                        Slope_EnergyDensInt_dT = (.Trans_EnergyDens_Guess_dT - .Trans_EnergyDens_Guess) / dT

                                        ' Jacobian entries: Fm and Gm_dP are the pressure and
                                        ' temperature slopes of the mass residual. Fe and Ge_dP
                                        ' are the slopes of the energy residual, and Fe includes
                                        ' the dPress·P term's own pressure slope.
                                        Fm = mB * Slope_NetMassInt_dP - Slope_Rho_dP
                                        Gm_dP = mB * Slope_NetMassInt_dT - Slope_Rho_dT
                                        Fe = mB * Slope_NetEnergyInt_dP + dPress / 0.0069444438888889 * 0.00128506746 - Slope_EnergyDensInt_dP
                                        Ge_dP = mB * Slope_NetEnergyInt_dT - Slope_EnergyDensInt_dT

                                        ' If this determinant is zero or near zero, the
                                        ' corrections blow up. The non-finite check after the
                                        ' Select then stops the solve.
                                        det = Fm * Ge_dP - Gm_dP * Fe

                                        'Newton-Raphson corrections for pressure and temperature
                                        y = -(err * Ge_dP - derr * Gm_dP) / det
                                        dTemp = -(derr * Fm - err * Fe) / det

                                        'Trap for y cases where the pressure goes negative
                                        If y + .Trans_Pressure_Guess < 0.0R Then
                                            y = -.Trans_Pressure_Guess * 0.5R
                                        End If
                                        ' The temperature step is halved in the same way as
                                        ' pressure if it would go negative.
                                        If dTemp + .Trans_Temperature_Guess < 0.0R Then
                                            dTemp = -.Trans_Temperature_Guess * 0.5R
                                        End If
                                        If .Trans_Num_Iterations = 0 Then
                                            AppliedRelax = 1.0R
                                        ElseIf .Trans_Num_Iterations <= 10 Then
                                            AppliedRelax = 0.75R
                                        ElseIf .Trans_Num_Iterations <= 20 Then
                                            AppliedRelax = 0.5R
                                        Else
                                            AppliedRelax = 0.1R
                                        End If
                                        .Trans_Pressure_Guess += AppliedRelax * y
                                        ' Only the pressure step is relaxed. The temperature
                                        ' correction is applied in full.
                                        .Trans_Temperature_Guess += dTemp
                                        .Trans_Guess_Stage = Tank.FiniteTankGuessStage.Guess
                                        .Trans_Num_Iterations += 1
                                End Select

                                ' A non-finite guess sets the transient error and leaves at once.
                                ' Later tanks are not processed, and FiniteTanksConverged stays
                                ' False.
                                If Double.IsNaN(.Trans_Pressure_Guess) OrElse Double.IsInfinity(.Trans_Pressure_Guess) OrElse Double.IsNaN(.Trans_Temperature_Guess) OrElse Double.IsInfinity(.Trans_Temperature_Guess) Then
                                    SolveMod.SolverError = SolveMod.SolverErrorEnum.TRANSIENT_ITERATION_ERROR
                                    Exit Sub
                                Else
                                    ' The trial state is written to the junction so the next
                                    ' network solve sees the new tank boundary.
                                    JctObj(J).OutputPressureStag = .Trans_Pressure_Guess
                                    JctObj(J).OutputTemperatureStag = .Trans_Temperature_Guess
                                End If
                            End With
                    End Select
                End If
            End If
        Next J

        ' With no tank junctions, both counts are zero and the tanks are reported converged.
        If FiniteTankConvergedCount = FiniteTankCount Then
            FiniteTanksConverged = True

            'Reset the Number Iterations for Finite Tanks so that they don't cause an early dropaound
            For N = 1 To MaxJctIndex
                If JctObj(N).JctType = JctDeclarations.TankJunc Then
                    JctObj(N).JTank.Trans_Converged = False
                    JctObj(N).JTank.Trans_Num_Iterations = 0
                    JctObj(N).JTank.Trans_Guess_Stage = Tank.FiniteTankGuessStage.Guess
                End If
            Next N
        End If

    End Sub
    ''' <summary>
    ''' Sums signed pipe flows and flow times stagnation enthalpy over the junction's pipes. It
    ''' overwrites both ByRef outputs rather than adding to them.
    ''' </summary>
    Friend Sub NetMassEnergyFlowIntoJunction(ByVal JctIndex As Integer, ByRef NetMassFlow As Double, ByRef NetEnergyFlow As Double)

        'This procedure computes the the net mass and energy flow into a junction. It uses the information
        'stored in the junction and pipe data structures.

        Dim IdxRadials As Integer
        Dim krad As Integer
        Dim eRad As Integer
        Dim massFlow As Double
        Dim massEnergy As Double
        Dim direction As Integer
        Dim towardPipe As Integer
        Dim awayPipe As Integer

        With JctObj(JctIndex)
            ' A junction with no pipes returns zero for both sums.
            IdxRadials = .NumberOfPipes
            NetMassFlow = 0.0R
            NetEnergyFlow = 0.0R

            For krad = 1 To IdxRadials
                eRad = .PipeIndexSigned(krad)
                towardPipe = Math.Abs(eRad)
                ' A positive signed index uses the pipe's station 2 and its flow as is. A negative
                ' index uses station 1 and negates the flow. For example, −7 gives pipe 7, station
                ' 1, direction −1.
                awayPipe = If(eRad > 0, 2, 1)
                direction = Math.Sign(eRad)

                massFlow = direction * PipeObj(towardPipe).OutputFlowPipe
                ' The energy uses the signed flow, so an outgoing stream removes energy at that
                ' pipe end's stagnation enthalpy.
                massEnergy = massFlow * PipeObj(towardPipe).OutputEnthalpyStag(awayPipe)

                'Determine NetMassFlow for this junction
                NetMassFlow = NetMassFlow + massFlow

                'Determine NetEnergyFlow for this junction
                NetEnergyFlow = NetEnergyFlow + massEnergy
            Next krad
        End With

    End Sub

    ''' <summary>
    ''' Posts one message per finite-depth tank whose ConcsDiff flag is set. Other tank types and
    ''' non-tank junctions are ignored.
    ''' </summary>
    Friend Sub CheckFiniteTankComposition()
        Dim J As Integer
        Dim MaxJctIdx As Integer
        MaxJctIdx = MaxJctIndex
        For J = 1 To MaxJctIdx
            If JctObj(J).JctType = JctDeclarations.TankJunc Then
                ' And does not short-circuit, so ConcsDiff is read even when the tank is not
                ' finite-depth. This only reads a flag.
                If (JctObj(J).JTank.TankType = Tank.FiniteTankAllowableType.FiniteDepth) And JctObj(J).JTank.ConcsDiff Then
                    Dim eList As New List(Of String)
                    ' The first message argument is the junction's number and name.
                    eList.Add(JctObj(J).NumberAndName(True, 1, True))
                    ' The time argument is added only for XTS transient analyses with a nonzero
                    ' recorded time. Otherwise the message carries the name alone and a False
                    ' final argument.
                    If ((FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) And JctObj(J).JTank.ConcsDiffAtTime <> 0) Then
                        Dim tDisp As Single
                        ' The recorded time is scaled by the factor Convert_From_seconds returns
                        ' for the transient control's time units before being shown.
                        tDisp = Units_Mod.Convert_From_seconds(ComponentData.TransientControl.TimeUnits) * JctObj(J).JTank.ConcsDiffAtTime
                        eList.Add(CStr(tDisp))
                        eList.Add(ComponentData.TransientControl.TimeUnits)
                        MessageManager.addMessage(MessageMgr.messageTypeEnum.FiniteTankExperiencesDynamicMixing, eList, J, True)
                    Else
                        MessageManager.addMessage(MessageMgr.messageTypeEnum.FiniteTankExperiencesDynamicMixing, eList, J, False)
                    End If
                End If
            End If
        Next J
    End Sub

End Module
