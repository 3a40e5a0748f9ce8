' Updates the exit state of heat-exchanger junctions, resolves economy flow groups by repeatedly
' pushing known-flow updates through solver legs, decides whether fluid property data must be
' reinitialized after concentration changes, finds the throat Mach number of restriction
' junctions, and fills interior pipe stations for two simplified constant-area solution methods.
' The heat exchanger routine picks the hot leg by flow sign, changes enthalpy or temperature
' according to the model type, and then re-derives the rest of the state through CalcProp_Known_*
' calls on ByRef arguments. ReCalcFlowGroups keeps a per-leg status array and repeats passes until
' a pass makes no update. All routines share state through the module-level PipeObj, JctObj and
' SolverLegObj arrays, and several check SolverError.
#Region "Imports"
Imports System
Imports System.Math
#End Region

Partial Module SOLVMOD2
    'Heat Exchanger Inlet Conditions
    Friend Sub CalcHeatExchangerConditions_Arrow(ByRef JctIndex As Integer,
                                                 ByVal Pipe As Integer,
                                                 ByVal mdot1 As Double,
                                                 ByRef Po1 As Double,
                                                 ByRef To1 As Double,
                                                 ByRef Ho1 As Double,
                                                 ByRef P1 As Double,
                                                 ByRef T1 As Double,
                                                 ByRef M1 As Double,
                                                 ByRef Z1 As Double,
                                                 ByRef GAMMA As Double)
        'The calculation is performed assuming the hot (heated) leg connects to the first pipe
        '  of the junction heat exchanger, the cold(cooling) leg connects to the second pipe
        Dim Leg1BetweenPipeJuncs As Boolean
        Dim F1 As Single
        Dim Rg_local As Double
        Dim CMin As Single
        Dim CR As Single
        Dim CP_Hot As Single
        Dim Phex As Single
        Dim Dens_PT As Double
        Dim Vol_Flow_Primary As Double
        Dim HeatRateFlow As Double
        Dim L As Integer
        Dim Reynolds_Ratio As Single
        Dim Conv_Secondary As Double
        Dim ConvCoeff_1 As Double
        Dim CanonDataSetIndex As Integer
        Dim S1 As Single
        Dim TStag2 As Double
        Dim MetalConductivity As Single
        Dim MetalThickness As Single
        Dim ReferenceReynoldsNumber As Single
        Dim ReferenceConvectionCoeff As Single
        Dim ReynoldsRatioExponent As Single
        ' These two limits bound the effectiveness iteration: it stops once the change in outlet
        ' temperature falls below 1E-4, or once the count exceeds 500, so it makes at most 501
        ' passes.
        Dim SolnTolerance As Single = 1.0E-04!
        Dim MaxNoCalcTryTimes As Long = 500
        Dim Uo1 As Single
        Dim HotLeg As Integer
        Dim ColdLeg As Integer
        Dim HotLegPipeEnd As Integer
        Dim ColdLegPipeEnd As Integer

        Dim StartJctIndex, EndJctIndex As Integer
        Dim JctNum As Integer

        ' JctIndex = 0 sweeps every junction from 1 to MaxJctIndex and skips those that are not
        ' heat exchangers; any other value handles just that junction. The ByRef state arguments
        ' carry the primary inlet state in and the heat exchanger exit state out.
        If JctIndex = 0 Then
            StartJctIndex = 1
            EndJctIndex = MaxJctIndex
        Else
            StartJctIndex = JctIndex
            EndJctIndex = JctIndex
        End If

        ' Pipe = 0 asks the routine to use each junction's cold leg as the pipe for property calls
        ' (set again for every junction below); a nonzero Pipe is used as given for every
        ' junction.
        If Pipe = 0 Then
            Leg1BetweenPipeJuncs = True
        Else
            Leg1BetweenPipeJuncs = False
        End If

        For JctNum = StartJctIndex To EndJctIndex

            If JctObj(JctNum).JctType = GlobalDeclarations.JunctionType.Heat_Exchanger Then
                ' The hot leg defaults to the junction's first pipe. A negative flow in that pipe
                ' swaps the roles, so with PipeIndex = (5, 8) and flow in pipe 5 of -2, pipe 8
                ' becomes the hot leg and pipe 5 the cold leg.
                HotLeg = JctObj(JctNum).PipeIndex(1)
                ColdLeg = JctObj(JctNum).PipeIndex(2)
                If PipeObj(HotLeg).OutputFlowPipe < 0.0# Then
                    HotLeg = JctObj(JctNum).PipeIndex(2)
                    ColdLeg = JctObj(JctNum).PipeIndex(1)
                End If

                ' Gives the end of the hot-leg pipe that touches this junction. The end state and
                ' the density for volume flow are read at that end.
                HotLegPipeEnd = FindPipeEndpoint(HotLeg, JctNum)

                'Set primary pipe for local results
                If Leg1BetweenPipeJuncs Then Pipe = ColdLeg

                'Temporary measure to make sure input values are good
                If JctIndex = 0 Then
                    ' During a sweep the passed-in values belong to no particular junction, so
                    ' flow and the stagnation and static states are reloaded from the hot leg's
                    ' end here. M1, Z1 and GAMMA are not reloaded and come back from the property
                    ' call.
                    mdot1 = PipeObj(HotLeg).OutputFlowPipe
                    Ho1 = PipeObj(HotLeg).OutputEnthalpyStag(HotLegPipeEnd)
                    Po1 = PipeObj(HotLeg).OutputPressureStag(HotLegPipeEnd)
                    P1 = PipeObj(HotLeg).OutputPressureStatic(HotLegPipeEnd)
                    To1 = PipeObj(HotLeg).OutputTemperatureStag(HotLegPipeEnd)
                    T1 = PipeObj(HotLeg).OutputTemperatureStatic(HotLegPipeEnd)

                End If

                ' Junctions flagged SJ_BAD_FLAG are passed over with their state left as it is.
                If JctObj(JctNum).SpecialConditionSolver <> GlobalDeclarations.SpecialJctType.SJ_BAD_FLAG Then
                    Dim HX As HeatExchanger
                    HX = JctObj(JctNum).JHeatExch
                    ' The models below divide by mdot1, so only the flow magnitude is used. A zero
                    ' flow skips the junction, leaving its outputs and its HeatRateSolver as they
                    ' were.
                    mdot1 = Math.Abs(mdot1)
                    If mdot1 = 0.0# Then Continue For
                    If HX.NumThermalHexSections < 1 Then HX.NumThermalHexSections = SolutionData.NumHEXThermSections
                    Dim HexPts As Integer = 1

                    ' Each model sets one of Ho1, T1 or To1 and then calls the CalcProp_Known_*
                    ' variant that takes that quantity together with Po1 as knowns and overwrites
                    ' the other ByRef state values. Po1 itself is not changed by any branch.
                    Select Case HX.HexType
                        Case HeatExchanger.HeatModelType.FIXED_HEATRATE_PRIMARY_PIPE
                            HexPts = HX.NumThermalHexSections
                            ' A fixed heat rate becomes an enthalpy rise per unit mass: with
                            ' HexHeatRate 1000, design factor 1.0 and mdot1 2, Ho1 rises by 500.
                            Phex = HX.HexHeatRate * HX.DesignFactorHeatTransfer
                            Ho1 = Ho1 + Phex / mdot1
                            CalcProp_Known_Ho_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                        Case HeatExchanger.HeatModelType.SET_DISCHARGE_TEMP_PRIMARY
                            HexPts = HX.NumThermalHexSections
                            ' The static discharge temperature is imposed directly and passed
                            ' through TemperatureLimit before the remaining properties are derived
                            ' from it and Po1.
                            T1 = HX.DischargeTemperatureR
                            T1 = TemperatureLimit(T1)
                            CalcProp_Known_T_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                        Case HeatExchanger.HeatModelType.SET_DISCHARGE_TEMP_TOTAL_PRIMARY_PIPE
                            HexPts = HX.NumThermalHexSections
                            To1 = HX.DischargeTemperatureR
                            To1 = TemperatureLimit(To1)
                            CalcProp_Known_To_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                        Case HeatExchanger.HeatModelType.TEMPERATURE_RISE_PRIMARY_PIPE
                            HexPts = HX.NumThermalHexSections
                            ' The specified rise is scaled by the design factor before it is
                            ' added: a rise of 20 with a factor of 1.1 raises To1 by 22.
                            To1 = To1 + (HX.TemperatureRiseR * HX.DesignFactorHeatTransfer)
                            To1 = TemperatureLimit(To1)
                            CalcProp_Known_To_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                        Case HeatExchanger.HeatModelType.ENTHALPY_RISE_PRIMARY_PIPE
                            HexPts = HX.NumThermalHexSections
                            Ho1 = Ho1 + (HX.EnthalpyRise * HX.DesignFactorHeatTransfer)
                            CalcProp_Known_Ho_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                            ' Phex is derived after the property call from the same scaled rise,
                            ' so the stored heat rate is rise x flow x factor: 5 x 2 x 1.0 = 10.
                            Phex = HX.EnthalpyRise * mdot1 * HX.DesignFactorHeatTransfer
                        Case HeatExchanger.HeatModelType.FLOW_VARIATION_HEATRATE
                            HexPts = HX.NumThermalHexSections
                            ' The curve's independent variable is volume flow (mass flow over
                            ' density at the hot leg's end) or mass flow. Any other flow type
                            ' leaves HeatRateFlow at whatever value it last held.
                            If HX.HeatRateFlowType = GlobalDeclarations.HeatRateFlowTypeEmum.VOLUME Then
                                Dens_PT = DensityFromPT(HotLeg, HotLegPipeEnd)
                                Vol_Flow_Primary = mdot1 / Dens_PT
                                HeatRateFlow = Vol_Flow_Primary
                            Else
                                If HX.HeatRateFlowType = GlobalDeclarations.HeatRateFlowTypeEmum.MASS Then HeatRateFlow = mdot1
                            End If

                            If HX.HeatRateCurveFitType = GlobalDeclarations.HRCurveFitTypeEnum.POLYNOMIAL_FIT Then
                                'Calculate a polynomial fit to heat rate vs flow
                                Phex = 0
                                ' Evaluates the sum of c(L) x flow^L over the stored constants:
                                ' with constants (10, 2, 0.5) and flow 4, Phex = 10 + 8 + 8 = 26.
                                For L = 0 To HX.NumHeatRateCurveFitConsts - 1
                                    Phex = Phex + (HX.HeatRateCurveFitConstantSolver(L) * HeatRateFlow ^ L)
                                Next
                            ElseIf HX.HeatRateCurveFitType = GlobalDeclarations.HRCurveFitTypeEnum.CANON_DATAFILE Then
                                ' The data set is found by file name, and only a positive index is
                                ' used to interpolate the heat rate at the current flow.
                                CanonDataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(HX.HeatRateRawDataFileName)
                                If CanonDataSetIndex > 0 Then
                                    Phex = ComponentData.RawDataManager(CanonDataSetIndex).GetInterpolatedValueSolverUnits(CSng(HeatRateFlow),
                                                                                                                             1,
                                                                                                                             True,
                                                                                                                             0,
                                                                                                                             False,
                                                                                                                             False,
                                                                                                                             False)
                                End If
                            End If

                            ' The design factor is applied to either curve result before it is
                            ' turned into an enthalpy rise per unit mass, as in the
                            ' fixed-heat-rate case.
                            Phex = Phex * HX.DesignFactorHeatTransfer
                            Ho1 = Ho1 + Phex / mdot1
                            CalcProp_Known_Ho_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)

                        ' These models use an effectiveness-NTU approach. They iterate because the
                        ' hot-side capacity rate uses cp at the outlet, and the outlet temperature
                        ' depends on the heat rate that the capacity rate sets.
                        Case HeatExchanger.HeatModelType.CALCULATED_F_VALUE,
                             HeatExchanger.HeatModelType.SPECIFIED_U_VALUE,
                             HeatExchanger.HeatModelType.GEOMETRY_LINE,
                             HeatExchanger.HeatModelType.GEOMETRY_TUBE

                            Dim S2 As Double
                            Dim NumberIterations As Integer = 0
                            S1 = 1.0E+10!
                            Dim J1 As Double
                            Dim NTU As Single
                            Dim Eff As Single
                            Dim To_Prev As Double
                            Dim T_final As Double
                            Dim P_final As Double
                            Dim Po2 As Double
                            Dim To2 As Double
                            Dim Ho2 As Double
                            Dim MoDum As Double
                            Dim ZoDum As Double
                            Dim GAMDUM As Double

                            ' TStag2 is seeded with the inlet static temperature, so the first
                            ' convergence measure compares the first outlet estimate with the
                            ' inlet.
                            TStag2 = T1

                            ' J1 and S2 hold the running outlet static temperature and pressure.
                            ' Starting them at the inlet values makes the first cp average equal
                            ' to the inlet cp.
                            J1 = T1 'Throw away variable to preserve T1 outside function
                            S2 = P1 'Throw away variable to preserve P1 outside function
                            ColdLegPipeEnd = FindPipeEndpoint(ColdLeg, JctNum)
                            ' The outlet state is evaluated at the cold leg's stagnation pressure
                            ' at this junction, not at Po1.
                            Po2 = PipeObj(ColdLeg).OutputPressureStag(ColdLegPipeEnd)
                            Do Until (S1 < SolnTolerance) Or (NumberIterations > MaxNoCalcTryTimes)
                                NumberIterations = NumberIterations + 1
                                To_Prev = TStag2
                                T_final = CommonNumbers.Avg_D(T1, J1)
                                P_final = CommonNumbers.Avg_D(P1, S2)
                                ' Capacity rate is flow times the mean of cp at the inlet and at
                                ' the current outlet estimate: mdot1 = 2 with cp 0.24 and 0.26
                                ' gives 0.5.
                                CP_Hot = mdot1 * (CP_Arrow(Pipe, T1, P1) + CP_Arrow(Pipe, J1, S2)) / 2.0#

                                ' A property failure returns at once, before anything computed in
                                ' this loop is copied into the ByRef outputs.
                                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                                ' CMin is the smaller of the hot-side capacity rate and the stored
                                ' secondary capacity rate HexCSecond. NTU below is based on it.
                                If CP_Hot < HX.HexCSecond Then
                                    CMin = CP_Hot
                                Else
                                    CMin = HX.HexCSecond
                                End If

                                'Compute overall U (W/m^2-K)(if not specified as an input)
                                Select Case HX.OverallUCalculationMode
                                    Case HeatExchanger.OverallUMode.Constant
                                        ' Constant mode uses the stored overall U unchanged.
                                        Uo1 = HX.HexU
                                    Case HeatExchanger.OverallUMode.VaryWithFlow
                                        ' VaryWithFlow uses the same flow variable and curve-fit
                                        ' sources as the flow-variation heat rate model, but it
                                        ' reads the result as U and writes it back to HX.HexU.
                                        If HX.HeatRateFlowType = GlobalDeclarations.HeatRateFlowTypeEmum.VOLUME Then
                                            Dens_PT = DensityFromPT(HotLeg, HotLegPipeEnd)
                                            Vol_Flow_Primary = mdot1 / Dens_PT
                                            HeatRateFlow = Vol_Flow_Primary
                                        Else
                                            If HX.HeatRateFlowType = GlobalDeclarations.HeatRateFlowTypeEmum.MASS Then HeatRateFlow = mdot1
                                        End If

                                        If HX.HeatRateCurveFitType = GlobalDeclarations.HRCurveFitTypeEnum.POLYNOMIAL_FIT Then
                                            'Calculate a polynomial fit to heat rate vs flow
                                            Uo1 = 0
                                            For L = 0 To HX.NumHeatRateCurveFitConsts - 1
                                                Uo1 = Uo1 + (HX.HeatRateCurveFitConstantSolver(L) * HeatRateFlow ^ L)
                                            Next
                                        ElseIf HX.HeatRateCurveFitType = GlobalDeclarations.HRCurveFitTypeEnum.CANON_DATAFILE Then
                                            CanonDataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(HX.HeatRateRawDataFileName)
                                            If CanonDataSetIndex > 0 Then
                                                Uo1 = ComponentData.RawDataManager(CanonDataSetIndex).GetInterpolatedValueSolverUnits(CSng(HeatRateFlow), 1, True, 0, False, False, False)
                                            End If
                                        End If

                                        HX.HexU = Uo1
                                    Case HeatExchanger.OverallUMode.Estimated
                                        'Will use HTC of metal & pipe surfaces, & estimated surface convection coeffs
                                        '1)Estimate surface convection coefficients
                                        'Use reynolds ratio to first order correct primary side Hj
                                        MetalConductivity = HX.MetalConductivitySolver
                                        MetalThickness = HX.MetalThicknessSolver
                                        ReferenceConvectionCoeff = HX.ConvectionCoeff_RefSolver
                                        ReferenceReynoldsNumber = HX.ReynoldsNumber_Ref
                                        ReynoldsRatioExponent = HX.ReynoldsRatioExponent
                                        ' The Reynolds ratio averages the hot-leg Re at the inlet
                                        ' state and the cold-leg Re at the outlet estimate (both
                                        ' at mdot1) and divides by the reference. A ratio of 2
                                        ' with exponent 0.8 scales the reference coefficient by
                                        ' about 1.74.
                                        Reynolds_Ratio = ((Re_Arrow(HotLeg, mdot1, T1, P1, False, False, 0, 0, 0, 0) + Re_Arrow(ColdLeg, mdot1, J1, S2, False, False, 0, 0, 0, 0)) / 2) / ReferenceReynoldsNumber
                                        ConvCoeff_1 = ReferenceConvectionCoeff * Reynolds_Ratio ^ ReynoldsRatioExponent

                                        HX.PrimaryConvectionCoeffSolver = ConvCoeff_1

                                        Conv_Secondary = HX.SecondConvectionCoeffSolver

                                        'Compute for Uo, then compute NTU & effectiveness
                                        Uo1 = 1.0# / (1.0# / ConvCoeff_1 + MetalThickness / MetalConductivity + 1.0# / Conv_Secondary) 'Let Uo exceed 3600 W/m2-K - no exceptional limit for air cooler

                                        ' U treats the primary film, the metal wall and the
                                        ' secondary film as series resistances: films of 100 and
                                        ' 50 with thickness/conductivity 0.001 give 1/(0.01 +
                                        ' 0.001 + 0.02), about 32.3.
                                        HX.HexU = Uo1
                                End Select

                                ' With U = 3600, area 10 and CMin 5, NTU = 1 x 10 / 5 = 2.
                                NTU = Uo1 / 3600.0# * HX.HexArea / CMin 'In units 1/hr

                                Eff = CalcHexEffectiveness(HX.HexType, NTU, CP_Hot, HX.HexCSecond, CR, CMin)

                                ' Heat rate is effectiveness x CMin x (secondary inlet temperature
                                ' - primary inlet stagnation temperature) x factor. A secondary
                                ' inlet colder than To1 gives a negative Phex and so cools the
                                ' primary: 0.5 x 0.5 x (500 - 600) x 1 = -25.
                                Phex = Eff * CMin * (HX.HexInletTemp - To1) * HX.DesignFactorHeatTransfer
                                ' Ho2 is always built from the unchanged inlet Ho1, so each pass
                                ' replaces the outlet estimate rather than adding to it.
                                Ho2 = Ho1 + Phex / mdot1
                                ' This call overwrites the outlet estimates To2, S2 and J1 along
                                ' with Mach, Z and gamma. These feed the next pass's cp average
                                ' and convergence test.
                                CalcProp_Known_Ho_Po(Pipe, mdot1, Po2, To2, Ho2, S2, J1, MoDum, ZoDum, GAMDUM)
                                J1 = TemperatureLimit(J1)
                                TStag2 = J1
                                ' With tolerance type 1 (relative) the convergence measure is relative
                                ' to the new temperature, guarded against zero. With the other types it
                                ' is the absolute change in degrees.
                                If SolutionData.TemperatureEnthalpyType = 1 Then
                                    If TStag2 <> 0.0# Then
                                        S1 = Math.Abs((TStag2 - To_Prev) / TStag2)
                                    Else
                                        S1 = Math.Abs(TStag2 - To_Prev)
                                    End If
                                Else
                                    S1 = Math.Abs(TStag2 - To_Prev)
                                End If
                            Loop
                            ' Only after convergence (or the iteration limit) are the outlet
                            ' values copied to the ByRef outputs. Po1 keeps its inlet value, while
                            ' the other results were derived at the cold leg's Po2.
                            To1 = To2
                            Ho1 = Ho2
                            P1 = S2
                            T1 = J1
                            M1 = MoDum
                            Z1 = ZoDum
                            GAMMA = GAMDUM


                        Case Else
                            Debug.Assert(False)
                    End Select

                    ' For an isothermal pipe the inlet state is recomputed by IsothermalPipeInlet,
                    ' using the gas constant from the pipe's first station.
                    If PipeObj(Pipe).HeatTransferModel = GlobalDeclarations.HT.Isothermal Then
                        Rg_local = PipeObj(Pipe).OutputRg(1)
                        IsothermalPipeInlet(Pipe, T1, Po1, To1, mdot1, P1, M1, Z1, Rg_local, F1, GAMMA)
                    End If
                    ' Stores the heat rate computed for this junction on its heat exchanger
                    ' object.
                    HX.HeatRateSolver = Phex
                    HX = Nothing
                End If
            End If
        Next
        If SolverError <= SolverErrorEnum.NO_ERRORS Then Exit Sub
    End Sub

    ''' <summary>
    ''' Turns solver legs whose flow group lies in [FlowGroupTypeMin, FlowGroupTypeMax], plus
    ''' choke-dependent legs, into open legs. It then updates each open leg from known pressures or
    ''' from neighbouring closed legs until its end pressure and enthalpy stop changing. ChangeFlag
    ''' reports whether any leg was open.
    ''' </summary>
    Friend Sub ReCalcFlowGroups(FlowGroupTypeMin As SolverLegObject.leggroupEnum,
                                FlowGroupTypeMax As SolverLegObject.leggroupEnum,
                                ByRef ChangeFlag As Boolean)
        Dim FinishedFlag As Boolean
        ' Status is indexed by solver leg number 1..NumSolverLegObjs; element 0 is not used.
        Dim Status(NumSolverLegObjs) As Integer
        Dim JctIndex As Integer
        Dim LegIndex As Integer
        Dim LegAtJctIndex As Integer
        Dim NextLegByJct As Integer
        Dim PipeNum As Integer
        Dim Press_err1 As Single
        ' Relative tolerance applied to both the pressure change and the enthalpy change before a
        ' leg is marked closed.
        Dim ErrTol1 As Single = 0.0001!
        Dim SolverLeg As SolverLegObject
        Dim PipeEnd As Integer
        Dim OtherEnd As Integer
        Dim EndOfLegIndex As Integer
        Dim KnownPressureFlag As Boolean
        Dim KnownFlowLeg As Integer
        Dim PressAtKnownFlowLeg As Single
        Dim EnthalpyAtKnownFlowLeg As Single
        Dim CallCounter As Integer
        Dim EnthalpyErr As Single

        ' With error trapping on in executable mode, run-time errors in this routine continue at
        ' the next statement instead of propagating.
        If EXE_Mode And ErrorTrap Then On Error Resume Next

        'this subroutine changes econ flow groups to flow groups
        'that are recognized by the solver

        Const MaxLoopTime As Integer = 1000

        ChangeFlag = False

        For LegIndex = 1 To NumSolverLegObjs
            SolverLeg = SolverLegObj(LegIndex)
            ' Open means a leg type from legClosed_Pressure up to (not including) legtypeClosed
            ' with a flow group in range, or any choke-dependent leg. Open legs are the ones this
            ' routine must resolve.
            If (SolverLeg.LegType < SolverLegObject.legtypeEnum.legtypeClosed And (SolverLeg.LegType >= SolverLegObject.legtypeEnum.legClosed_Pressure And (SolverLeg.FlowGroup >= FlowGroupTypeMin And SolverLeg.FlowGroup <= FlowGroupTypeMax))) Or
               (SolverLeg.ChokeStatus = ChokeParams.CHOKE_DEPENDENT) Then
                ChangeFlag = True
                Status(LegIndex) = SolverLegObject.statusEnum.statusOpen
            Else
                ' Legs above the group range or of type legtypeClosed become Unknown, which the
                ' neighbour search never treats as a source. All remaining legs count as Closed
                ' and can act as known neighbours.
                If SolverLeg.FlowGroup > FlowGroupTypeMax Or SolverLeg.LegType = SolverLegObject.legtypeEnum.legtypeClosed Then 'Unknown legs could be real leg search
                    Status(LegIndex) = SolverLegObject.statusEnum.statusUnknown
                Else
                    Status(LegIndex) = SolverLegObject.statusEnum.statusClosed
                End If
            End If
            SolverLeg = Nothing
        Next

        ' With no open leg there is nothing to resolve, and ChangeFlag stays False.
        If CBool(ChangeFlag) = False Then Exit Sub

        ' Seeded True only to enter the loop; each pass clears it and any leg update sets it
        ' again.
        FinishedFlag = True
        CallCounter = 0

        'Loop until all these legs have been encountered
        ' (should be good to NumSolverLegObjs times)
        Do While FinishedFlag
            CallCounter = CallCounter + 1
            ' Past 1000 passes the iteration error code is recorded; the passes continue until the
            ' FatalSolverErrorExists checks below end the routine.
            If CallCounter > MaxLoopTime Then
                SolverError = SolverErrorEnum.RECALC_FLOWGROUPS_ITERATION_ERROR
            End If

            FinishedFlag = False

            For LegIndex = 1 To NumSolverLegObjs
                SolverLeg = SolverLegObj(LegIndex)
                ' Only real or choke-dependent legs still marked Open are processed. Each of their
                ' two ends is tried in turn until the leg closes.
                If ((SolverLeg.LegType >= SolverLegObject.legtypeEnum.legClosed_Pressure) Or SolverLeg.ChokeStatus = ChokeParams.CHOKE_DEPENDENT) And Status(LegIndex) = SolverLegObject.statusEnum.statusOpen Then 'If leg is real and not dependent on another leg
                    For EndOfLegIndex = 1 To 2
                        JctIndex = SolverLeg.JctIndexAtEndPoint(EndOfLegIndex)
                        KnownPressureFlag = True
                        ' Direct case: this end has a known pressure, so the leg is updated from
                        ' the junction at its opposite end.
                        If IsKnownPressureAtEndOfLeg(LegIndex, EndOfLegIndex) And Not LegClosedByInternalJct(LegIndex) Then
                            ' End 1 known means the opposite end is reached through the leg's last
                            ' pipe, and end 2 known means through its first pipe.
                            If EndOfLegIndex = 1 Then
                                OtherEnd = 2
                                PipeNum = SolverLeg.LastPipeIndex(False)
                            Else
                                OtherEnd = 1
                                PipeNum = SolverLeg.PipeIndex(1)
                            End If

                            ' OtherEnd changes here from an end number (1 or 2) to the junction
                            ' index at that end.
                            OtherEnd = SolverLeg.JctIndexAtEndPoint(OtherEnd)
                            PipeEnd = FindPipeEndpoint(PipeNum, OtherEnd)

                            'Store pressure and enthalpy of known flow leg
                            PressAtKnownFlowLeg = PipeObj(PipeNum).OutputPressureStag(PipeEnd)
                            EnthalpyAtKnownFlowLeg = PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd)

                            ' Pressure and enthalpy at the opposite pipe end were recorded just
                            ' before this call, so the change made by UpdateLegWithKnownFlow can
                            ' be measured below.
                            UpdateLegWithKnownFlow(LegIndex, 0, OtherEnd)
                            FinishedFlag = True

                            ' The change is taken relative to the new pressure: 100 before and
                            ' 100.005 after gives about 5E-5, under the 1E-4 tolerance.
                            Press_err1 = (PipeObj(PipeNum).OutputPressureStag(PipeEnd) - PressAtKnownFlowLeg) / PipeObj(PipeNum).OutputPressureStag(PipeEnd)
                            ' A NaN pressure change (for example 0/0 when the new pressure is
                            ' zero) leaves the leg open and clears FinishedFlag for the pass up to
                            ' this point.
                            If Single.IsNaN(Press_err1) Then
                                FinishedFlag = False
                                Exit For
                            End If

                            ' A zero new enthalpy cannot serve as a divisor. The error is then 0
                            ' if the old enthalpy was also zero and 1 (full mismatch) otherwise.
                            If PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) <> 0.0# Then
                                EnthalpyErr = (PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) - EnthalpyAtKnownFlowLeg) / PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd)
                            Else
                                If PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) = 0.0# And EnthalpyAtKnownFlowLeg = 0.0# Then
                                    EnthalpyErr = 0.0#
                                Else
                                    'I am setting the error to 100% (the largest it can be) when there
                                    'is a difference but we can't figure out a percentage to calculate
                                    EnthalpyErr = 1.0#
                                End If
                            End If
                            'I am setting enthalpy error to zero if EnthalpyMatchLogic is disabled to make
                            '  the known flow check clearer
                            If SolutionData.DisableEnthalpyMatchLogic Then EnthalpyErr = 0.0#

                            ' The leg closes only when both relative changes are within tolerance
                            ' and the pressure at the update end is a known pressure.
                            If Math.Abs(Press_err1) < ErrTol1 And Math.Abs(EnthalpyErr) < ErrTol1 And KnownPressureFlag Then Status(LegIndex) = SolverLegObject.statusEnum.statusClosed
                            Exit For
                        End If

                        ' Otherwise look for a closed leg, other than this one, at the junction on
                        ' this end. Its solution lets this leg be updated, and only the first such
                        ' leg found is used.
                        For NextLegByJct = 1 To JctObj(JctIndex).NumLegsAtJct

                            LegAtJctIndex = JctObj(JctIndex).LegsAtJct(NextLegByJct)

                            If (Status(LegAtJctIndex) = SolverLegObject.statusEnum.statusClosed) And (LegAtJctIndex <> LegIndex) Then 'If leg is closed and not the real leg we first found
                                ' A non-negative FlowLeg marks a normal leg. For it, the update is
                                ' made at the end opposite the known-pressure end, and control
                                ' junctions can redirect it.
                                If SolverLeg.FlowLeg >= 0 Then 'if not oscillating leg
                                    ' The update junction is the end opposite the known pressure:
                                    ' end 1 examined with end 2 pressure known updates at end 1
                                    ' through the first pipe.
                                    If EndOfLegIndex = 1 And IsKnownPressureAtEndOfLeg(LegIndex, 2) Then
                                        KnownFlowLeg = 1
                                        PipeNum = SolverLeg.PipeIndex(1)
                                    ElseIf EndOfLegIndex = 2 And IsKnownPressureAtEndOfLeg(LegIndex, 1) Then
                                        KnownFlowLeg = 2
                                        PipeNum = SolverLeg.LastPipeIndex(False)
                                    Else
                                        OtherEnd = EndOfLegIndex

                                        ' Flow-controlling or pressure-controlling junctions
                                        ' redirect the update. FCV, flow-pump or pump-curve-limit
                                        ' junctions go to the opposite end; PRV and
                                        ' discharge-pressure pumps go to end 1 when they are the
                                        ' leg's last junction; PSV and suction-pressure pumps go
                                        ' to end 2 when they are its first; an internal closure
                                        ' goes away from this junction. Each clears
                                        ' KnownPressureFlag, so these updates alone never close
                                        ' the leg.
                                        If JctIsFCV(JctIndex) Or JctIsFlowPump(JctIndex) Or PumpCtrlState(JctIndex) = ControlPumpState.PumpCurveLimitFound Then
                                            OtherEnd = OtherEndPoint(EndOfLegIndex)
                                            KnownPressureFlag = False
                                        ElseIf JctIsPRV(JctIndex) And SolverLeg.LastJctIndex = JctIndex Then
                                            OtherEnd = 1
                                            KnownPressureFlag = False
                                        ElseIf JctIsPSV(JctIndex) And SolverLeg.FirstJctIndex = JctIndex Then
                                            OtherEnd = 2
                                            KnownPressureFlag = False
                                        ElseIf JctIsControlDischargePressurePump(JctIndex) And SolverLeg.LastJctIndex = JctIndex Then
                                            OtherEnd = 1
                                            KnownPressureFlag = False
                                        ElseIf JctIsControlSuctionPressurePump(JctIndex) And SolverLeg.FirstJctIndex = JctIndex Then
                                            OtherEnd = 2
                                            KnownPressureFlag = False
                                        ElseIf LegClosedByInternalJct(LegIndex) Then
                                            If SolverLeg.FirstJctIndex = JctIndex Then
                                                OtherEnd = 2
                                            Else
                                                OtherEnd = 1
                                            End If

                                            KnownPressureFlag = False
                                        End If

                                        ' OtherEnd = 1 means the update is made at end 2 through
                                        ' the last pipe. Any other value updates at end 1 through
                                        ' the first pipe.
                                        If OtherEnd = 1 Then
                                            KnownFlowLeg = 2
                                            PipeNum = SolverLeg.LastPipeIndex(False)
                                        Else
                                            KnownFlowLeg = 1
                                            PipeNum = SolverLeg.PipeIndex(1)
                                        End If
                                    End If

                                    ' KnownFlowLeg gives which end of the leg is updated, and
                                    ' OtherEnd becomes that end's junction index.
                                    OtherEnd = SolverLeg.JctIndexAtEndPoint(KnownFlowLeg)
                                    PipeEnd = FindPipeEndpoint(PipeNum, OtherEnd)

                                    'Store pressure and enthalpy of known flow leg
                                    PressAtKnownFlowLeg = PipeObj(PipeNum).OutputPressureStag(PipeEnd)
                                    EnthalpyAtKnownFlowLeg = PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd)


                                    UpdateLegWithKnownFlow(LegIndex, 0, OtherEnd)
                                Else 'Oscillating Leg  (FlowLeg value < 0 )
                                    ' For an oscillating leg the mapping is reversed: a known
                                    ' pressure at the examined end moves the update to the other
                                    ' end. PRV and PSV junctions update at their own end, and
                                    ' otherwise the update goes to the end away from this
                                    ' junction.
                                    If EndOfLegIndex = 1 And IsKnownPressureAtEndOfLeg(LegIndex, 1) Then
                                        KnownFlowLeg = 2
                                        PipeNum = SolverLeg.LastPipeIndex(False)
                                        OtherEnd = SolverLeg.JctIndexAtEndPoint(KnownFlowLeg)
                                    ElseIf EndOfLegIndex = 2 And IsKnownPressureAtEndOfLeg(LegIndex, 2) Then
                                        KnownFlowLeg = 1
                                        PipeNum = SolverLeg.PipeIndex(1)
                                        OtherEnd = SolverLeg.JctIndexAtEndPoint(KnownFlowLeg)
                                    ElseIf JctIsPRV(JctIndex) And SolverLeg.LastJctIndex = JctIndex Then
                                        KnownPressureFlag = False
                                        OtherEnd = SolverLeg.LastJctIndex
                                        PipeNum = SolverLeg.PipeIndex(SolverLeg.NumPipes)
                                    ElseIf JctIsPSV(JctIndex) And SolverLeg.FirstJctIndex = JctIndex Then
                                        KnownPressureFlag = False
                                        OtherEnd = SolverLeg.FirstJctIndex
                                        PipeNum = SolverLeg.PipeIndex(1)
                                    Else
                                        '1/2 pressure BCs with potentially a flow balanced exit
                                        If SolverLeg.FirstJctIndex = JctIndex Then 'We chose the Last pipe end
                                            ' The update is made at the end opposite the junction
                                            ' that supplied the closed neighbour.
                                            KnownFlowLeg = 2
                                            PipeNum = SolverLeg.LastPipeIndex(False)
                                            OtherEnd = SolverLeg.JctIndexAtEndPoint(KnownFlowLeg)
                                        Else
                                            KnownFlowLeg = 1
                                            PipeNum = SolverLeg.PipeIndex(1)
                                            OtherEnd = SolverLeg.JctIndexAtEndPoint(KnownFlowLeg)
                                        End If

                                    End If


                                    PipeEnd = FindPipeEndpoint(PipeNum, OtherEnd)

                                    'Store pressure and enthalpy of known flow leg
                                    PressAtKnownFlowLeg = PipeObj(PipeNum).OutputPressureStag(PipeEnd)
                                    EnthalpyAtKnownFlowLeg = PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd)

                                    UpdateLegWithKnownFlow(LegIndex, 0, OtherEnd)
                                End If

                                If FatalSolverErrorExists() Then Exit Sub

                                FinishedFlag = True
                                ' If the update junction has only one open leg, nothing else there
                                ' can change its state, so both errors are taken as zero. The leg
                                ' then closes whenever KnownPressureFlag is still True.
                                If JctObj(OtherEnd).NumOpenLegsAtJct = 1 Then
                                    Press_err1 = 0.0#
                                    EnthalpyErr = 0.0#
                                Else
                                    Press_err1 = (PipeObj(PipeNum).OutputPressureStag(PipeEnd) - PressAtKnownFlowLeg) / PipeObj(PipeNum).OutputPressureStag(PipeEnd)
                                    If PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) <> 0.0# Then
                                        EnthalpyErr = (PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) - EnthalpyAtKnownFlowLeg) / PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd)
                                    Else
                                        If PipeObj(PipeNum).OutputEnthalpyStag(PipeEnd) = 0.0# And EnthalpyAtKnownFlowLeg = 0.0# Then
                                            EnthalpyErr = 0.0#
                                        Else
                                            'I am setting the error to 100% (the largest it can be) when there
                                            'is a difference but we can't figure out a percentage to calculate
                                            EnthalpyErr = 1.0#
                                        End If
                                    End If
                                End If
                                If SolutionData.DisableEnthalpyMatchLogic Then EnthalpyErr = 0.0#

                                If Math.Abs(Press_err1) < ErrTol1 And Math.Abs(EnthalpyErr) < ErrTol1 And KnownPressureFlag Then Status(LegIndex) = SolverLegObject.statusEnum.statusClosed
                                ' Only the first closed neighbour at this junction is used in each
                                ' pass.
                                Exit For
                            End If
                        Next NextLegByJct
                        If FatalSolverErrorExists() Then Exit Sub

                        ' Once closed, the leg's second end is not examined.
                        If Status(LegIndex) = SolverLegObject.statusEnum.statusClosed Then Exit For
                    Next EndOfLegIndex
                End If

                If FatalSolverErrorExists() Then Exit Sub

                SolverLeg = Nothing
            Next LegIndex
            ' Called once per pass so the timer is refreshed and an escape key press can be
            ' checked between passes.
            UpdateTimer() 'Call to update timer & allow check for escape key
        Loop

        ' A model with a single solver leg always reports no change, even when that leg was open.
        If NumSolverLegObjs = 1 Then
            'If there is only one solver leg object - no change
            ChangeFlag = False
        End If
        'Call to updateChempak if it is used
        If SolutionData.ConcentrationBalance Then UpdateDynamicMixtureFlags()
    End Sub

    ''' <summary>
    ''' Returns True when the concentration of any pure fluid in the given pipe or junction has
    ''' changed by more than a relative 1E-5 since the last call. OldConcentration is updated to the
    ''' new values for every fluid on each call, so the next call compares against these.
    ''' </summary>
    Friend Function ReinitializeChempak(ByRef Index As Integer, ByRef ObjType As ComponentData.objtypesEnum) As Boolean
        '*****************************************************
        '*  SUBPROGRAM TO PERFORM CHECK ON ELEMENTALS TO SEE  *
        '*  IF FLUID PROPERTIES SHOULD BE REINITIALIZED.     *
        '*****************************************************
        Dim ConcentrationChange As Single
        Const ChempakTolerance As Single = 0.00001!
        Dim Conc_Old As Double
        Dim Conc_New As Double
        Dim L As Integer
        ' Concentrations below 1E-10 are treated as zero, so the relative change is not taken
        ' against a vanishing divisor.
        Const MinConcTolerance As Double = 0.0000000001R
        'If more than 2*pure fluids are used then always update every call unused fluid concentrations get reset to 0
        If UpdateChempakEveryCall Then Return True

        ReinitializeChempak = False
        For L = 1 To NumberOfPureFluids

            If ObjType = ComponentData.objtypesEnum.objtypePipe Then
                Conc_New = PipeObj(Index).OutputConc(L)
            Else 'JctType is assumed
                Conc_New = JctObj(Index).OutputConc(L)
            End If

            Conc_Old = OldConcentration(L)

            ' A new concentration of effectively zero counts as a change equal to the old
            ' concentration, unless the old one was also effectively zero.
            If Conc_New < MinConcTolerance Then
                If Conc_Old < MinConcTolerance Then
                    ConcentrationChange = 0.0!
                Else
                    ConcentrationChange = CSng(Math.Abs(Conc_Old))
                End If
            Else
                If Conc_New > 0.0# Then
                    ' Relative to the new value: an old value of 0.5 and a new value of 0.50001
                    ' give about 2E-5, above the 1E-5 tolerance.
                    ConcentrationChange = CSng(Math.Abs((Conc_New - Conc_Old) / Conc_New))
                Else
                    ConcentrationChange = CSng(Math.Abs(Conc_Old))
                End If
            End If

            If ConcentrationChange > ChempakTolerance Then
                ReinitializeChempak = True
            End If

            ' Updated even after a change has been detected, so every fluid's baseline tracks the
            ' latest values.
            OldConcentration(L) = Conc_New
        Next
    End Function

    '****************************************************************************
    '*  SUBPROGRAM TO CALCULATE THE MACH NUMBER OF A RESTRICTION JUNCTION       *
    '*  GIVEN MULTIPLE FLOW PATHS THROUGH THE JUNCTION                          *
    '*  SAE TECHNICAL PAPER 2004-01-3396                                        *
    '*  'AN IMPROVED AIR FLOW AS A PARALLEL CHOKED JUNCTION                     *
    '*  MODEL FOR SYSTEM SIMULATION'                                            *
    '* A SIGNIFICANT PROBLEM IN MACH N JCT CALCULATIONS WAS THE                 *
    '* LOSS TERM GIVEN AS UPSTREAM VELOCITY SQUARED PLUS A COEFF*U^2           *
    '* ISSUE IS U (INLETVELOCITY) IS NO UNIQUE FLOW TRANSLATES TO PLUS/MNUS     *
    '* DIFF DELTA V THIS IS THE ROOT OF FLUCTUATIONS WHERE THE TRUE             *
    '* STAG PRESS BECOMES LARGE VIS TRANSITIONS                                 *
    '* NOW THE ISSUE IS DOWNSTREAM PRESSURE WITH FIXED DISCHARGE COEFF          *
    '****************************************************************************
    Friend Function RestrictionMachNumber(ByVal JctIndex As Integer, ByRef Z_inlet As Double) As Double
        Dim UpPipe As Integer   'Used for choke status
        Dim OddEnd As Integer
        Dim CdASolver As Single
        Dim Po_out As Double
        Dim To_out As Double
        Dim Mdot As Double
        Dim RgOddEnd As Double
        Dim GammaOddEnd As Double

        Dim Dummy1 As Integer       '|
        Dim Dummy2 As Integer       '+---- Dummy arguments for the call to GetUpDownPipesBasedOnFlow

        ' Mass-balance-only junctions and junctions closed by something return the special output
        ' flag instead of a Mach number, and Z_inlet is left unchanged.
        If (JctObj(JctIndex).SpecialConditionSolver = SpecialJctType.SJ_MASS_BAL_ONLY) _
               Or Not (String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy)) Then
            Return GetSpecialOutputFlags(3, False)
        End If

        'MACH N JUNCTIONS ONLY ARE DESIGNED TO SUPPORT 2 LEGS
        '   WHERE FIRST LEG IS INLET AND 2ND LEG IS EXIT
        '   WITH AN INTERNAL LEG CAN THEN RE-ALIGN TO ALLOW 3RD LEG(GAS TURBINE BLEED APPLICATION)
        '   3 OR MORE LEGS NOT SUPPORTED-- IF NEED TO SUPPORT USE JUNCTION TYPE 15-- FLOW SPLITTING HEAT EXCHANGER
        If JctObj(JctIndex).NumberOfPipes > 2 Then
            ' Only one- or two-pipe junctions are handled; larger ones return the special flag.
            Return GetSpecialOutputFlags(3, False)
        End If

        ' *******Find Thermodynamic Properties - Get Conditions at the Throat********
        If SystemData.DatabaseSource = 2 Then
            ' Fluid property sources 2 and 6 need the junction's concentrations or reference
            ' conditions set before the throat state is evaluated.
            AFTSetConcentrations(NumberOfPureFluids, JctIndex, ComponentData.objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
        ElseIf SystemData.DatabaseSource = 6 Then  'FOR NON CONSTANT COMPOSITION JUNCTIONS WITHOUT VARIABLE FLUID COMPOSITION
            UpdateSTPConditions(JctIndex, ComponentData.objtypesEnum.objtypeJct)
        End If

        'GET UPSTREAM AND DOWNSTREAM PIPE INFORMATION
        JctObj(JctIndex).GetUpDownPipesBasedOnFlow(UpPipe, OddEnd, Dummy1, Dummy2)

        ' No upstream pipe by flow direction means no throat flow, so the special flag is
        ' returned.
        If UpPipe = 0 Then
            Return GetSpecialOutputFlags(3, False)
        End If

        CdASolver = JctObj(JctIndex).CdASolver(True)

        'If specified CdA is not altered depending on choke status
        If (OddEnd <> 1) And (CdASolver > 0) Then
            ' When the upstream pipe is choked and its junction end is not end 1, the effective
            ' area is replaced by the sonic area from FindSonicAreaForOutput.
            If PipeObj(UpPipe).ChokeStatus = ChokeParams.CHOKED_REGULAR Then
                CdASolver = FindSonicAreaForOutput(JctIndex, -1.0E+30!)
            End If
        End If

        ' Z_inlet is returned through ByRef from the upstream pipe's end, even when the passage
        ' turns out to be closed below.
        Z_inlet = PipeObj(UpPipe).OutputZ(OddEnd)

        ' *******Find Mach Number at Throat************************
        If (JctObj(JctIndex).NumberOfPipes > 2) Then
            Return GetSpecialOutputFlags(3, False)
        ElseIf CdASolver <= 0.0# Then 'ZERO AREA (PASSAGE CLOSED)
            Return GetSpecialOutputFlags(3, False)
        Else
            With PipeObj(UpPipe)
                Po_out = .OutputPressureStag(OddEnd)
                To_out = .OutputTemperatureStag(OddEnd)

                ' Junctions with their own equation number take their flow as the negated net flow
                ' into the junction; other junctions use the upstream pipe's flow.
                If JctObj(JctIndex).JctEqnNumber > 0 Then
                    Mdot = -NetFlowIntoJunction(JctIndex, 1)
                Else
                    Mdot = .OutputFlowPipe
                End If

                ' F_Trans combines upstream stagnation pressure and temperature, flow and CdA into
                ' one flow function, and M_Trans finds the Mach number matching it, using the
                ' upstream end's Z, gamma and Rg.
                RgOddEnd = .OutputRg(OddEnd)
                GammaOddEnd = .OutputGamma(OddEnd)

                'Call Minimizer to find Mach Number
                RestrictionMachNumber = M_Trans(F_Trans(Po_out, To_out, Mdot, CdASolver),
                                                                     Z_inlet, GammaOddEnd, RgOddEnd)
            End With
        End If
    End Function

    ''' <summary>
    ''' For solution methods 6 and 7 only, fills the interior stations of every flowing pipe from
    ''' its inlet station 0. The pipe's combined fL/D is spread along its length and Fanno-type
    ''' (adiabatic) or isothermal relations are applied at each station.
    ''' </summary>
    Friend Sub CalcInternalResultsForSimpliedMethods()
        'Only calcuates internal results for pipes when simplied methods are selected
        Dim J As Integer
        Dim fki As Single
        Dim FLocal As Single
        Dim Mach_old As Double
        Dim Mach As Double
        Dim Po_old As Double
        Dim To_old As Double
        Dim T_old As Double
        Dim P_old As Double
        Dim Po As Double
        Dim To_ As Double
        Dim T As Double
        Dim P As Double
        Dim h_old As Double
        Dim h As Double
        Dim G As Double
        Dim F As Double
        Dim Gamma As Double
        Dim Z As Double
        Dim LocationNumber As Integer
        Dim MassFlow As Double
        Dim X As Double
        Dim Hs As Double
        Dim Vsonic As Double
        Dim MachFlag As Boolean

        If Not (ComponentData.SolutionData.SolutionMethod = 6 Or ComponentData.SolutionData.SolutionMethod = 7) Then Exit Sub            'CONSTANT AREA SOLVERS ONLY

        For J = 1 To MaxPipeIndex
            With PipeObj(J)
                MassFlow = .OutputFlowPipe
                ' A pipe with no flow is reduced to a single section and no interior stations are
                ' written.
                If MassFlow = 0.0# Then            'PIPE IS UNOCCUPIED BY FLOW WITH MASS FLOW EQUAL ZERO
                    .NumCompSections = 1
                Else
                    ' A pipe still at one section is split into the configured number of sections
                    ' when XTSEnabled is set. A pipe left at one section writes no interior
                    ' stations.
                    If .NumCompSections = 1 AndAlso XTSEnabled Then .NumCompSections = ComponentData.SolutionData.NumInternalSectionsForSimpliedMethods
                    'FIND THE MACH NUMBER, F_FACTOR AT THE FULL PIPE IF CHOKE AT EXIT
                    With InternalPipeResults(J, 0)
                        FLocal = .F
                        P_old = .p
                        Po_old = .Po
                        T_old = .T
                        To_old = .T_o
                        Mach_old = .M
                        Gamma = .GAMMA
                        h_old = .Ho
                        Z = .Z
                        To_ = To_old
                        h = h_old
                        ' G is the inlet value of (gamma+1)/(2+(gamma-1)M^2). The station
                        ' temperature and pressure ratios below are built from the same expression
                        ' at the station Mach number divided by G.
                        G = (1 + Gamma) / (2 + (Gamma - 1) * Mach_old ^ 2)
                    End With
                    ' Combines the pipe friction factor with the K factor converted to a friction
                    ' length (K x D/L), so FLocal x X/D grows linearly from zero at the inlet to
                    ' the whole pipe's fL/D at the exit.
                    FLocal = f_factor(J, MassFlow, Re_Arrow(J, MassFlow, T_old, P_old, False, False, 0, 0, 0, 0), False, -1.0!, True, -1.0!) + GetPipeKFactor(J, -1.2201901E+20!) * .IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / .LengthTotalFeet            'Find Combined value fL/D for the entire pipe
                    'COMPUTE CONDITIONS IN N-1 INTERNAL LOCATIONS
                    For LocationNumber = 1 To .NumCompSections - 1            'HAVE 0,1,2..N.NC-2,NC-1 LOCATIONS NEED TO FILL NC LOCATIONS
                        ' Stations lie at equal fractions of the length: with 4 sections and a
                        ' length of 100, X = 25, 50 and 75.
                        X = LocationNumber / .NumCompSections * .LengthTotalFeet
                        fki = FLocal * X / .IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
                        If MassFlow = 0.0# Then            'Will remove this if work,as we should be screening these types out at global level
                            Po = Po_old
                            Mach = 0.0#
                            T = T_old
                        Else
                            Select Case ComponentData.SolutionData.SolutionMethod
                                Case 6
                                    ' Adiabatic case: Mach comes from the accumulated fL/D, T =
                                    ' T_old x F/G and P = P_old x (M_old/M) x sqrt(F/G). To_ and h
                                    ' keep their inlet values, as adiabatic flow keeps stagnation
                                    ' enthalpy.
                                    Mach = MachAdiabaticFromfL_D(Mach_old, 2, Gamma, fki, MachFlag, -1)
                                    F = (Gamma + 1) / (2 + (Gamma - 1) * Mach ^ 2)
                                    P = P_old * Mach_old / Mach * (F / G) ^ 0.5
                                    T = T_old * F / G
                                Case 7
                                    ' Isothermal case: T stays at the inlet value and P = P_old x
                                    ' M_old/M. Stagnation temperature and enthalpy are then
                                    ' rebuilt from the static state and the velocity (Mach times
                                    ' sonic speed).
                                    Mach = MachIsothermalFromfL_D(Mach_old, 2, Gamma, fki, MachFlag, -1, 1)
                                    T = T_old
                                    P = P_old * Mach_old / Mach
                                    To_ = TStag(J, T, P, Mach, Gamma, PipeObj(J).OutputRg(1), -1)
                                    Hs = H_From_T(T, P, J)
                                    Vsonic = a_sonic(J, T, P, Z, Gamma, PipeObj(J).OutputRg(1))
                                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                                    h = Hs + 0.5 * (Vsonic * Mach) ^ 2 / 25036.849038259825
                            End Select
                            ' Stagnation pressure at each station is computed from the new static
                            ' pressure, Mach number and stagnation temperature.
                            Po = PStag(J, P, Mach, Gamma, PipeObj(J).OutputRg(1), To_, T, -1.0!)
                        End If
                        ' Writes station LocationNumber at distance X. The friction value stored
                        ' is the whole-pipe FLocal, not the accumulated fki.
                        SaveInternalPipeResults(LocationNumber, X, J, MassFlow, Po, To_,
                                                h, Mach, T, P, Z, 0.0#, FLocal,
                                                0.0!, 0.0!, 0.0!)
                    Next LocationNumber
                End If
            End With
        Next J

    End Sub

End Module
