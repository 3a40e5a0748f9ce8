' Computes the pressure rise across compressor and fan junctions for the gas solver, along with
' the gas property helpers it depends on. CompressorDP is the central routine. It picks the pump's
' curve form, which is a percent or head polynomial, a pressure-ratio polynomial, a raw data
' table, a reference-pressure-ratio curve or a compressor map. It then scales the result by inlet
' density ratio, speed and design factor, converts between static and stagnation basis, and
' multiplies by the number of series pumps. The reference-ratio and compressor-map routines share
' InterpolateBetweenPumpCurves to blend the curves at the two neighbouring speeds. GetPandTStag
' and GetPandTStatic convert between static and stagnation states, GammaInPipe chooses the
' specific heat ratio according to the fluid database, and the short-label functions feed a debug
' listing of solver legs.
Imports System.Math
Imports System.Diagnostics.Debug
Imports DevExpress.XtraEditors


Partial Module SOLVMOD2

    Friend Function GammaInPipe(ByVal Pipe As Integer, ByVal T As Double, ByVal p As Double, ByRef CP1 As Single, Optional ByRef GetUncorrectedGamma As Boolean = False) As Double

        ' A user-entered gamma above 1.0 is returned at once, with no correction factor and no
        ' clamping; otherwise the value comes from whichever fluid database is active.
        If SystemData.GammaSource = enumGammaSource.GAMMA_FROM_USER And SystemData.GammaUser > 1.0 Then
            Return SystemData.GammaUser
        End If

        Dim Gam, GamCorr, CV As Double
        Dim used As Integer

        If SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_USER Then

            ' CV here holds the gas constant read from the first end of pipe 1, so CP1/(CP1 - R)
            ' is the ideal-gas cp/cv; for example CP1 = 1.0 and R = 0.287 gives 1.0/0.713, about
            ' 1.40.
            CV = PipeObj(1).OutputRg(1)
            Gam = CP1 / (CP1 - CV)

        ElseIf SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_AFT Then

            ' Concentrations are pushed to the property package for this pipe before the gamma
            ' lookup, so the lookup reflects the pipe's mixture.
            Call Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, Pipe, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
            Gam = Chempak.AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_GAMMA, p, T, 0, used, 0, True, 1)

        ElseIf SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_STEAM Then  '980128

            Gam = SteamCalcProp(Fluid_Mod.stmcalcPropEnum.stmcalcPressure, Fluid_Mod.stmcalcPropEnum.stmcalcTemperature, Fluid_Mod.stmcalcPropEnum.stmcalcGamma, p, T)

        ElseIf SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_REFPROP Then

            ' STP conditions are refreshed only for mixtures of more than one pure fluid before
            ' the property call uses the pipe's composition.
            If SolveMod.NumberOfPureFluids > 1 Then Call UpdateSTPConditions(Pipe, objtypesEnum.objtypePipe)
            Gam = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Gamma, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")

        End If

        ' Unless the caller asks for the raw value, the database gamma is multiplied by the pipe's
        ' correction factor at this pressure and temperature.
        If Not GetUncorrectedGamma Then GamCorr = GammaCorrection(Pipe, p, T, -1.0) * Gam Else GamCorr = Gam

        ' The result is kept in the range 0.0001 to 100. If no database branch matched, Gam stays
        ' 0 and the result comes out as 0.0001.
        If GamCorr <= 0.0 Then GamCorr = 0.0001
        If GamCorr >= 100.0 Then GamCorr = 100.0

        Return GamCorr

    End Function

    ''' <summary>
    ''' Returns the index of the first junction, scanning from 1 to MaxJctIndex, whose fluid name
    ''' equals MixName once any trailing parenthetical text is removed; returns 0 when none matches.
    ''' </summary>
    Private Function GetAnyJctWhichUsesMixture(ByRef MixName As String) As Integer

        Dim j As Integer
        Dim FluidName As String

        GetAnyJctWhichUsesMixture = 0
        For j = 1 To MaxJctIndex
            FluidName = ""
            With JctObj(j)
                ' Only tank, known-flow, known-pressure and branch junctions carry a fluid name
                ' here; every other type is compared with an empty name.
                Select Case .JctType
                    Case enumJunctionType.JctType_Tank
                        FluidName = .JTank.FluidName
                    Case enumJunctionType.JctType_FlowKnown
                        FluidName = .JFlowKnown.FluidName
                    Case enumJunctionType.JctType_PresKnown
                        FluidName = .JPresKnown.FluidName
                    Case enumJunctionType.JctType_Branch
                        FluidName = .JBranch.FluidName
                End Select
            End With
            If CommonStrings.RemoveEndParentheticalString(FluidName) = MixName Then
                GetAnyJctWhichUsesMixture = j
                Exit For
            End If
        Next j
        Return GetAnyJctWhichUsesMixture

    End Function

    ''' <summary>
    ''' For a choked pipe, returns the stagnation pressure drop from the pipe's downstream end to
    ''' whatever lies past the junction there; returns 0 for an unchoked pipe.
    ''' </summary>
    Friend Function GetChokedJctStagPressureDrop(ByVal PipeIndex As Integer) As Single
        Dim jct As Integer
        Dim PipeEndJct As Integer
        Dim pipe As Integer
        Dim EndPipe As Integer
        Dim Int As Integer

        With PipeObj(PipeIndex)
            If .ChokeStatus = ChokeParams.UNCHOKED Then
                GetChokedJctStagPressureDrop = 0
                Exit Function
            End If
            If .OutputFlowPipe >= 0 Then
                jct = .JctIndexAtPipeEnd(JctEnd.JEND)
            Else
                jct = .JctIndexAtPipeEnd(JctEnd.IEND)
            End If
        End With


        ' PipeEndJct is the end index of this pipe at the junction, used to read its end
        ' stagnation pressure below.
        PipeEndJct = FindPipeEndpoint(PipeIndex, jct)
        With JctObj(jct)
            ' For two-pipe junctions the other pipe sits in whichever slot this pipe does not
            ' occupy.
            If .PipeIndex(JctEnd.IEND) = PipeIndex Then
                pipe = .PipeIndex(JctEnd.JEND)
            Else
                pipe = .PipeIndex(JctEnd.IEND)
            End If
        End With

        ' EndPipe is found only when another pipe exists; otherwise it stays 0.
        If pipe > 0 Then EndPipe = FindPipeEndpoint(pipe, jct)

        With JctObj(jct)
            Select Case .JctType

                Case enumJunctionType.JctType_Tank, enumJunctionType.JctType_PresKnown
                    ' Tanks and known-pressure junctions compare against the junction's own
                    ' stagnation pressure.
                    GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - JctObj(jct).OutputPressureStag

                Case enumJunctionType.JctType_Branch, enumJunctionType.JctType_Split_Counterflow
                    ' At a branch the drop is taken to the first other pipe whose signed index and
                    ' flow have opposite signs; if none qualifies, the function returns 0.
                    For Int = 1 To JctObj(jct).NumberOfPipes
                        pipe = JctObj(jct).PipeIndex(Int)
                        If pipe <> PipeIndex Then
                            If JctObj(jct).PipeIndexSigned(Int) * PipeObj(pipe).OutputFlowPipe < 0 Then
                                EndPipe = FindPipeEndpoint(pipe, jct)
                                GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - PipeObj(pipe).OutputPressureStag(EndPipe)
                                Exit For
                            End If
                        End If
                    Next

                Case enumJunctionType.JctType_ControlValve, enumJunctionType.JctType_Valve_Crane, enumJunctionType.JctType_Valve_Generic
                    ' Valves that are exit types discharge to the junction pressure, and other
                    ' valves compare against the downstream pipe's end.
                    If Is_Exit_Type(jct) Then
                        GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - JctObj(jct).OutputPressureStag
                    Else
                        GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - PipeObj(pipe).OutputPressureStag(EndPipe)
                    End If
                Case enumJunctionType.JctType_PRV
                    ' A PRV with one pipe compares the pipe end against the exit pressure; with
                    ' more pipes it uses the junction's stagnation pressure instead.
                    If .NumberOfPipes = 1 Then
                        GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - P_Exit(jct)
                    Else
                        GetChokedJctStagPressureDrop = .OutputPressureStag - P_Exit(jct)
                    End If
                Case enumJunctionType.JctType_PressureSafetyValve
                    ' The relief valve discharge type decides the reference: atmosphere and capped
                    ' cases use P_Exit, and a downstream pipe uses that pipe's end pressure.
                    Select Case ReliefValveType(jct)
                        Case 3 'Discharge to Atm
                            GetChokedJctStagPressureDrop = .OutputPressureStag - P_Exit(jct)
                        Case 2 'Capped
                            GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - P_Exit(jct)
                        Case 1 'Downstream Pipe
                            GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - PipeObj(pipe).OutputPressureStag(EndPipe)
                    End Select
                Case Else
                    GetChokedJctStagPressureDrop = PipeObj(PipeIndex).OutputPressureStag(PipeEndJct) - PipeObj(pipe).OutputPressureStag(EndPipe)
            End Select
        End With

    End Function

    ''' <summary>
    ''' Maps the leg's choke status to a short label; a status not listed leaves the result as
    ''' Nothing.
    ''' </summary>
    Friend Function GetChokeStatusShort(ByVal Leg As Integer) As String

        If ErrorTrap Then On Error Resume Next
        Select Case SolverLegObj(Leg).ChokeStatus
            Case ChokeParams.UNCHOKED
                GetChokeStatusShort = "Not choked"
            Case ChokeParams.CHOKE_DEPENDENT
                GetChokeStatusShort = "Choke Dep"
            Case ChokeParams.CHOKED_REGULAR
                GetChokeStatusShort = "Choked"
            Case ChokeParams.CHOKE_UNIQUE
                GetChokeStatusShort = "Choke Unique"
            Case ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW
                GetChokeStatusShort = "Choke Exceed"
        End Select

    End Function

    ''' <summary>
    ''' Converts static pressure and temperature at Mach M1 to stagnation values, with both results
    ''' passed through the pressure and temperature limits.
    ''' </summary>
    Private Sub GetPandTStag(ByVal Pipe As Integer, ByVal P1 As Double, ByVal T1 As Double, ByVal M1 As Double, _
                             ByVal gamma1 As Double, ByVal Rg1 As Double, ByRef PStag1 As Double, ByRef TStag1 As Double, _
                             Optional ByVal TStagStart As Double = -1.0)

        Dim aSonic As Single
        Dim CP, Cv, Z, PStag_New, TMean, TStag_New As Double
        ' This is the ideal-gas path, used for pipe 0 with the AFT database, negative pipe
        ' numbers, when the improved method is off or when quick gamma accuracy is chosen.
        If (Pipe = 0 And SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_AFT) Or Pipe < 0 Or Not SolutionData.UseImprovedStagStaticMethod Or SystemData.GammaAccuracy = enumGammaAccuracy.GAMMA_QUICK Then   ' 061118  cut out steam 070131
            '970917
            TStag_New = T1 * (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0)
            ' With gamma 1.4 and M1 = 1 the factor is 1.2, so TStag = 1.2 T1 and PStag = P1 times
            ' 1.2^3.5, about 1.893 P1.
            PStag_New = P1 * (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0) ^ (gamma1 / (gamma1 - 1.0))
        Else
            '120718
            If TStagStart < 0 Then TStagStart = T1 * (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0)
            ' Properties are evaluated at the mean of the stagnation estimate and the static
            ' temperature; when no start value is given, the ideal-gas stagnation temperature is
            ' used as the estimate.
            TMean = (TStagStart + T1) / 2.0
            Call GetProps_Cp_Gamma_Z_ASonic(Pipe, TMean, P1, aSonic, Z, CP, Cv, False, 0.0, 0.0, 0.0, 0.0, False, True)
            ' The Z obtained at TMean replaces (gamma-1) with gamma(1 - 1/Z) in the factor.
            TStag_New = T1 * (1.0 + gamma1 / 2.0 * (1 - 1 / Z) * M1 ^ 2.0)
            PStag_New = P1 * (1.0 + gamma1 / 2.0 * (1 - 1 / Z) * M1 ^ 2.0) ^ (gamma1 / (gamma1 - 1.0))
        End If
        PStag1 = PressureLimit(PStag_New)
        TStag1 = TemperatureLimit(TStag_New)

    End Sub

    ''' <summary>
    ''' This is the inverse of GetPandTStag: stagnation pressure and temperature at Mach M1 are
    ''' converted to static values, using the same path choice and the same limits.
    ''' </summary>
    Friend Sub GetPandTStatic(ByVal Pipe As Integer, ByVal Po_1 As Double, ByVal To_1 As Double, ByVal M1 As Double, _
                             ByVal gamma1 As Double, ByVal Rg1 As Double, ByRef PStatic1 As Double, ByRef TStatic1 As Double, _
                             Optional ByVal TStaticStart As Double = -1.0)

        Dim aSonic As Single
        Dim CP, Cv, Z, PStatic_New, TMean, TStatic_New As Double
        If (Pipe = 0 And SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_AFT) Or Pipe < 0 Or Not SolutionData.UseImprovedStagStaticMethod Or SystemData.GammaAccuracy = enumGammaAccuracy.GAMMA_QUICK Then   ' 061118  cut out steam 070131
            '970917
            TStatic_New = To_1 / (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0)
            ' With gamma 1.4 and M1 = 1, To_1 = 600 gives a static temperature of 500, and the
            ' pressure is Po_1 divided by about 1.893.
            PStatic_New = Po_1 * (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0) ^ (-(gamma1 / (gamma1 - 1.0)))
        Else
            '120718
            If TStaticStart < 0 Then TStaticStart = To_1 / (1.0 + (gamma1 - 1.0) / 2.0 * M1 ^ 2.0)
            ' When no start is given, the mean is taken between the ideal-gas static temperature
            ' and the stagnation temperature before the Z lookup.
            TMean = (TStaticStart + To_1) / 2.0
            Call GetProps_Cp_Gamma_Z_ASonic(Pipe, TMean, Po_1, aSonic, Z, CP, Cv, False, 0.0, 0.0, 0.0, 0.0, False, True)
            TStatic_New = To_1 / (1.0 + gamma1 / 2.0 * (1 - 1 / Z) * M1 ^ 2.0)
            PStatic_New = Po_1 * (1.0 + gamma1 / 2.0 * (1 - 1 / Z) * M1 ^ 2.0) ^ (-(gamma1 / (gamma1 - 1.0)))
        End If
        PStatic1 = PressureLimit(PStatic_New)
        TStatic1 = TemperatureLimit(TStatic_New)

    End Sub

    ''' <summary>
    ''' Returns the total pressure rise for all series stages of the pump at this junction. Negative
    ''' mass flow is treated as zero, and each parallel pump sees mdot divided by
    ''' NumberParallelPumps.
    ''' </summary>
    Friend Function CompressorDP(ByVal jct As Integer, ByVal mdot As Double, Optional ByVal IgnoreControlPumps As Boolean = False, _
                                 Optional ByVal PumpSpeed_ForcedValue As Single = -1, Optional ByVal AllowNegativeDP As Boolean = False, _
                                 Optional ByVal ReturnStaticDP As Boolean = False, Optional ByVal InletDensity_ForcedValue As Single = -1.0) As Double

        If mdot < 0 Then mdot = 0

        Dim Index, datasetindex, pipe, PipeEnd As Integer
        Dim PInlet, PExit, FlowVariable As Single
        Dim DynHead, PumpSpeed, N, CC, DP As Double
        Dim RawDataFileName As String
        Dim RPM1, RPM2, PumpSpeedSingle As Single
        Dim thePump As Pump
        Dim PStatic_pipe1, PStatic_pipe2 As Single
        Dim PDynamic_pipe1, PDynamic_pipe2, mdotOnePump As Double
        Dim FStat, F1, F2, F3 As Single
        Dim R, Density As Single
        Dim PumpConReferenceInletPressurePsia As Single
        Dim PumpConReferenceInletTemperatureRAbs As Single
        Dim CoastdownAdj As Single
        Dim PipesAdj As Integer
        Dim Cp As Single

        thePump = JctObj(jct).JPump
        mdotOnePump = mdot / thePump.NumberParallelPumps
        ' Junctions under a special solver condition contribute no rise at all.
        If JctObj(jct).SpecialConditionSolver > 0 Then
            Return 0
        End If

        ' Curve-based rise is computed when the pump is not controlling or when the caller asks to
        ' ignore control; otherwise the controlled-pressure path below is used.
        If Not thePump.IsPumpControlling Or IgnoreControlPumps Then

            '-------------------------------------------------------------------
            ' Compute CompressorControl DP
            If thePump.IsFixedFlowPump Then
                ' Fixed-flow pumps impose their flow rather than a pressure rise, so they return
                ' 0.
                CompressorDP = 0.0#
                Exit Function
            End If

            ' The inlet pipe is the one in the junction's I-end slot, and its J-end density
            ' converts mass flow into the pump's flow variable unless a density is forced.
            pipe = JctObj(jct).PipeIndex(JctEnd.IEND)

            If InletDensity_ForcedValue <= 0.0 Then
                FlowVariable = FindFlowVariable(jct, pipe, thePump.FlowType, mdotOnePump, 0.0, DensityStaticInPipe(pipe, JctEnd.JEND, mdot))
            Else
                FlowVariable = FindFlowVariable(jct, pipe, thePump.FlowType, mdotOnePump, 0.0, InletDensity_ForcedValue)
            End If

            ' FStat is the ratio of actual inlet density to the curve's base density, floored at
            ' 0; it is 1 when no base density is set, which leaves the curve unscaled.
            If thePump.CompressorBaseDensity > 0.0 Then
                'complete compressor density adj

                If InletDensity_ForcedValue <= 0.0 Then
                    FStat = DensityStaticInPipe(pipe, JctEnd.JEND, mdot) / thePump.CompressorBaseDensity 'implements density ratio as analytic function of base SG and actual pressure and temperature
                Else
                    FStat = InletDensity_ForcedValue / thePump.CompressorBaseDensity
                End If

                If FStat < 0.0 Then FStat = 0.0
            Else
                FStat = 1.0
            End If  'compressor adj complete


            If thePump.PumpType = PumpPropertiesTypeEnum.CDP_POLY_PERCENT Then

                ' Percent and head polynomials are stored for the whole set, so the value is
                ' divided by the series count here and multiplied back at the end.
                DP = thePump.PressureRiseSolver / thePump.NumberSeriesPumps 'cdp
                DP = JctObj(jct).DesignFactor * DP * FStat

            ElseIf thePump.PumpType = PumpPropertiesTypeEnum.CDP_POLY_HEAD Then

                DP = thePump.HeadRiseSolver / thePump.NumberSeriesPumps 'cdp
                ' The head per stage is converted to pressure rise by
                ' CalcCompressorDPFromHeadPressure rather than by FStat.
                DP = JctObj(jct).DesignFactor * CalcCompressorDPFromHeadPressure(jct, DP)
            ElseIf thePump.PumpType = PumpPropertiesTypeEnum.RATIO_POLY Then
                If mdot > 0 Then
                    Select Case thePump.Stagnation
                        Case StagnationEnum.USE_STATIC
                            ' The suction pressure basis follows the curve's stagnation setting.
                            PInlet = GetPumpSuctionPressure(jct, False)
                        Case StagnationEnum.USE_STAGNATION
                            PInlet = GetPumpSuctionPressure(jct, True)
                    End Select
                    ' A ratio curve gives pressure rise as inlet pressure times (ratio - 1); for
                    ' example, an inlet of 100 with ratio 1.5 gives 50.
                    DP = PInlet * (thePump.PressureRiseSolver - 1.0) 'ratio
                Else
                    DP = 0.0
                End If

            ElseIf thePump.PumpType = PumpPropertiesTypeEnum.FAN_CURVE_FIT Then
                If mdot > 0 Then
                    ' Fan curve fits always use static suction pressure.
                    PInlet = GetPumpSuctionPressure(jct, False)
                    DP = PInlet * (thePump.PressureRiseSolver - 1.0) 'ratio
                Else
                    DP = 0.0
                End If

            ElseIf thePump.PumpConfig(thePump.CurrentConfig).CurveFitType = 2 Then
                '970213 Fan Curve Fit
                '970207 Add fan pressure ratio
                If PumpSpeed_ForcedValue > 0.0 Then
                    ' A forced speed overrides the solver's speed, which is a fraction of rated
                    ' speed, as the multiplication by RatedPumpSpeedRPM below shows.
                    PumpSpeedSingle = PumpSpeed_ForcedValue
                Else
                    PumpSpeedSingle = thePump.SpeedSolver
                End If
                RawDataFileName = thePump.PumpConfig(thePump.CurrentConfig).RawDataFileName
                datasetindex = RawDataManager.GetDataSetIndex(RawDataFileName)
                ' When the raw data file is not loaded, the rise is 0.
                If datasetindex > 0 Then

                    If thePump.PressureType = Pump_Mod.PumpPressureRiseEnum.REFERENCE_PRESSURE_RATIO Then
                        DP = Calculate_ActualDP_From_ReferencePressureRatio(jct, FlowVariable, mdotOnePump, PumpSpeedSingle, InletDensity_ForcedValue, False)

                    ElseIf thePump.PumpCategory = PumpCategoryEnum.CompressorMap Then
                        DP = Get_ActualDP_From_CompressorMap(jct, mdotOnePump, PumpSpeedSingle * JctObj(jct).JPump.RatedPumpSpeedRPM)

                    Else
                        ' Affinity scaling: the flow is divided by speed before the table lookup
                        ' and the result is multiplied by speed squared. At speed 0.9 a flow of 90
                        ' reads the table at 100, and a table value of 10 becomes 8.1.
                        FlowVariable = FlowVariable / PumpSpeedSingle

                        'enhance DP from head assuming constant head can be adjusted using Ev/Hf tables
                        If Units_Mod.IsStdNormFlow(RawDataManager(datasetindex).XUnits) Then
                            ' For standard or normal flow units, the mixture state is refreshed so
                            ' that UpdatePumpDataForSTP works from the current composition.
                            If (SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_AFT Or SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_CHEMLIB) And SolutionData.ConcentrationBalance Then
                                Call Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, jct, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
                            ElseIf SystemData.DatabaseSource = enumProgramFluid.APP_FLUID_REFPROP And SolutionData.ConcentrationBalance Then
                                Call UpdateSTPConditions(jct, objtypesEnum.objtypeJct)  'update STP conditions-231130
                            End If
                            UpdatePumpDataForSTP(jct)
                        End If

                        DP = RawDataManager(datasetindex).GetInterpolatedValueSolverUnits(FlowVariable, 1, True, 0, False, False, False)

                        DP = JctObj(jct).DesignFactor * (PumpSpeedSingle ^ 2) * DP * FStat '980428 part of the pump speed squared too
                        If thePump.PressureType = Pump_Mod.PumpPressureRiseEnum.COMPRESSOR_PRESSURE_HEAD Then
                            DP = CalcCompressorDPFromHeadPressure(jct, DP)
                        End If

                    End If
                Else
                    DP = 0.0
                End If
            Else
                '960702 Fan Curve Creator
                If PumpSpeed_ForcedValue > 0.0 Then
                    ' Used when the curve is not raw data; the speed choice and the
                    ' reference-ratio and compressor-map options mirror the raw-data branch above.
                    PumpSpeedSingle = PumpSpeed_ForcedValue
                Else
                    PumpSpeedSingle = thePump.SpeedSolver
                End If
                If thePump.PressureType = Pump_Mod.PumpPressureRiseEnum.REFERENCE_PRESSURE_RATIO Then
                    DP = Calculate_ActualDP_From_ReferencePressureRatio(jct, FlowVariable, mdotOnePump, PumpSpeedSingle, InletDensity_ForcedValue, False)
                ElseIf thePump.PumpCategory = PumpCategoryEnum.CompressorMap Then
                    DP = Get_ActualDP_From_CompressorMap(jct, mdotOnePump, PumpSpeedSingle * JctObj(jct).JPump.RatedPumpSpeedRPM)
                Else
                    ' The rise is a fourth-order polynomial in flow/speed using the junction's
                    ' constants, and DP accumulates from its initial zero.
                    For Index = 0 To 4
                        DP += JctConstant(jct, Index) * (FlowVariable / PumpSpeedSingle) ^ Index
                    Next Index
                    DP = JctObj(jct).DesignFactor * DP * (PumpSpeedSingle ^ 2) * FStat 'cp.

                    If thePump.PressureType = Pump_Mod.PumpPressureRiseEnum.COMPRESSOR_PRESSURE_HEAD Then
                        DP = CalcCompressorDPFromHeadPressure(jct, DP)
                    End If
                End If
            End If
            ' Negative curve values are clipped to 0 unless the caller allows them.
            If Not AllowNegativeDP And DP < 0.0 Then DP = 0.0
            ' Conversion is needed only when the curve basis differs from the requested basis: a
            ' stagnation curve with static requested, or a static curve with stagnation requested.
            If (thePump.Stagnation = StagnationEnum.USE_STAGNATION And ReturnStaticDP) OrElse (thePump.Stagnation = StagnationEnum.USE_STATIC And Not ReturnStaticDP) Then
                'Convert stagnation specified to static if necessary
                pipe = JctObj(jct).PipeIndex(JctEnd.IEND)
                ' PipeEnd holds the J-slot pipe index, so DynHead is the inlet pipe's dynamic
                ' pressure minus the outlet pipe's.
                PipeEnd = JctObj(jct).PipeIndex(JctEnd.JEND)
                DynHead = DynPressureInPipe_Arrow(jct, pipe, Abs(mdotOnePump), False, False) - DynPressureInPipe_Arrow(jct, PipeEnd, Abs(mdotOnePump), False, False)
                If thePump.Stagnation = StagnationEnum.USE_STAGNATION Then
                    ' The static rise equals the stagnation rise plus inlet dynamic pressure minus
                    ' outlet dynamic pressure, which is why DynHead is added here and subtracted
                    ' in the opposite case.
                    DP = DP + DynHead
                ElseIf thePump.Stagnation = StagnationEnum.USE_STATIC Then
                    DP = DP - DynHead
                End If
            End If

            ' All branches above give the rise of one stage, and this scales it to the whole
            ' series set.
            DP = DP * thePump.NumberSeriesPumps

        Else

            '-------------------------------------------------------------------
            ' Compute Compressor Controlled DP

            If thePump.IsControlDischargePressurePump And thePump.IsPumpControlling Then     ' This is a control pump type for which the discharge pressure is specified.
                'Therefore, PExit is specified and PInlet is determined/found.

                PInlet = GetPumpSuctionPressure(jct, ReturnStaticDP)
                ' With two pipes the discharge pipe sits in the J slot; a single-pipe junction
                ' uses its I-slot pipe.
                If JctObj(jct).NumberOfPipes = 2 Then
                    pipe = JctObj(jct).PipeIndex(JctEnd.JEND)
                Else
                    pipe = JctObj(jct).PipeIndex(JctEnd.IEND)
                End If
                PStatic_pipe2 = DynPressureInPipe_Arrow(jct, pipe, mdotOnePump, False, False)

                ' PStatic_pipe2 holds the dynamic pressure returned above, and it is passed to
                ' PumpControlPressure and subtracted when a static rise is requested.
                PExit = thePump.PumpControlPressure(CSng(PStatic_pipe2))
                If ReturnStaticDP Then PExit -= PStatic_pipe2

                ' Find discharge dp
                DP = PExit - PInlet

            ElseIf thePump.IsControlSuctionPressurePump And thePump.IsPumpControlling Then   ' This is a control pump type for which the suction pressure is specified.
                'Therefore, PInlet is specified and PExit is determined/found.
                ' Find exit pressure
                PExit = GetPumpDischargePressure(jct, ReturnStaticDP)
                ' For suction control the set point applies at the inlet pipe, and the discharge
                ' pressure is taken from the solution.
                pipe = JctObj(jct).PipeIndex(JctEnd.IEND)
                PStatic_pipe1 = DynPressureInPipe_Arrow(jct, pipe, mdotOnePump, False, False)

                PInlet = thePump.PumpControlPressure(CSng(PStatic_pipe1))
                If ReturnStaticDP Then PInlet -= PStatic_pipe1

                ' Find discharge dp
                DP = PExit - PInlet

            End If

        End If

        Return DP
    End Function

    ''' <summary>
    ''' Returns the actual rise from a curve of pressure ratio at reference inlet conditions,
    ''' corrected by the ratio of actual to reference inlet density and by speed squared; returns 0
    ''' when the pump is not of this pressure type or its raw data is missing.
    ''' </summary>
    Private Function Calculate_ActualDP_From_ReferencePressureRatio(ByVal jct As Integer, ByVal FlowVariable As Single, ByVal mdotOnePump As Double, _
                                                                    ByVal PumpSpeed As Single, Optional ByVal InletDensity_ForcedValue As Single = -1.0, Optional ByVal MultipleCurves As Boolean = False)

        Dim i, pipe, DataSetIndex, PipeEnd As Integer
        Dim RawDataFileName As String
        Dim PRdel, PRneg, PInRef, TInRef, PErr, TErr, SGErr, SGinlet As Single
        Dim DimlessPressureRatio, ActualDP_Pa As Double
        Dim FStat As Double
        Dim thePump As Pump = JctObj(jct).JPump

        If thePump.PressureType <> Pump_Mod.PumpPressureRiseEnum.REFERENCE_PRESSURE_RATIO Then
            Return 0
        End If

        'check raw data exists
        If thePump.PumpConfig(thePump.CurrentConfig).CurveFitType = 2 Then
            ' Only raw-data curves need a loaded data set; polynomial curves skip this check.
            RawDataFileName = thePump.PumpConfig(thePump.CurrentConfig).RawDataFileName
            DataSetIndex = RawDataManager.GetDataSetIndex(RawDataFileName)
            If DataSetIndex <= 0 Then Return 0
        End If

        'step 1 - get reference condition pressure and density. This accounts for non-default temperature and pressure as well as routine compressibility correction
        'step 2 - obtain dimensionless pressure ratio (value = 1+ d(DimlessPressureRatio) ) by interpolation of multi-dimension table
        'step 3 - calculate actual flow inlet SG corrected based on stagnation reference conditions inlet SG not actual

        If mdotOnePump >= 0.0 Then
            ' Pressures are read from the upstream pipe chosen by flow sign, while the density
            ' below always uses the I-slot pipe.
            pipe = JctObj(jct).PipeIndex(JctEnd.IEND)
        Else
            pipe = JctObj(jct).PipeIndex(JctEnd.JEND)

        End If
        PipeEnd = FindPipeEndpoint(pipe, jct)

        If thePump.RefInletConditionsType = refInletConditionsEnum.ISO Then        'either from default value or entered data
            ' ISO reference conditions are fixed at 14.7 psia and 518.67 deg. R, the same units
            ' the entered values are converted to in the other branch.
            PInRef = 14.7
            TInRef = 518.67
        Else
            PInRef = ConvertPressure(thePump.RefInletPressure, thePump.RefInletPressureUnits, "psia", -1.0)
            TInRef = ConvertTemperature(thePump.RefInletTemperature, thePump.RefInletTemperatureUnits, "deg. R")
        End If
        Dim Zin As Single = Z(pipe, PInRef, TInRef, 1.0)

        ' This first value is the reference-condition density, from the real-gas relation with the
        ' Z at reference pressure and temperature and the pipe's gas constant.
        SGinlet = PInRef / (Zin * PipeObj(pipe).OutputRg(JctEnd.JEND) * 5.40395279239963 * TInRef)

        If InletDensity_ForcedValue <= 0.0 Then
            ' SGinlet becomes actual inlet density divided by reference density, using the total
            ' flow across all parallel pumps.
            SGinlet = DensityStaticInPipe(JctObj(jct).PipeIndex(JctEnd.IEND), JctEnd.JEND, mdotOnePump * thePump.NumberParallelPumps) / SGinlet
        Else
            SGinlet = InletDensity_ForcedValue / SGinlet
        End If

        If thePump.FlowType = 1 Then 'mass flow
            ' For a mass-based flow type, the flow is divided by the density ratio before the
            ' curve lookup.
            FlowVariable = FlowVariable / SGinlet
        End If

        ' The multi-curve path passes speed in RPM; the single-curve paths divide flow by the
        ' speed fraction instead.
        If MultipleCurves Then
            DimlessPressureRatio = InterpolateBetweenPumpCurves(jct, FlowVariable, PumpSpeed * thePump.RatedPumpSpeedRPM)
        Else 'old compatibility check to ensure PR raw data point only
            If thePump.PumpConfig(thePump.CurrentConfig).CurveFitType = 2 Then
                DimlessPressureRatio = RawDataManager(DataSetIndex).GetInterpolatedValueSolverUnits(FlowVariable / PumpSpeed, 1, True, 0, False, False, False)
            Else
                For i = 0 To 4
                    DimlessPressureRatio += JctConstant(jct, i) * (FlowVariable / PumpSpeed) ^ i
                Next i
            End If
        End If

        If thePump.Stagnation = StagnationEnum.USE_STAGNATION Then
            ' The rise is inlet pressure times (ratio - 1), taken on the stagnation or static
            ' basis per the pump setting; for example, 100 with ratio 1.3 gives 30.
            ActualDP_Pa = PipeObj(pipe).OutputPressureStag(PipeEnd) * DimlessPressureRatio - PipeObj(pipe).OutputPressureStag(PipeEnd)
        Else
            ActualDP_Pa = PipeObj(pipe).OutputPressureStatic(PipeEnd) * DimlessPressureRatio - PipeObj(pipe).OutputPressureStatic(PipeEnd)
        End If

        ' Scaling by the density ratio turns 30 into 33 when SGinlet is 1.1.
        ActualDP_Pa *= SGinlet

        ActualDP_Pa = ActualDP_Pa * JctObj(jct).DesignFactor * (PumpSpeed ^ 2) ''constant head-branch
        Return ActualDP_Pa

    End Function

    ''' <summary>
    ''' Returns the rise read from a compressor map, with flow and speed corrected to the map's
    ''' basis from the inlet stagnation state; the result is scaled by design factor only.
    ''' </summary>
    Private Function Get_ActualDP_From_CompressorMap(ByVal jct As Integer, ByVal mdotOnePump As Double, ByVal CompressorSpeed_RPM As Double)

        Dim DimlessPressureRatio, ActualDP_Pa, DimlessFlow, DimlessSpeed As Double
        Dim pipe, PipeEnd, i As Integer
        Dim Psxs, Txs, Pref, Tref As Double
        Dim thePump As Pump = JctObj(jct).JPump

        If mdotOnePump >= 0.0 Then
            pipe = JctObj(jct).PipeIndex(JctEnd.IEND)
        Else
            pipe = JctObj(jct).PipeIndex(JctEnd.JEND)
        End If
        PipeEnd = FindPipeEndpoint(pipe, jct)

        'from compressor map get x, y value from total press and temp in the pipe
        Psxs = PipeObj(pipe).OutputPressureStag(PipeEnd)
        ' The inlet pipe is chosen by flow sign, and its end stagnation pressure and temperature
        ' define the map coordinates.
        Txs = PipeObj(pipe).OutputTemperatureStag(PipeEnd)

        'output is PR and speed %

        Select Case thePump.PumpConfig(thePump.CurrentConfig).CompressorMapType
            Case CompressorMapTypeEnum.TYPE_CORRECTED
                'if corrected get X and Y value
                Pref = thePump.compressorReferenceInletConditions.pressure
                Tref = thePump.compressorReferenceInletConditions.temperature

                ' Corrected flow is flow times sqrt(T/Tref) times Pref/P.
                DimlessFlow = Abs(mdotOnePump) * CommonNumbers.Sqrt(Txs / Tref) * (Pref / Psxs)

                ''Calculate Compressor X_Value = Corrected Flow / sig(T/Tref)        
                DimlessSpeed = CompressorSpeed_RPM / CommonNumbers.Sqrt(Txs / Tref)   'correct speed for compressor map based on Y value of Speed/squareroot(T/Tref)
            Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                'if non-dimen get x and y value
                DimlessFlow = Abs(mdotOnePump) * CommonNumbers.Sqrt(Txs) / Psxs
                ' The nondimensional form uses flow times sqrt(T)/P, and speed over sqrt(T) with T
                ' expressed in the pump's reference temperature units.
                DimlessSpeed = CompressorSpeed_RPM / CommonNumbers.Sqrt(Units_Mod.ConvertTemperature(CSng(Txs), "deg. R", thePump.RefInletTemperatureUnits))

        End Select

        'call interpolation

        DimlessPressureRatio = InterpolateBetweenPumpCurves(jct, DimlessFlow, DimlessSpeed)

        ' As in the ratio-curve path, the rise is inlet pressure times (ratio - 1), here always on
        ' the stagnation basis.
        ActualDP_Pa = Psxs * DimlessPressureRatio - Psxs
        ActualDP_Pa = JctObj(jct).DesignFactor * ActualDP_Pa

        Return ActualDP_Pa

    End Function

    ''' <summary>
    ''' Evaluates the curves at the two configured speeds bracketing SpeedTerm at FlowTerm, then
    ''' interpolates between them in speed; returns 0 if either raw data set is missing.
    ''' </summary>
    Private Function InterpolateBetweenPumpCurves(jct As Integer, ByVal FlowTerm As Double, ByVal SpeedTerm As Double)

        Dim pipe, DataSetIndexLower, DataSetIndexUpper, jcttype, LowerCurveIndex, UpperCurveIndex As Integer
        Dim Lower, Upper As Single
        Dim DimlessPressureRatioLower, DimlessPressureRatioUpper, RPMCurve As Double
        Dim RawDataFileNameLower, RawDataFileNameUpper As String
        Dim thePump As Pump = JctObj(jct).JPump

        'loop curves to find lower upper curve
        UpperCurveIndex = 0
        ' The search takes the first configuration whose RPM is at or above the speed, so it
        ' expects configurations to be ordered by rising RPM.
        For pipe = 1 To thePump.NumConfigs
            RPMCurve = thePump.PumpConfig(pipe).RPM
            If SpeedTerm <= RPMCurve Then
                UpperCurveIndex = pipe
                Exit For
            End If
        Next pipe

        ' Below the first curve, curves 1 and 2 are used; above the last, the final two are used;
        ' otherwise the curve found and the one before it. With curves at 1000, 2000 and 3000, a
        ' speed of 2500 uses curves 2 and 3.
        If UpperCurveIndex = 1 Then
            'special case
            LowerCurveIndex = 1
            UpperCurveIndex = 2
        ElseIf UpperCurveIndex = 0 Then
            LowerCurveIndex = thePump.NumConfigs - 1
            UpperCurveIndex = thePump.NumConfigs
        Else
            LowerCurveIndex = UpperCurveIndex - 1
        End If

        Lower = thePump.PumpConfig(LowerCurveIndex).RPM
        Upper = thePump.PumpConfig(UpperCurveIndex).RPM

        ' The current configuration's fit type decides whether both curves are read from raw data
        ' or from fourth-order polynomials.
        If thePump.PumpConfig(thePump.CurrentConfig).CurveFitType = 2 Then
            RawDataFileNameLower = thePump.PumpConfig(LowerCurveIndex).RawDataFileName
            DataSetIndexLower = RawDataManager.GetDataSetIndex(RawDataFileNameLower)

            RawDataFileNameUpper = thePump.PumpConfig(UpperCurveIndex).RawDataFileName
            DataSetIndexUpper = RawDataManager.GetDataSetIndex(RawDataFileNameUpper)

            If DataSetIndexLower > 0 AndAlso DataSetIndexUpper > 0 Then
                DimlessPressureRatioLower = RawDataManager(DataSetIndexLower).GetInterpolatedValueSolverUnits(FlowTerm, 1, True, 0, False, False, False)
                DimlessPressureRatioUpper = RawDataManager(DataSetIndexUpper).GetInterpolatedValueSolverUnits(FlowTerm, 1, True, 0, False, False, False)
            Else
                Return 0
            End If
        Else

            For jcttype = 0 To 4
                DimlessPressureRatioLower += thePump.PumpConfig(LowerCurveIndex).CurveFitConstantSolver(jcttype) * FlowTerm ^ jcttype
                DimlessPressureRatioUpper += thePump.PumpConfig(UpperCurveIndex).CurveFitConstantSolver(jcttype) * FlowTerm ^ jcttype
            Next jcttype

        End If

        ' Speeds outside the curve range are extended from the nearest pair of curves.
        Return CommonNumbers.Interpolate_Y_Double(SpeedTerm, Lower, Upper, DimlessPressureRatioLower, DimlessPressureRatioUpper)

    End Function

    Friend Function GetFlowGroupShort(ByVal Leg As Integer) As String

        If ErrorTrap Then On Error Resume Next
        Select Case SolverLegObj(Leg).FlowGroup
            Case Flow_Group.FLOW_VARIABLE
                GetFlowGroupShort = "Var"
            Case Flow_Group.FLOW_DEPENDENT
                GetFlowGroupShort = "Dep"
            Case Flow_Group.FLOW_INFLOW
                GetFlowGroupShort = "Inflow"
            Case Flow_Group.FLOW_OUTFLOW
                GetFlowGroupShort = "Outflow"
            Case Flow_Group.FLOW_CLOSED
                GetFlowGroupShort = "Closed"
        End Select
        ' The "FG: " prefix is added even when the group matched no case.
        GetFlowGroupShort = "FG: " & GetFlowGroupShort

    End Function

    Friend Function GetFlowLegUserUnits(ByRef Leg As Integer) As Single

        GetFlowLegUserUnits = SolverLegObj(Leg).FlowLegUserUnits

    End Function

    Private Function GetGammaAtSprayJct(ByRef JctIndex As Integer) As Double
        ' spray junctions

        Dim i As Integer
        Dim EndPipe As Integer
        Dim NumPipesWithInflow As Integer
        Dim TotalGamma As Double
        Dim PipeGamma As Double


        'calc gamma at this spray junct
        'take from the only inflow, or average gamma if more than one pipe has inflow
        With JctObj(JctIndex)

            'check if there is an inspipe
            PipeGamma = -1
            For i = 1 To .NumberOfPipes

                'deal with spray junction exit
                If PipeObj(.PipeIndex(i)).OutputFlowPipe > 0 Then
                    If Not Sign(.PipeIndexSigned(i)) = Sign(PipeObj(.PipeIndex(i)).OutputFlowPipe) Then
                        EndPipe = FindPipeEndpoint(.PipeIndex(i), JctIndex)
                        PipeGamma = PipeObj(.PipeIndex(i)).OutputGamma(EndPipe)
                        If PipeGamma = 0 Then PipeGamma = 1.4
                        Exit For
                    End If
                End If

            Next i

            ' Without such a pipe, gamma is averaged over every pipe with positive flow; for
            ' example, 1.3 and 1.4 give 1.35.
            If PipeGamma < 0 Then
                'if not, find average
                NumPipesWithInflow = 0
                PipeGamma = 0
                For i = 1 To .NumberOfPipes
                    If PipeObj(.PipeIndex(i)).OutputFlowPipe > 0 Then
                        EndPipe = FindPipeEndpoint(.PipeIndex(i), JctIndex)
                        PipeGamma += (PipeObj(.PipeIndex(i)).OutputGamma(EndPipe))
                        NumPipesWithInflow += 1
                    End If
                Next i

                ' The count is kept at least 1 and a zero sum becomes 1.4, so a junction with no
                ' qualifying pipes returns 1.4.
                If NumPipesWithInflow = 0 Then NumPipesWithInflow = 1
                If PipeGamma = 0 Then PipeGamma = 1.4
                GetGammaAtSprayJct = PipeGamma / NumPipesWithInflow
            Else
                GetGammaAtSprayJct = PipeGamma
            End If

        End With

    End Function

    Private Sub DbgDisplayLegAndChokeStatus()

        Dim Leg As Integer

        ' Prints each solver leg's type, choke status and flow group as one line of debug output.
        For Leg = 1 To NumSolverLegObjs
            Debug.Print("Leg= " & CStr(Leg) & ": " & GetLegTypeShort(Leg) & ", " & GetChokeStatusShort(Leg) & ", " & GetFlowGroupShort(Leg))
        Next

    End Sub

End Module
