' Computes fluid state at junctions and pipe ends from the global PipeObj and JctObj arrays. It
' covers density, compressibility and enthalpy at junctions, saturation temperature, and
' length-weighted heat-transfer coefficients. Junction values are built from the pipe ends that
' touch the junction, found with FindPipeEndpoint, by either averaging over qualifying pipes or
' taking the first pipe. Property calls branch on SystemData.DatabaseSource, and some branches
' first push concentrations into the property backend. The mixture saturation path saves pipe
' concentrations, overwrites them with one pure species per pass, and then restores and reapplies
' them, so that order must be kept.
Imports CodeBase.ComponentData
Imports CodeBase.Fluid_Mod
Imports CodeBase.RootFinder_Mod
Imports CodeBase.Chempak
Imports System.Math
Imports CodeBase.Pipe_Mod
Imports CodeBase.Junction_Mod
Imports CodeBase.CommonRootFinders

Partial Module SOLVMOD2

    ''' <summary>
    ''' Averages three values over connected pipes that are unchoked and carry nonzero flow: the end
    ''' Mach number, stagnation pressure and stagnation temperature. It converts these to static
    ''' conditions and evaluates density there. zAvg holds the averaged Mach number, so two
    ''' qualifying pipes at Mach 0.2 and 0.4 give 0.3.
    ''' </summary>
    Friend Function GetRhoAtSprayJct(ByRef JctIndex As Integer) As Double
        Dim rho_dummy As Double, T_Spray As Double, Pstag As Double
        Dim PstagTemp As Double
        Dim pipe1 As Integer
        Dim MachP As Double, Machp_AVG As Double = 0.0#
        Dim numpipes_in_calc As Integer
        Dim GammaAvg As Double = 0.0#
        Dim PstagAvg As Double = 0.0#, TstagAvg As Double = 0.0#
        Dim R_Spray As Double
        Dim TempIndex As Integer
        Dim Tstag As Double, zAvg As Double

        With JctObj(JctIndex)
            numpipes_in_calc = 0
            For pipe1 = 1 To .NumberOfPipes
                'use average Mach values in pipes coming into the junction to find average Rho  at spray
                If PipeObj(.PipeIndex(pipe1)).ChokeStatus = ChokeParams.UNCHOKED And Abs(PipeObj(.PipeIndex(pipe1)).OutputFlowPipe) > 0.0# Then
                    TempIndex = FindPipeEndpoint(.PipeIndex(pipe1), JctIndex)
                    numpipes_in_calc = numpipes_in_calc + 1
                    MachP = PipeObj(.PipeIndex(pipe1)).OutputMachNumber(TempIndex)
                    ' A zero Mach at a flowing end becomes 0.01, so Machp_AVG stays positive and
                    ' the averaged branch below is taken even when every qualifying pipe reports
                    ' zero.
                    If MachP = 0.0# Then MachP = 0.01
                    Machp_AVG = Machp_AVG + MachP
                    PstagAvg = PstagAvg + PipeObj(.PipeIndex(pipe1)).OutputPressureStag(TempIndex)
                    TstagAvg = TstagAvg + PipeObj(.PipeIndex(pipe1)).OutputTemperatureStag(TempIndex)
                End If
            Next
            If Machp_AVG > 0.0# And numpipes_in_calc > 0 Then
                zAvg = Machp_AVG / numpipes_in_calc
                Pstag = PstagAvg / numpipes_in_calc
                Tstag = TstagAvg / numpipes_in_calc
            Else
                ' Fallback when no pipe qualifies: use the first connected pipe's end stagnation
                ' values and pass a Mach number of zero.
                zAvg = 0.0#
                TempIndex = FindPipeEndpoint(.PipeIndex(1), JctIndex)
                Pstag = PipeObj(.PipeIndex(1)).OutputPressureStag(TempIndex)
                Tstag = PipeObj(.PipeIndex(1)).OutputTemperatureStag(TempIndex)
            End If
            ' Gamma comes from GetGammaAtSprayJct and the gas constant from the junction output,
            ' while GetPandTStatic below runs with the first pipe's index for every junction.
            GammaAvg = GetGammaAtSprayJct(JctIndex)
            R_Spray = .OutputRg

            'For now, use average gamma based on average conditions in pipes
            GetPandTStatic(.PipeIndex(1), Pstag, Tstag, zAvg, GammaAvg, R_Spray, PstagTemp, T_Spray, -1)

            ' PstagTemp and T_Spray hold the outputs of GetPandTStatic. Density is evaluated only
            ' when the junction has a fluid composition or the database source is neither 6 nor 7;
            ' otherwise 0.1 is returned as a placeholder.
            If Not (JctObj(JctIndex).FluidComposition Is Nothing) OrElse Not (SystemData.DatabaseSource = 6 Or SystemData.DatabaseSource = 7) Then

                If T_Spray > 0.0# And PstagTemp > 0.0# Then
                    ' A single-pipe junction takes properties through that pipe's index, while
                    ' multi-pipe junctions pass the negated junction index, the same sign
                    ' convention H_From_T uses to select a junction.
                    If JctObj(JctIndex).NumberOfPipes = 1 Then
                        rho_dummy = rho(.PipeIndex(1), PstagTemp, T_Spray, R_Spray, -1)
                    ElseIf T_Spray > 0.0# And PstagTemp > 0.0# Then
                        rho_dummy = rho(-JctIndex, PstagTemp, T_Spray, R_Spray, -1)
                    End If
                    ' On a steam-calculation error, whatever rho produced is returned at once.
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Return rho_dummy
                Else
                    ' Nonpositive static temperature or pressure yields the 0.1 placeholder.
                    rho_dummy = 0.1
                End If
            Else
                rho_dummy = 0.1
            End If
        End With

        Return rho_dummy
    End Function

    ''' <summary>
    ''' Arithmetic mean of the static density at this junction's end of every unchoked pipe,
    ''' whatever its flow. For example, 2.0 and 4.0 average to 3.0. It returns 0 when no pipe is
    ''' unchoked or the summed density is not positive.
    ''' </summary>
    Private Function GetRhoAverageAtJct(ByRef JctIndex As Integer) As Double
        Dim rho_dummy As Double
        Dim pipe1 As Integer
        Dim rho_avg As Double = 0.0#
        Dim numpipes_in_calc As Integer
        Dim TempIndex As Integer
        With JctObj(JctIndex)
            numpipes_in_calc = 0
            For pipe1 = 1 To .NumberOfPipes
                If PipeObj(.PipeIndex(pipe1)).ChokeStatus = ChokeParams.UNCHOKED Then
                    TempIndex = FindPipeEndpoint(.PipeIndex(pipe1), JctIndex)
                    numpipes_in_calc = numpipes_in_calc + 1
                    rho_dummy = DensityStaticInPipe(.PipeIndex(pipe1), TempIndex, -1.0E+20)
                    rho_avg = rho_avg + rho_dummy
                End If
            Next pipe1
            If rho_avg > 0.0# And numpipes_in_calc > 0 Then
                GetRhoAverageAtJct = rho_avg / numpipes_in_calc
            Else
                GetRhoAverageAtJct = 0.0#
            End If
        End With
    End Function

    ''' <summary>
    ''' Saturation temperature at one pipe end, chosen by database source. Partial_Pressure is an
    ''' output written only in the source 2 and 6 branch, and only where a species is handled. Other
    ''' paths leave the caller's value untouched.
    ''' </summary>
    Friend Function GetSaturationTemperature(ByRef PipeIndex As Integer, ByRef PureFluidNumber As Integer, ByRef EndPoint As Integer, ByRef Partial_Pressure As Double) As Single
        Dim Pstat As Double
        Dim temp_conc As Integer
        Dim i As Integer, j As Integer

        ' Steam path: the end static pressure is clamped by PressureLimit and passed to
        ' SteamCalcProp as saturated vapor. A nonpositive result is replaced by special output
        ' flag 4.
        If SystemData.DatabaseSource = 4 Then
            Pstat = PipeObj(PipeIndex).OutputPressureStatic(EndPoint)
            Pstat = PressureLimit(Pstat)
            GetSaturationTemperature = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcSaturatedVapor, stmcalcPropEnum.stmcalcTemperature, Pstat, 0.0#)
            If GetSaturationTemperature <= 0.0# Then
                GetSaturationTemperature = GetSpecialOutputFlags(4, False)
            End If
        ElseIf SystemData.DatabaseSource = 1 Then
            ' Project-fluid path: the clamped static pressure is inverted through the
            ' vapor-pressure curve by GetSaturationTemperatureAFTFluid.
            Pstat = PipeObj(PipeIndex).OutputPressureStatic(EndPoint)
            Pstat = PressureLimit(Pstat)
            GetSaturationTemperature = GetSaturationTemperatureAFTFluid(Pstat)
        ElseIf SystemData.DatabaseSource <> 2 And SystemData.DatabaseSource <> 6 Then
            ' Every source other than 1, 2, 4 and 6 returns special output flag 3 without
            ' computing anything.
            Return GetSpecialOutputFlags(3, False)
        Else
            '****************  Refprop and Chempak  ********************
            If PureFluidNumber > 0 AndAlso PipeObj(PipeIndex).OutputConc(PureFluidNumber) > 0.0# Then
                ' A positive species that is present in the pipe is served from cached per-end
                ' lists with no property call. Endpoint 1 reads the In lists and any other
                ' endpoint reads the Out lists.
                If EndPoint = 1 Then
                    GetSaturationTemperature = PipeObj(PipeIndex).TSatInList.Item(PureFluidNumber)
                    Partial_Pressure = PipeObj(PipeIndex).PartPressInList.Item(PureFluidNumber)
                Else
                    GetSaturationTemperature = PipeObj(PipeIndex).TSatOutList.Item(PureFluidNumber)
                    Partial_Pressure = PipeObj(PipeIndex).PartPressOutList.Item(PureFluidNumber)
                End If
            ElseIf PureFluidNumber = 0 Then
                ' The maximum starts at -1, so an empty cached list returns -1.
                GetSaturationTemperature = -1.0#
                'Set pure fluid number = 0  to find the max saturation temp over all the species in the pipe.
                If EndPoint = 1 Then
                    For Each item In PipeObj(PipeIndex).TSatInList
                        GetSaturationTemperature = Maximum(GetSaturationTemperature, item.Value)
                    Next item
                Else
                    For Each item In PipeObj(PipeIndex).TSatOutList
                        GetSaturationTemperature = Maximum(GetSaturationTemperature, item.Value)
                    Next item
                End If
            Else
                'Get saturation temperature for each component of mixture, and report property value for largest one
                'find T sat and return highest value
                PipeObj(PipeIndex).SaveRestoreConcentrations(saverestoreEnum.dataSave)  'back up concentrations
                ' Reached for a nonzero PureFluidNumber not served from the cache, so the loop
                ' below runs for that one species only. The save above and the restore after the
                ' loop must bracket it, because SetPurePipeConcentration overwrites the pipe
                ' concentrations.
                GetSaturationTemperature = 0.0#
                For j = 1 To NumberOfPureFluids
                    MassFractionHolder(j) = PipeObj(PipeIndex).OutputConc(j)
                Next j
                ' Fills MoleFractionHolder, whose entry for the species scales the static pressure
                ' into a partial pressure below.
                SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                For i = If(PureFluidNumber = 0, 1, PureFluidNumber) To If(PureFluidNumber = 0, NumberOfPureFluids, PureFluidNumber)
                    With PipeObj(PipeIndex)
                        If MassFractionHolder(i) > 0.0# Then
                            SetPurePipeConcentration(PipeIndex, i)
                            Pstat = PStatic(PipeIndex, .OutputPressureStag(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), .OutputRg(EndPoint), .OutputTemperatureStag(EndPoint), .OutputTemperatureStatic(EndPoint), -1)
                            ' Partial pressure is the static pressure times the species mole
                            ' fraction, so 100 with a mole fraction of 0.25 gives 25.
                            Partial_Pressure = Pstat * MoleFractionHolder(i)
                            ' With several pure fluids, the backend is reconfigured for the
                            ' temporary pure concentration before the saturation lookup.
                            If NumberOfPureFluids > 1 Then
                                If SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3 Then
                                    AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, True)
                                ElseIf SystemData.DatabaseSource = 6 Then
                                    UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
                                End If
                            End If
                            ' Saturation temperature is taken at the partial pressure rather than
                            ' the total pressure. The largest value is kept, starting from 0.
                            If SystemData.DatabaseSource = 6 Then
                                Dim fluidArray() As Double
                                RefProp.ConfigCompositionArray_SingleFLuid(PureFluidIR(i), fluidArray)
                                GetSaturationTemperature = Maximum(GetSaturationTemperature, RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.SaturationTemperature, Partial_Pressure, 0.0#, fluidArray, 1, False, False, ""))
                            Else
                                GetSaturationTemperature = Maximum(GetSaturationTemperature, AFTGetChempakPropertyPT(1, Partial_Pressure, 0.0#, -1, temp_conc, 0, True, 1))
                            End If
                        End If
                    End With
                Next
                ' Restoring and then reapplying concentrations ensures later property calls see
                ' the mixture again, not the last pure species.
                PipeObj(PipeIndex).SaveRestoreConcentrations(saverestoreEnum.dataRestore)  'restore original concentrations
                If NumberOfPureFluids > 1 Then AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, True)
            End If
        End If
    End Function

    ''' <summary>
    ''' Solves vapor pressure(T) = P for T with the Brent root finder, bracketed between the fluid's
    ''' minimum temperature and its critical temperature. The result is returned in deg. R.
    ''' </summary>
    Friend Function GetSaturationTemperatureAFTFluid(Pressure As Double) As Double
        'Find the saturation temperature of the project fluid from its vapor pressure data.

        Dim Tmin As Single, tmax As Single, Pmin As Double, Pmax As Double
        Dim Tc As Single
        Dim TLow As Single, THigh As Single
        Dim Brent As Brent, TNext As Double, PNext As Double
        Dim result As RootFinderErrorEnum

        ' Without units for vapor pressure or critical temperature, no conversion is possible, so
        ' flag 3 is returned.
        If Not UnitsExist(SystemData.ProjectFluid(1).VaporPressureUnits) Then
            Return GetSpecialOutputFlags(3, False)
        ElseIf Not UnitsExist(SystemData.ProjectFluid(1).TcUnits) Then
            Return GetSpecialOutputFlags(3, False)
        End If

        'Convert from psi to the fluid's vapor pressure units
        Dim PaVal As Double = Pressure * Convert_From_psid(SystemData.ProjectFluid(1).VaporPressureUnits)

        Tmin = SystemData.ProjectFluid(1).MinTemp
        tmax = SystemData.ProjectFluid(1).MaxTemp
        Tc = ConvertTemperature(SystemData.ProjectFluid(1).TC, SystemData.ProjectFluid(1).TcUnits, SystemData.ProjectFluid(1).TemperatureUnits)
        ' A minimum temperature above the critical temperature leaves no bracket, so flag 4 is
        ' returned.
        If Tmin > Tc Then
            Return GetSpecialOutputFlags(4, False)
        End If

        ' Get vapor pressure values for bounds
        TLow = Tmin
        ' The upper bound is the critical temperature converted to fluid temperature units, not
        ' MaxTemp.
        THigh = Tc
        Pmin = SystemData.ProjectFluid(1).GetVaporPressureValue(TLow)
        Pmax = SystemData.ProjectFluid(1).GetVaporPressureValue(THigh)

        ' A negative pressure, or one above the vapor pressure at the critical temperature, cannot
        ' be matched inside the bracket, so flag 4 is returned.
        If PaVal < 0.0# OrElse PaVal > Pmax Then
            Return GetSpecialOutputFlags(4, False)
        End If


        ' Set up Brent solver
        Brent = New Brent(0.5 * (TLow + THigh), 0.0#, 1.0E+10, 0.0#, Tc, 1000, 0.001, False, 5, 0.0#)
        ' Each pass evaluates the residual vapor pressure minus target. A lookup that throws is
        ' reported as an errored evaluation, so the solver can choose another point instead of
        ' aborting.
        Do
            ' Get next T estimate
            TNext = Brent.GetNextEvaluation(False)

            ' Save corresponding vapor pressure function value
            Try
                PNext = SystemData.ProjectFluid(1).GetVaporPressureValue(TNext)
                Brent.AddEvaluation(TNext, PNext - PaVal)
            Catch ex As Exception
                Brent.AddErroredEvaluation(TNext)
            End Try
        Loop Until Brent.IterationComplete(result)

        ' A non-converged search returns flag 3. Otherwise TNext, the last evaluated temperature,
        ' is converted from fluid temperature units to deg. R.
        If result <> RootFinderErrorEnum.NOERROR Then
            Return GetSpecialOutputFlags(3, False)
        Else
            Return ConvertTemperature(CSng(TNext), SystemData.ProjectFluid(1).TemperatureUnits, "deg. R")
        End If

    End Function

    ''' <summary>
    ''' Returns the compressibility Z at the first pipe whose positive flow has a sign different
    ''' from the sign of its signed index at this junction. If no pipe matches, it averages Z over
    ''' all pipes with positive flow; for example, 0.9 and 0.95 give 0.925.
    ''' </summary>
    Private Function GetZAtSprayJct(ByRef JctIndex As Integer) As Double
        Dim zAvg As Double = 0.0#
        Dim numpipes_in_calc As Integer
        Dim pipe1 As Integer
        Dim TempIndex As Integer

        With JctObj(JctIndex)
            ' -1 is a sentinel meaning no pipe matched yet; a matched zero Z becomes 1, so a match
            ' leaves it non-negative unless OutputZ itself is negative.
            zAvg = -1.0#
            For pipe1 = 1 To .NumberOfPipes
                If PipeObj(.PipeIndex(pipe1)).OutputFlowPipe > 0.0# Then
                    If Sign(.PipeIndexSigned(pipe1)) <> Sign(PipeObj(.PipeIndex(pipe1)).OutputFlowPipe) Then
                        TempIndex = FindPipeEndpoint(.PipeIndex(pipe1), JctIndex)
                        zAvg = PipeObj(.PipeIndex(pipe1)).OutputZ(TempIndex)
                        ' avoid divide by zero problems
                        If zAvg = 0.0# Then
                            zAvg = 1.0#
                        End If
                        Exit For
                    End If
                End If
            Next
            If zAvg < 0.0# Then
                numpipes_in_calc = 0
                zAvg = 0.0#
                For pipe1 = 1 To .NumberOfPipes
                    If PipeObj(.PipeIndex(pipe1)).OutputFlowPipe > 0.0# Then
                        TempIndex = FindPipeEndpoint(.PipeIndex(pipe1), JctIndex)
                        zAvg = zAvg + PipeObj(.PipeIndex(pipe1)).OutputZ(TempIndex)
                        numpipes_in_calc += 1
                    End If
                Next pipe1
                ' With no positively flowing pipe, the count is forced to 1 and the zero sum to 1,
                ' so the function returns 1 instead of dividing by zero.
                If numpipes_in_calc = 0 Then numpipes_in_calc = 1
                If zAvg = 0.0# Then zAvg = 1.0#
                GetZAtSprayJct = zAvg / numpipes_in_calc
            Else
                GetZAtSprayJct = zAvg
            End If
        End With
    End Function
    ''' <summary>
    ''' Enthalpy at given temperature and pressure, using a positive Index for a pipe and a negative
    ''' Index for the junction numbered -Index. Both inputs are first clamped to limits. Database
    ''' sources without a branch, or an unmatched enthalpy model, return the default 0.
    ''' </summary>
    Friend Function H_From_T(T1 As Double, P1 As Double, Index As Integer) As Double
        ' If index >0 then use the index to tell which pipe to use
        Dim PipeIndex As Integer, JctIndex As Integer
        If Index > 0 Then
            ' pipe in question is input pipe
            PipeIndex = Index
        ElseIf Index < 0 Then
            ' pipe in quesion is output pipe
            JctIndex = -Index
        End If
        P1 = PressureLimit(P1)
        T1 = TemperatureLimit(T1)
        ' For the project fluid, a junction call borrows pipe 1 for the enthalpy model data.
        If SystemData.DatabaseSource = 1 Then
            ' Replace call to HTT with specific enthalpy model enum cases
            If Index < 0 Then PipeIndex = 1

            Select Case SystemData.EnthalpyModel
                Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelReference
                    H_From_T = CalcRefEnthalpy(T1, PipeIndex)

                Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelGeneralized
                    H_From_T = CalcGeneralizedEnthalpy(T1, P1, PipeIndex)

                Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelTable
                    H_From_T = CalcTableLookupEnthalpy(T1, P1, PipeIndex)

            End Select
        ElseIf SystemData.DatabaseSource = 2 Then
            ' Note: can't replace this call
            Dim dummy1 As Integer, dummy2 As Integer
            ' Concentrations of the chosen pipe or junction are pushed into Chempak before the
            ' property call, since that call receives no object index.
            If Index > 0 Then
                AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
            Else
                AFTSetConcentrations(NumberOfPureFluids, JctIndex, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
            End If
            H_From_T = AFTGetChempakPropertyPT(3, P1, T1, 0, dummy1, dummy2, True, 1)
        ElseIf SystemData.DatabaseSource = 4 Then
            ' Note: can't replace this call
            H_From_T = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcEnthalpy, P1, T1)
        ElseIf SystemData.DatabaseSource = 6 Then
            ' Mixtures refresh the object's STP conditions before RefProp is queried with that
            ' object's own composition.
            If Index > 0 Then
                If NumberOfPureFluids > 1 Then UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
                Return RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Enthalpy, P1, T1, PipeObj(PipeIndex).FluidComposition, 1, False, False, "")
            Else
                If NumberOfPureFluids > 1 Then UpdateSTPConditions(JctIndex, objtypesEnum.objtypeJct)
                Return RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Enthalpy, P1, T1, JctObj(JctIndex).FluidComposition, 1, False, False, "")
            End If
        End If
    End Function

    ''' <summary>
    ''' Length-weighted mean of the internal heat-transfer coefficient. Each section's coefficient
    ''' is weighted by X(cseg) - X(cseg-1), so results must exist from section 0. Two 10 ft sections
    ''' at 2 and 4 give (20 + 40) / 20 = 3.
    ''' </summary>
    Friend Function hc_internal_Wholepipe(ByRef PipeIndex As Integer) As Object
        Dim avgHt As Single = 0
        Dim cseg As Long
        With PipeObj(PipeIndex)
            For cseg = 1 To .NumCompSections
                avgHt += InternalPipeResults(PipeIndex, cseg).HT_coeff * (InternalPipeResults(PipeIndex, cseg).X - InternalPipeResults(PipeIndex, cseg - 1).X)
            Next
            Return avgHt / .LengthTotalFeet
        End With
    End Function

    Friend Function hc_external_Wholepipe(ByRef PipeIndex As Integer) As Object
        Dim avgHt As Single = 0
        Dim cseg As Long
        With PipeObj(PipeIndex)
            ' With a fixed conductivity source on resistance layer 6, the section-0 external
            ' coefficient is returned directly with no averaging.
            If .HTResistance(6).ConductivitySourceType = ConductivityTypeEnum.FIXED Then
                Return InternalPipeResults(PipeIndex, 0).HT_coeff_Ext
            Else
                For cseg = 1 To .NumCompSections
                    avgHt += InternalPipeResults(PipeIndex, cseg).HT_coeff_Ext * (InternalPipeResults(PipeIndex, cseg).X - InternalPipeResults(PipeIndex, cseg - 1).X)
                Next
                Return avgHt / .LengthTotalFeet
            End If
        End With

    End Function

    ''' <summary>
    ''' Returns junction inlet enthalpy, outlet enthalpy or their difference, chosen by Direction:
    ''' "Inlet", "Outlet" or "Across". Any other string returns 0. StaticProps requests static
    ''' rather than stagnation enthalpy, and only the bend, tee, entrance and pipe-based cases use
    ''' it.
    ''' </summary>
    Friend Function InOutJctEnthalpy(ByRef JctIndex As Integer, ByRef Direction As String, Optional ByRef StaticProps As Boolean = False) As Single
        Dim pipeindex1 As Integer, pipe_endpoint1 As Integer, pipeindex2 As Integer, pipe_endpoint2 As Integer
        Dim InEnthalpy As Single, OutEnthalpy As Single
        Dim Gamma_Dum As Double, Mach_dum As Double, RG As Double
        Dim adum As Double, zDum As Double, PStaticTemp As Double, TstaticTemp As Double

        With JctObj(JctIndex)
            Select Case .JctType
                ' These junction types report their single stagnation enthalpy on both sides, so
                ' "Across" is always zero for them.
                Case jctypeEnum.objSPLITTER, jctypeEnum.objMANIFOLDGAS, jctypeEnum.objMIXTEE
                    InEnthalpy = .OutputEnthalpyStag
                    OutEnthalpy = InEnthalpy
                Case jctypeEnum.objBEND, jctypeEnum.objTEE, jctypeEnum.objENTRANCESTANDARD
                    If StaticProps = True Then
                        InEnthalpy = .OutputEnthalpyStag - JctDynEnthalpy(JctIndex, Direction)
                        OutEnthalpy = InEnthalpy
                    Else
                        InEnthalpy = .OutputEnthalpyStag
                        OutEnthalpy = InEnthalpy
                    End If
                Case Else
                    ' Pipe 1 supplies the inlet value and pipe 2 the outlet value. A one-pipe
                    ' junction reuses pipe 1 for both, which makes "Across" zero.
                    pipeindex1 = .PipeIndex(1)
                    pipe_endpoint1 = FindPipeEndpoint(pipeindex1, JctIndex)
                    If .NumberOfPipes > 1 Then
                        pipeindex2 = .PipeIndex(2)
                        pipe_endpoint2 = FindPipeEndpoint(pipeindex2, JctIndex)
                    Else
                        pipeindex2 = pipeindex1
                        pipe_endpoint2 = pipe_endpoint1
                    End If
                    If StaticProps Then
                        'change in enthalpy with KE - should reduce enthalpy to make pressure more
                        With PipeObj(pipeindex1)
                            InEnthalpy = .OutputEnthalpyStag(pipe_endpoint1)
                            RG = .OutputRg(pipe_endpoint1)
                            ' The kinetic term 0.5·a²·M² divided by the fixed constant is removed
                            ' from the stagnation enthalpy. Sonic speed a comes from the static
                            ' pressure and temperature that GetPandTStatic returns.
                            GetPandTStatic(pipeindex1, .OutputPressureStag(pipe_endpoint1), .OutputTemperatureStag(pipe_endpoint1), .OutputMachNumber(pipe_endpoint1), .OutputGamma(pipe_endpoint1), RG, PStaticTemp, TstaticTemp, -1)
                            zDum = .OutputZ(pipe_endpoint1)
                            Gamma_Dum = .OutputGamma(pipe_endpoint1)
                            Mach_dum = .OutputMachNumber(pipe_endpoint1)
                            adum = a_sonic(pipeindex1, TstaticTemp, PStaticTemp, zDum, Gamma_Dum, RG)
                            ' A steam-calculation error aborts with 0 before a bad sonic speed is
                            ' used.
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Return 0
                            InEnthalpy = InEnthalpy - 0.5 * adum ^ 2 * Mach_dum ^ 2 / 25036.849038259825
                        End With

                        With PipeObj(pipeindex2)
                            OutEnthalpy = .OutputEnthalpyStag(pipe_endpoint2)
                            RG = .OutputRg(pipe_endpoint2)
                            GetPandTStatic(pipeindex2, .OutputPressureStag(pipe_endpoint2), .OutputTemperatureStag(pipe_endpoint2), .OutputMachNumber(pipe_endpoint2), .OutputGamma(pipe_endpoint2), RG, PStaticTemp, TstaticTemp, -1)
                            zDum = .OutputZ(pipe_endpoint2)
                            Gamma_Dum = .OutputGamma(pipe_endpoint2)
                            Mach_dum = .OutputMachNumber(pipe_endpoint2)
                            adum = a_sonic(pipeindex2, TstaticTemp, PStaticTemp, zDum, Gamma_Dum, RG)
                            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Return 0
                            OutEnthalpy = OutEnthalpy - 0.5 * adum ^ 2 * Mach_dum ^ 2 / 25036.849038259825
                        End With
                    Else
                        InEnthalpy = PipeObj(pipeindex1).OutputEnthalpyStag(pipe_endpoint1)
                        OutEnthalpy = PipeObj(pipeindex2).OutputEnthalpyStag(pipe_endpoint2)
                    End If
            End Select
            ' Certain solution statuses suppress the value with flag 4. Status 8 blocks all three
            ' directions, 10 blocks Inlet and Across, and 9 blocks Outlet and Across.
            Select Case Direction
                Case "Inlet" : If .SolutionStatus = 8 Or .SolutionStatus = 10 Then Return GetSpecialOutputFlags(4, False) Else Return InEnthalpy
                Case "Outlet" : If .SolutionStatus = 8 Or .SolutionStatus = 9 Then Return GetSpecialOutputFlags(4, False) Else Return OutEnthalpy
                Case "Across" : If .SolutionStatus = 8 Or .SolutionStatus = 10 Or .SolutionStatus = 9 Then Return GetSpecialOutputFlags(4, False) Else Return OutEnthalpy - InEnthalpy
            End Select
        End With
        Return 0
    End Function
    ''' <summary>
    ''' True for a valve or orifice whose exit type is objEXIT and for every vacuum relief valve. It
    ''' is true for a buckling pin only when that pin is open with exactly one open leg. Every other
    ''' junction type returns False.
    ''' </summary>
    Private Function Is_Exit_Type(ByRef JctIndex As Integer) As Boolean
        ' When ErrorTrap is set, a runtime error jumps to Error_Exit and the function returns
        ' whatever value Is_Exit_Type held at that point.
        If ErrorTrap Then
            On Error GoTo Error_Exit
        End If
        Is_Exit_Type = False
        With JctObj(JctIndex)
            Select Case .JctType
                Case jctypeEnum.objVALVE
                    If .JValve.ExitType = jctypeEnum.objEXIT Then
                        Is_Exit_Type = True
                    End If
                Case jctypeEnum.objPSV
                    Select Case .JReliefValve.ValveType
                        Case reliefTypeEnum.objVACUUM
                            Is_Exit_Type = True
                        Case reliefTypeEnum.objBUCKLINGPIN
                            If .GetJctState = jctstatusEnum.jctstatusOpen And JctObj(JctIndex).NumOpenLegsAtJct = 1 Then
                                Is_Exit_Type = True
                            End If
                    End Select
                Case jctypeEnum.objORIFICE
                    If .JOrifice.ExitType = jctypeEnum.objEXIT Then
                        Is_Exit_Type = True
                    End If
            End Select
        End With
' Normal execution also falls through this label; it only marks the common exit.
Error_Exit:
    End Function

End Module
