' Updates solver state after each pass over a network of pipes, junctions and solver legs, all
' held in the shared arrays PipeObj, JctObj, SolverLegObj and InternalPipeResults. It fills
' saturation temperatures at each pipe's axial points and sorts legs into flow groups by a
' recursive walk across junctions. For fixed-flow legs it sets the unknown end pressure and
' derives a leg resistance, RLeg = ΔP / flow². CalcFlow_Arrow inverts that same relation as flow =
' √(ΔP / RLeg) for variable legs. The module also carries a virial enthalpy correction with its
' iterative inverse and refreshes special-valve flow areas and compressor efficiency and power.
Option Strict Off
Option Explicit On
Partial Module SOLVMOD2

    ' UpdateTSatForAxialPoints - Updates the saturation temperature for each axial
    '   point in the solution.
    Friend Sub UpdateTSatForAxialPoints()
        Dim PartPress As Single
        Dim PipeIndex As Integer
        Dim SectIndex As Integer
        Dim MaxSectIndex As Integer
        Dim Pressure As Single
        Dim VSatFlag As Integer
        Dim StmParam1 As Fluid_Mod.stmcalcPropEnum
        Dim StmParam2 As Fluid_Mod.stmcalcPropEnum
        Dim StmParam3 As Fluid_Mod.stmcalcPropEnum
        Dim StmParam4 As Double
        Dim TSatPartialPure As Single
        Dim VaporSatTemp As Single
        Dim FluidIndex As Integer
        Dim ComponentIndex As Integer
        Dim PureFluidArray() As Double

        ' Every pipe's four lists are cleared first, so each pass adds its keyed entries to empty
        ' lists.
        For PipeIndex = 1 To MaxPipeIndex
            PipeObj(PipeIndex).TSatInList.Clear()
            PipeObj(PipeIndex).TSatOutList.Clear()
            PipeObj(PipeIndex).PartPressInList.Clear()
            PipeObj(PipeIndex).PartPressOutList.Clear()
            MaxSectIndex = PipeObj(PipeIndex).NumCompSections
            ' Sections run from 0 to NumCompSections inclusive, so three sections give four axial
            ' points (0, 1, 2, 3). Only point 0 feeds the inlet lists and only the last point
            ' feeds the outlet lists; interior points set only TSat. With NumCompSections = 0 the
            ' single point counts as the inlet, because the SectIndex = 0 test comes first.
            For SectIndex = 0 To MaxSectIndex
                Select Case ComponentData.SystemData.DatabaseSource
                    Case 4
                        Pressure = InternalPipeResults(PipeIndex, SectIndex).p
                        ' The section pressure is passed through PressureLimit before any property
                        ' lookup, in each branch that uses it.
                        Pressure = PressureLimit(Pressure)

                        ' Calculate saturation temperature from the pressure
                        StmParam1 = Fluid_Mod.stmcalcPropEnum.stmcalcPressure
                        StmParam2 = Fluid_Mod.stmcalcPropEnum.stmcalcSaturatedVapor
                        StmParam3 = Fluid_Mod.stmcalcPropEnum.stmcalcTemperature
                        ' The selectors ask for the temperature of saturated vapour at the given
                        ' pressure. StmParam4 is passed without ever being assigned here.
                        VaporSatTemp = SteamCalcProp(StmParam1, StmParam2, StmParam3, Pressure, StmParam4)

                        ' A non-positive result is treated as a failed lookup and replaced by what
                        ' GetSpecialOutputFlags returns for selector 4, so neither zero nor a
                        ' negative value reaches the lists.
                        If VaporSatTemp <= 0 Then
                            VaporSatTemp = GetSpecialOutputFlags(4, False)
                        End If
                        If SectIndex = 0 Then
                            ' Single-fluid branches store their value under key 1, while the
                            ' mixture branch keys its entries by component index.
                            PipeObj(PipeIndex).TSatInList.Add(1, VaporSatTemp)
                        ElseIf SectIndex = PipeObj(PipeIndex).NumCompSections Then
                            PipeObj(PipeIndex).TSatOutList.Add(1, VaporSatTemp)
                        End If
                    Case 1
                        Pressure = InternalPipeResults(PipeIndex, SectIndex).p
                        Pressure = PressureLimit(Pressure)
                        ' This branch stores whatever GetSaturationTemperatureAFTFluid returns,
                        ' with no check for a non-positive value.
                        VaporSatTemp = GetSaturationTemperatureAFTFluid(Pressure)
                        If SectIndex = 0 Then
                            PipeObj(PipeIndex).TSatInList.Add(1, VaporSatTemp)
                        ElseIf SectIndex = PipeObj(PipeIndex).NumCompSections Then
                            PipeObj(PipeIndex).TSatOutList.Add(1, VaporSatTemp)
                        End If
                    Case 2, 6
                        ' Starting at -1 lets the running Maximum take the first real component
                        ' value. If no component has a positive mass fraction, the point's TSat
                        ' stays -1.
                        VaporSatTemp = -1
                        If SectIndex = 0 Then
                            ' The holders are filled only at the inlet point. Later sections of
                            ' the same pipe reuse these mass and mole fractions, so the section
                            ' loop must start at 0. The saved concentrations are restored after
                            ' the last section, because SetPurePipeConcentration below overwrites
                            ' them.
                            PipeObj(PipeIndex).SaveRestoreConcentrations(saverestoreEnum.dataSave) ' Save Concentration into a copy concentration array
                            For FluidIndex = 1 To NumberOfPureFluids
                                MassFractionHolder(FluidIndex) = PipeObj(PipeIndex).OutputConc(FluidIndex)
                            Next
                            ' The mole fractions used for the partial pressures below come from
                            ' this call.
                            SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                        End If
                        ' Calculate saturation temperature and partial pressure of each pure fluid
                        For ComponentIndex = 1 To NumberOfPureFluids
                            ' A component with zero mass fraction gets no list entry and has no
                            ' effect on the maximum.
                            If MassFractionHolder(ComponentIndex) > 0 Then
                                ' This switches the pipe to the single component before its
                                ' lookup. That is why the pipe's concentrations were saved at the
                                ' inlet point.
                                SetPurePipeConcentration(PipeIndex, ComponentIndex)
                                Pressure = InternalPipeResults(PipeIndex, SectIndex).p
                                Pressure = PressureLimit(Pressure)
                                ' Calculate partial pressure for each components based on molar concentration - mole fraction
                                PartPress = Pressure * MoleFractionHolder(ComponentIndex)
                                ' With several pure fluids, the property library is reloaded from
                                ' the pipe's current concentrations, which
                                ' SetPurePipeConcentration has just changed. Source 2 or 3 uses
                                ' Chempak and source 6 uses UpdateSTPConditions.
                                If NumberOfPureFluids > 1 Then
                                    If ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 3 Then
                                        Chempak.AFTSetConcentrations(NumberOfPureFluids, PipeIndex, ComponentData.objtypesEnum.objtypePipe, True)
                                    ElseIf ComponentData.SystemData.DatabaseSource = 6 Then
                                        UpdateSTPConditions(CShort(PipeIndex), ComponentData.objtypesEnum.objtypePipe)
                                    End If
                                End If
                                If ComponentData.SystemData.DatabaseSource = 6 Then
                                    Call RefProp.ConfigCompositionArray_SingleFLuid(PureFluidIR(ComponentIndex), PureFluidArray)
                                    ' RefProp gets a one-fluid composition array and is asked for
                                    ' the saturation temperature at the partial pressure, with 0.0
                                    ' passed as the temperature argument.
                                    TSatPartialPure = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.SaturationTemperature, PartPress, 0.0, PureFluidArray, 1, False, False, "")
                                Else
                                    ' Any other source in this branch gets the component's
                                    ' saturation value from Chempak at the partial pressure.
                                    TSatPartialPure = Chempak.AFTGetChempakPropertyPT(1, PartPress, 0.0, -1, VSatFlag, 0, True, 1)
                                End If
                                If SectIndex = 0 Then
                                    PipeObj(PipeIndex).TSatInList.Add(ComponentIndex, TSatPartialPure)
                                    PipeObj(PipeIndex).PartPressInList.Add(ComponentIndex, PartPress)
                                ElseIf SectIndex = PipeObj(PipeIndex).NumCompSections Then
                                    PipeObj(PipeIndex).TSatOutList.Add(ComponentIndex, TSatPartialPure)
                                    PipeObj(PipeIndex).PartPressOutList.Add(ComponentIndex, PartPress)
                                End If
                                ' The mixture's TSat is the highest component saturation
                                ' temperature. For components at 300 and 350, the point gets 350.
                                VaporSatTemp = CSng(CommonNumbers.Maximum(VaporSatTemp, TSatPartialPure))
                            End If
                        Next ComponentIndex
                        ' When NumCompSections is 0, save and restore both happen during point 0.
                        ' The library concentrations are reset after the restore so the next pipe
                        ' does not see single-component data.
                        If SectIndex = PipeObj(PipeIndex).NumCompSections Then  ' Restore Concentration in the component solved last
                            PipeObj(PipeIndex).SaveRestoreConcentrations(saverestoreEnum.dataRestore)
                            If NumberOfPureFluids > 1 Then
                                Chempak.AFTSetConcentrations(NumberOfPureFluids, PipeIndex, ComponentData.objtypesEnum.objtypePipe, True)
                            End If
                        End If
                    Case Else
                        ' Database sources not handled above get the flag value for selector 3 and
                        ' leave all four lists empty.
                        VaporSatTemp = GetSpecialOutputFlags(3, False)
                End Select
                ' Save the value into the internal pipe results for each axial point
                InternalPipeResults(PipeIndex, SectIndex).TSat = VaporSatTemp
            Next SectIndex
        Next PipeIndex

    End Sub

    ''' <summary>
    ''' The walk crosses StartLeg to its far junction, the end that is not StartJct, and looks at
    ''' the other legs meeting there. StartLeg's group becomes the lowest value those legs allow,
    ''' starting from 5. Example: a neighbour with group 3 lowers it to 3, and a Variable neighbour
    ''' then caps it at 2, giving 2.
    ''' </summary>
    Private Sub SetFlowGroup(ByRef StartLeg As Integer, ByRef StartJct As Integer, ByRef NewGroupType As Integer, ByRef LegDone() As Integer)
        ' This function recursively sets the flow group type according to the
        ' available flow paths.
        '
        ' Parameters:
        '    StartLeg - Leg to start search
        '    StartJct - Jct from which recursive search begins
        '    NewGroupType - Minimum group type at end of search
        '    LegDone() - Legs traversed to date, negative at end of search

        Dim FlowDirection As Integer
        Dim LegIndex As Integer
        Dim TempGroupType As Integer
        Dim JctIndex As Integer

        ' In EXE_Mode, run-time errors in this routine are passed over instead of raised.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' The far junction is taken as LastJctIndex unless that equals StartJct. If it is 0, the
        ' routine returns without changing NewGroupType, LegDone or the leg's FlowGroup.
        JctIndex = SolverLegObj(StartLeg).LastJctIndex
        If JctIndex = StartJct Then JctIndex = SolverLegObj(StartLeg).FirstJctIndex
        If JctIndex = 0 Then
            Return
        End If

        ' Initialize NewGroupType to the highest group
        NewGroupType = 5
        ' A leg marked 1 (in progress) or -1 (finished) is non-zero and therefore skipped by later
        ' visits, so the recursion cannot loop around a cycle of legs.
        LegDone(StartLeg) = 1
        For FlowDirection = 1 To JctObj(JctIndex).NumLegsAtJct
            LegIndex = JctObj(JctIndex).LegsAtJct(FlowDirection)
            If LegIndex <> StartLeg And LegDone(LegIndex) = 0 Then
                ' A negative product of FlowLeg and the signed entry means the leg's flow opposes
                ' the junction's sign convention. A neighbour in that direction that already has a
                ' nonzero group lends its group directly.
                If SolverLegObj(LegIndex).FlowLeg * Math.Sign(JctObj(JctIndex).LegsAtJctSigned(FlowDirection)) < 0 And SolverLegObj(LegIndex).FlowGroup <> 0 Then

                    Select Case SolverLegObj(LegIndex).LegType
                        ' Leg types in the enum range from Summed to DependentDirect cap the
                        ' result at 2 and skip the group comparison.
                        Case SolverLegObject.legtypeEnum.legtypeSummed To SolverLegObject.legtypeEnum.legtypeDependentDirect
                            If NewGroupType > 2 Then NewGroupType = 2
                            GoTo NextLeg6
                    End Select

                    If NewGroupType > SolverLegObj(LegIndex).FlowGroup Then
                        NewGroupType = SolverLegObj(LegIndex).FlowGroup
                    End If
                Else
                    ' This branch handles neighbours with the other flow direction or with a group
                    ' still at 0.
                    Select Case SolverLegObj(LegIndex).LegType
                        ' A closed neighbour contributes nothing.
                        Case SolverLegObject.legtypeEnum.legtypeClosed
                        Case SolverLegObject.legtypeEnum.legtypeSetExternal
                            ' A SetExternal neighbour lowers the group only when its product is
                            ' negative and the group is still 5, and then lowers it to 2.
                            If SolverLegObj(LegIndex).FlowLeg * Math.Sign(JctObj(JctIndex).LegsAtJctSigned(FlowDirection)) < 0 Then
                                If NewGroupType > 4 Then
                                    NewGroupType = 2
                                End If
                            End If
                        Case SolverLegObject.legtypeEnum.legtypeSummed, SolverLegObject.legtypeEnum.legtypeSetInternal
                            If SolverLegObj(LegIndex).FlowLeg * Math.Sign(JctObj(JctIndex).LegsAtJctSigned(FlowDirection)) < 0 Then
                                ' The recursion walks on from this neighbour away from the shared
                                ' junction. The minimum it returns in TempGroupType is folded in.
                                SetFlowGroup(LegIndex, JctIndex, TempGroupType, LegDone)
                                If NewGroupType > TempGroupType Then NewGroupType = TempGroupType
                            End If
                        Case SolverLegObject.legtypeEnum.legtypeDependentIndirect, SolverLegObject.legtypeEnum.legtypeDependentDirect
                            If NewGroupType > 2 Then
                                NewGroupType = 2
                            End If
                        Case SolverLegObject.legtypeEnum.legtypeVariable
                            If NewGroupType > 2 Then
                                NewGroupType = 2
                            End If
                    End Select
                End If
            End If
NextLeg6:
        Next FlowDirection

        ' A result still at 5 means no neighbour lowered it. A junction with only one leg gives 2;
        ' otherwise StartLeg's own type decides, and a type not listed here leaves 5.
        If NewGroupType = 5 Then
            If JctObj(JctIndex).NumLegsAtJct = 1 Then
                NewGroupType = 2
            Else

                Select Case SolverLegObj(StartLeg).LegType
                    Case SolverLegObject.legtypeEnum.legtypeClosed
                        NewGroupType = 4
                    Case SolverLegObject.legtypeEnum.legtypeSetExternal
                        NewGroupType = 2
                    Case SolverLegObject.legtypeEnum.legtypeSummed, SolverLegObject.legtypeEnum.legtypeSetInternal
                        NewGroupType = 2
                    Case SolverLegObject.legtypeEnum.legtypeDependentIndirect
                        NewGroupType = 1
                    Case SolverLegObject.legtypeEnum.legtypeVariable
                        NewGroupType = 0
                End Select

            End If

        End If

        ' The final value is stored and the leg is marked -1, so it is never walked again in this
        ' search.
        SolverLegObj(StartLeg).FlowGroup = CType(NewGroupType, SolverLegObject.leggroupEnum)
        LegDone(StartLeg) = -1
    End Sub

    ' Enthalpy corrected with the generalized virial correlation
    Private Function CalcGeneralizedEnthalpy(ByVal T1 As Double, ByVal P1 As Double, ByVal Pipe As Integer) As Double

        Dim gas As Integer
        Dim h0 As Double
        Dim Y1 As Single
        Dim Tr1 As Single
        Dim B0 As Single
        Dim B1 As Single
        Dim B01 As Single
        Dim B11 As Single
        Dim AcentricFactor As Single

        gas = 1
        Y1 = P1 / Pc_Prop(gas)
        AcentricFactor = ComponentData.SystemData.ProjectFluid(gas).AcentricFactor
        CalcGeneralizedEnthalpy = CalcRefEnthalpy(T1, Pipe)

        Tr1 = T1 / Tc_Prop(gas)
        B0 = 0.083 - 0.422 / Tr1 ^ 1.6
        B1 = 0.139 - 0.172 / Tr1 ^ 4.2
        ' B01 and B11 are the derivatives of B0 and B1 with respect to Tr.
        B01 = 0.675 / Tr1 ^ 2.6
        B11 = 0.722 / Tr1 ^ 5.2

        h0 = Rg_Prop(gas) * Tc_Prop(gas) * Y1 * (B0 - Tr1 * B01 + AcentricFactor * (B1 - Tr1 * B11))

        CalcGeneralizedEnthalpy = CalcGeneralizedEnthalpy + h0
    End Function

    ' Temperature from enthalpy with the generalized virial correlation
    Private Function CalcGeneralizedTemp(ByRef H1 As Double, ByRef P1 As Double, ByRef Pipe As Integer) As Double

        Dim gas As Integer
        Dim h0 As Double
        Dim Y1 As Single
        Dim Tr1 As Single
        Dim B0 As Single
        Dim B1 As Single
        Dim B01 As Single
        Dim B11 As Single
        Dim AcentricFactor As Single
        Dim T1 As Double
        Dim T0 As Double
        Dim CalcGenTemp As Double
        Dim Diff As Double
        Dim TDEC As Double
        Dim IterationCount As Long

        gas = 1
        Y1 = P1 / Pc_Prop(gas)
        AcentricFactor = ComponentData.SystemData.ProjectFluid(gas).AcentricFactor
        ' The given enthalpy itself is the first estimate of the ideal enthalpy.
        T1 = H1
        IterationCount = 0
        Do
            IterationCount = IterationCount + 1
            T0 = T1
            CalcGenTemp = CalcRefTemp(T1, P1, Pipe)
            If FatalSolverErrorExists() Then Exit Function
            Tr1 = CalcGenTemp / Tc_Prop(gas)
            B0 = 0.083 - 0.422 / Tr1 ^ 1.6
            B1 = 0.139 - 0.172 / Tr1 ^ 4.2
            B01 = 0.675 / Tr1 ^ 2.6
            B11 = 0.722 / Tr1 ^ 5.2
            h0 = Rg_Prop(gas) * Tc_Prop(gas) * Y1 * (B0 - Tr1 * B01 + AcentricFactor * (B1 - Tr1 * B11))
            T1 = H1 - h0
            ' Near zero the test uses an absolute change of 1e-5, which avoids dividing by a tiny
            ' T1; elsewhere it uses a relative change of 1e-6.
            If Math.Abs(T1) < 1.0 Then
                Diff = Math.Abs(T1 - T0)
                TDEC = 0.00001
            Else
                Diff = Math.Abs((T1 - T0) / T1)
                TDEC = 0.000001
            End If
        Loop Until Diff < TDEC Or IterationCount > ComponentData.SolutionData.Max_Local_Iterations

        ' The loop ends on convergence or once the count exceeds Max_Local_Iterations, whichever
        ' comes first.
        CalcGeneralizedTemp = CalcGenTemp
        ' Hitting the limit is an error only if Diff is still over ten times the tolerance. With
        ' the 1e-6 relative test, a final Diff of 5e-6 is accepted and 2e-5 sets
        ' GENERALIZED_ENTHALPY_ERROR.
        If IterationCount > ComponentData.SolutionData.Max_Local_Iterations And Diff > TDEC * 10.0 Then
            If Not EXE_Mode Then Debug.Assert(False)
            SolverError = SolverErrorEnum.GENERALIZED_ENTHALPY_ERROR
        End If

    End Function

    ''' <summary>
    ''' For variable legs, the new flow comes from the stagnation pressure difference through ΔP =
    ''' RLeg·flow². Choked legs scale flow with upstream pressure instead. Closed and topping legs
    ''' get zero, and any other leg type keeps its previous flow.
    ''' </summary>
    Friend Sub CalcFlow_Arrow(ByRef Leg As Integer,
                        ByRef NewFlow As Double,
                        ByRef ChokeStatusChange As Boolean)

        ' This subroutine calculates the leg flow from pressure drop across leg.
        '
        ' Parameters
        '      Leg - solver leg index
        '      NewFlow - new leg flow
        '      ChokeStatusChange - flag to indicate a change in choke status

        Dim JctIndexUp As Integer
        Dim JctIndexDown As Integer
        Dim PipeIndexUp As Integer
        Dim PipeIndexDown As Integer
        Dim PipeEndptIndexUp As Integer
        Dim FluidPhase As Integer
        Dim DP As Double

        With SolverLegObj(Leg)
            ' Upstream and downstream ends follow the sign of the previous flow, and zero flow
            ' counts as forward.
            If .FlowLeg >= 0.0 Then
                JctIndexUp = .FirstJctIndex
                JctIndexDown = .LastJctIndex
                PipeEndptIndexUp = .PipeIndex(1)
            Else
                JctIndexUp = .LastJctIndex
                JctIndexDown = .FirstJctIndex
                PipeEndptIndexUp = .LastPipeIndex(False)
            End If
            ' This holds the endpoint of the upstream pipe at the upstream junction. It indexes
            ' that pipe's pressure array when the upstream junction is a controlling pump or a
            ' PRV.
            PipeIndexUp = FindPipeEndpoint(PipeEndptIndexUp, JctIndexUp)
            If .FlowLeg >= 0.0 Then
                PipeIndexDown = .LastPipeIndex(False)
            Else
                PipeIndexDown = .PipeIndex(1)
            End If

            ' Starting from the previous flow means any choke status not handled below leaves the
            ' flow unchanged.
            NewFlow = .FlowLeg  ' previous leg flow
            If .LegType = SolverLegObject.legtypeEnum.legtypeVariable Then  ' standard leg
                Select Case .ChokeStatus

                    Case ChokeParams.UNCHOKED, ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW
                        If JctObj(JctIndexDown).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                            If Not IsSourceJctStagnation(JctIndexDown) Then
                                ' For a downstream known-pressure junction not at stagnation,
                                ' Po_From_Ho_P runs before DP is formed, so DP uses the junction
                                ' pressure as it stands after the call.
                                FluidPhase = Po_From_Ho_P(JctIndexDown, Leg)
                                If FatalSolverErrorExists() Then
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' At a pump in control state 5 or above, or at a PRV, the upstream
                        ' pressure is read from the pipe end rather than the junction.
                        If Pump_Mod.PumpCtrlState(JctIndexUp) >= 5 Or JctIsPRV(JctIndexUp) Then
                            DP = PipeObj(PipeEndptIndexUp).OutputPressureStag(PipeIndexUp) - JctObj(JctIndexDown).OutputPressureStag + .dPAddLeg
                        Else
                            If .FlowLeg >= 0.0 Then   ' Flow up to down
                                DP = JctObj(JctIndexUp).OutputPressureStag - JctObj(JctIndexDown).OutputPressureStag + .dPAddLeg
                            Else
                                DP = JctObj(JctIndexUp).OutputPressureStag - JctObj(JctIndexDown).OutputPressureStag - .dPAddLeg
                            End If
                        End If
                        If .FlowLeg <> 0 Then
                            ' Example: FlowLeg = −2, DP = 8, RLeg = 2 gives sign(−16)·√4 = −2.
                            ' Positive DP keeps the current direction; negative DP reverses it.
                            NewFlow = Math.Sign(DP * .FlowLeg) * Math.Sqrt(Math.Abs(DP / .RLeg))
                        Else ' initial flow may be 0
                            ' With no previous flow the forward orientation is used and DP alone
                            ' sets the sign. DP = −8 and RLeg = 2 give −2.
                            NewFlow = Math.Sign(DP) * Math.Sqrt(Math.Abs(DP / .RLeg))
                        End If

                    Case ChokeParams.CHOKED_REGULAR
                        If JctObj(JctIndexDown).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                            If Not IsSourceJctStagnation(JctIndexDown) Then
                                FluidPhase = Po_From_Ho_P(JctIndexDown, Leg)
                                If FatalSolverErrorExists() Then
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' Choked flow scales with upstream stagnation pressure over RLegChoke and
                        ' keeps the direction of the previous flow.
                        NewFlow = JctObj(JctIndexUp).OutputPressureStag / .RLegChoke
                        If .FlowLeg < 0.0 Then NewFlow = -NewFlow

                    Case ChokeParams.BOUNDED_REGULAR, ChokeParams.BOUNDED_FACTORED
                        NewFlow = .FlowLeg  ' do not change flow
                End Select
            ElseIf .LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                NewFlow = 0.0

            ElseIf .LegType = SolverLegObject.legtypeEnum.legtypeTopping Then
                NewFlow = 0.0

            Else  ' summed leg
                NewFlow = .FlowLeg  ' do not change flow
            End If
        End With
    End Sub

    ''' <summary>
    ''' This handles fixed-flow legs, which excludes variable and closed legs. It sets the pressure
    ''' at the unknown end, chosen by UnknownPressureEndPoint (1 upstream, 2 downstream) or by the
    ''' junction index. It then recomputes RLeg so that CalcFlow_Arrow would give back the same
    ''' flow.
    ''' </summary>
    Private Sub UpdateLegWithKnownFlow(ByRef Leg As Integer, ByVal UnknownPressureEndPoint As Integer, Optional ByVal UnknownPressureJctIndex As Integer = 0)

        ' This subroutine updates leg resistance or sets leg pressure drops for
        '      legs with known flows

        Dim CavitationFlag As Boolean
        Dim PO As Double
        Dim LegPressureWithKnownFlow As Double
        Dim PipeIndex As Integer
        Dim SrcJctIndex As Integer
        Dim SnkJctIndex As Integer
        Dim SnkPipeIndex As Integer
        Dim SnkEndptIndex As Integer
        Dim SrcEndptIndex As Integer
        Dim JctPressureSrcSave As Double
        Dim JctPressureUpSave As Double
        Dim FlowSign As Integer
        Dim ChokeFlag As Integer
        Dim PtEnd As Double

        With SolverLegObj(Leg)
            If (.LegType = SolverLegObject.legtypeEnum.legtypeVariable Or .LegType = SolverLegObject.legtypeEnum.legtypeClosed) Then
                Exit Sub
            End If


            ' With zero flow only the hydrostatic difference applies. RLeg is left as it was,
            ' since dividing by the squared flow is impossible here.
            If .FlowLeg = 0.0 Then
                ' No change in pressure across leg
                If UnknownPressureEndPoint = 2 Then
                    SrcJctIndex = .FirstJctIndex
                    SnkJctIndex = .LastJctIndex
                    PipeIndex = .PipeIndex(1)
                    ' For endpoint 2 the sink is the last junction, so the leg's last pipe is the
                    ' one whose end pressure is set. Any other endpoint value makes the first
                    ' junction the sink.
                    PipeIndex = .LastPipeIndex(False)
                Else
                    SrcJctIndex = .LastJctIndex
                    SnkJctIndex = .FirstJctIndex
                    PipeIndex = .PipeIndex(1)
                End If
                JctObj(SnkJctIndex).OutputPressureStag = JctObj(SrcJctIndex).OutputPressureStag - .LegDP_Hydro
                SnkEndptIndex = FindPipeEndpoint(PipeIndex, SnkJctIndex)
                PipeObj(PipeIndex).OutputPressureStag(SnkEndptIndex) = JctObj(SnkJctIndex).OutputPressureStag
            Else ' .FlowLeg <> 0.0
                ' Pressure change for finite flow
                If .FlowLeg > 0.0 Then  ' from first jct to last jct
                    SrcJctIndex = .FirstJctIndex
                    SnkJctIndex = .LastJctIndex
                    FlowSign = 1
                Else  ' from last jct to first jct in leg
                    SrcJctIndex = .LastJctIndex
                    SnkJctIndex = .FirstJctIndex
                    FlowSign = -1
                End If

                ' Determine pressure for unknown pressure
                If UnknownPressureEndPoint = 1 Or _
                   (UnknownPressureJctIndex = .FirstJctIndex And .FlowLeg >= 0 Or _
                   UnknownPressureJctIndex = .LastJctIndex And .FlowLeg < 0) Then
                    ' Need upstream leg pressure
                    If .FlowLeg > 0.0 Then
                        ' For positive flow the leg's first pipe touches the source junction;
                        ' otherwise the last pipe does.
                        PipeIndex = .PipeIndex(1)  ' pipe downstream of src jct
                    Else
                        PipeIndex = .LastPipeIndex(False)   ' pipe upstream of src jct
                    End If
                    SrcEndptIndex = FindPipeEndpoint(PipeIndex, SrcJctIndex)
                    If JctObj(SrcJctIndex).JctType = JunctionTypeEnum.FLOW_KNOWN Then
                        ' A flow-known source gets its stagnation temperature recomputed from the
                        ' pipe end's static state. An open PSV or a suction-pressure pump has its
                        ' known pressure adjusted on its first pipe instead.
                        JctObj(SrcJctIndex).OutputTemperatureStag = TStag(PipeIndex, Temperature_InFlowPipe(SrcJctIndex), PipeObj(PipeIndex).OutputPressureStatic(SrcEndptIndex), PipeObj(PipeIndex).OutputMachNumber(SrcEndptIndex), PipeObj(PipeIndex).OutputGamma(SrcEndptIndex), PipeObj(PipeIndex).OutputRg(SrcEndptIndex), -1)
                    ElseIf JctIsPSV(SrcJctIndex) And JctObj(SrcJctIndex).GetJctState = jctstatusEnum.jctstatusOpen Then
                        PipeIndex = JctObj(SrcJctIndex).PipeIndex(1)
                        SrcEndptIndex = FindPipeEndpoint(PipeIndex, SrcJctIndex)
                        Call AdjustKnownStaticPo_Jct(SrcJctIndex, PipeIndex, SrcEndptIndex)
                    ElseIf JctIsControlSuctionPressurePump(SrcJctIndex) Then
                        PipeIndex = JctObj(SrcJctIndex).PipeIndex(1)
                        SrcEndptIndex = FindPipeEndpoint(PipeIndex, SrcJctIndex)
                        Call AdjustKnownStaticPo_Jct(SrcJctIndex, PipeIndex, SrcEndptIndex)
                    End If
                    ' The source pressure is saved because the search below may change it, and
                    ' some control junctions must keep it.
                    JctPressureSrcSave = JctObj(SrcJctIndex).OutputPressureStag
                    PipeIndex = 0
                    Call SetPipesChokeStatus(Leg, 0, 0)
                    ' The search starts with PipeIndex at 0 and repeats until a call leaves it at
                    ' 0. A fatal error exits before RLeg is touched.
                    Do
                        Call FindUpPressure_KnownMdot(.FlowLeg, Leg, PipeIndex)  ' change downstream pressure to achieve mdot
                        If FatalSolverErrorExists() Then
                            Exit Sub
                        End If
                    Loop Until PipeIndex = 0
                    ' And binds tighter than Or, so the saved pressure returns for three cases.
                    ' These are an open PSV or FCV with flow ≥ 0, any flow pump, and a
                    ' suction-pressure pump with flow ≥ 0.
                    If (JctIsPSV(SrcJctIndex) Or JctIsFCV(SrcJctIndex)) And JctObj(SrcJctIndex).GetJctState = jctstatusEnum.jctstatusOpen And .FlowLeg >= 0.0 Or JctIsFlowPump(SrcJctIndex) Or JctIsControlSuctionPressurePump(SrcJctIndex) And .FlowLeg >= 0.0 Then
                        JctObj(SrcJctIndex).OutputPressureStag = JctPressureSrcSave ' do not change pressure
                    ElseIf (JctIsPRV(SrcJctIndex) And JctObj(SrcJctIndex).GetJctState = jctstatusEnum.jctstatusOpen And .FlowLeg < 0.0) Or (JctIsControlDischargePressurePump(SrcJctIndex) And .FlowLeg < 0.0) Then
                        ' For an open PRV or a discharge-pressure pump with reverse flow, the
                        ' computed pressure moves to end 2 of the leg's last pipe, and the
                        ' junction gets its saved value back.
                        PipeObj(.LastPipeIndex(False)).OutputPressureStag(2) = JctObj(SrcJctIndex).OutputPressureStag 'change backpressure of pipe upstream of the control jct
                        JctObj(SrcJctIndex).OutputPressureStag = JctPressureSrcSave
                    End If
                    With JctObj(SnkJctIndex)
                        If .JctType = 4 Then
                            If Not IsSourceJctStagnation(SnkJctIndex) Then
                                SnkPipeIndex = .PipeIndex(1)
                                If SnkPipeIndex = 0 Then SnkPipeIndex = .PipeIndex(2)
                                SnkEndptIndex = FindPipeEndpoint(SnkPipeIndex, SnkJctIndex)
                                'Static Pressure is the starting point of the Ideal Process
                                PtEnd = PStag(SnkPipeIndex, .OutputPressureStatic, PipeObj(SnkPipeIndex).OutputMachNumber(SnkEndptIndex), PipeObj(SnkPipeIndex).OutputGamma(SnkEndptIndex), PipeObj(SnkPipeIndex).OutputRg(SnkEndptIndex), PipeObj(SnkPipeIndex).OutputTemperatureStag(SnkEndptIndex), PipeObj(SnkPipeIndex).OutputTemperatureStatic(SnkEndptIndex), -1)
                                ' The sink moves only halfway toward the stagnation value built
                                ' from its static pressure. For example, 100 with PtEnd = 110
                                ' becomes 105.
                                .OutputPressureStag = .OutputPressureStag + 0.5 * (PtEnd - .OutputPressureStag)
                            End If
                        End If
                        LegPressureWithKnownFlow = (.OutputPressureStag)
                    End With
                ElseIf UnknownPressureEndPoint = 2 Or _
                  (UnknownPressureJctIndex = .LastJctIndex And .FlowLeg >= 0.0 Or _
                  UnknownPressureJctIndex = .FirstJctIndex And .FlowLeg < 0.0) Then
                    ' Need downstream leg pressure
                    ChokeFlag = 0
                    SetPipesChokeStatus(Leg, 0, 0)
                    SolverLegObj(Leg).ChokeStatus = ChokeParams.UNCHOKED
                    ' Choke status is cleared first, so LegCalcKnownMdot solves for the outlet
                    ' pressure PO as if unchoked.
                    Call LegCalcKnownMdot(Leg, .FlowLeg, PO, CavitationFlag, 0, 0.99, True, True)
                    LegPressureWithKnownFlow = PO

                    ' A result counts as valid only if PO is positive and no cavitation is
                    ' flagged. PRV, PSV and pump-controlled sinks keep their own pressure.
                    If PO > 0.0 And Not CavitationFlag Then ' solution is valid
                        ' Set unknown jct pressure
                        If JctIsPRV(SnkJctIndex) Or JctIsPSV(SnkJctIndex) Then
                            ' do nothing
                        ElseIf Pump_Mod.PumpCtrlState(SnkJctIndex) >= 5 Then
                            ' do nothing
                        Else
                            JctObj(SnkJctIndex).OutputPressureStag = PO
                        End If
                        SolverLegObj(Leg).ChokeStatus = ChokeParams.UNCHOKED
                    Else
                        ' The solution for the flow returns the minimum allowed pressure
                        If JctIsPRV(SnkJctIndex) Then
                            ' do nothing
                        ElseIf Pump_Mod.PumpCtrlState(SnkJctIndex) >= 5 Then
                            ' do nothing
                        Else
                            ' When the leg cannot pass the set flow, the sink drops to the minimum
                            ' allowed pressure, except at a PRV or a controlling pump.
                            ' LegPressureWithKnownFlow still holds PO.
                            JctObj(SnkJctIndex).OutputPressureStag = ComponentData.SolutionData.PressureMinAllowed
                        End If
                        SolverLegObj(Leg).ChokeStatus = ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW
                    End If
                End If
                ' Compute leg pressure drop
                If JctIsFCV(SrcJctIndex) Or JctIsFlowPump(SrcJctIndex) Then
                    ' An FCV or flow pump at the source takes its upstream pressure from the
                    ' matching end of its second pipe rather than from the junction.
                    PipeIndex = JctObj(SrcJctIndex).PipeIndex(2)
                    SrcEndptIndex = FindPipeEndpoint(PipeIndex, SrcJctIndex)
                    JctPressureUpSave = PipeObj(PipeIndex).OutputPressureStag(SrcEndptIndex)
                Else
                    JctPressureUpSave = JctObj(SrcJctIndex).OutputPressureStag
                End If

                ' Compute leg resistance according to leg flow equation:
                .RLeg = (JctPressureUpSave + .dPAddLeg - LegPressureWithKnownFlow) / (.FlowLeg ^ 2)
            End If
        End With 'SolverLegObj(Leg)
    End Sub

    ''' <summary>
    ''' For each qualifying valve, the pressure ratio across it is turned into an effective flow
    ''' area and the orifice K factor is refreshed. A bounded choke status on its leg is reset to
    ''' CHOKED_REGULAR, so CalcFlow_Arrow recomputes that leg from pressure instead of holding its
    ''' flow.
    ''' </summary>
    Friend Sub UpdateSpecialValveLosses()
        ' This function updates the effective flow area values for special
        '   valve head loss calculations.
        '
        Dim RHeat As Double
        Dim JIndex As Short
        Dim OriP As Double
        Dim PHeat As Short
        Dim PIndex As Short
        Dim CoeffIndex As Short
        Dim Curve(4) As Single
        Dim LegIndex As Short
        Dim CpEE As Double
        Dim R, Z, Gamma As Double

        If Not SpecialValveCurve Then Exit Sub
        ' The Short index and the CShort conversion require MaxJctIndex to fit in a Short.
        For JIndex = 1 To CShort(MaxJctIndex)
            With JctObj(JIndex)
                If .JctType = 8 Then   ' Type is a valve
                    PIndex = CShort(.PipeIndex(1))
                    If .JValve.SpecialLossType And (.JValve.LossType = 0) Then   ' Is valve type special
                        ' Exit-type valves use their own stagnation pressure as the reference;
                        ' others use the inlet end of their second pipe.
                        If Is_Exit_Type(JIndex) Then
                            OriP = .OutputPressureStag
                        Else
                            PHeat = CShort(.PipeIndex(2))
                            OriP = PipeObj(PHeat).OutputPressureStag(1)
                        End If
                        With PipeObj(PIndex)
                            ' The ratio is the first pipe's end-2 pressure over the reference. For
                            ' example, 120 over 100 gives 1.2 and takes the curve branch, while 90
                            ' over 100 gives 0.9 and an area of 0.
                            RHeat = .OutputPressureStag(2) / OriP
                            R = .OutputRg(2)
                            Z = .OutputZ(2)
                            Gamma = .OutputGamma(2)
                        End With
                        If RHeat > 1.0 Then
                            For CoeffIndex = 0 To 4
                                Curve(CoeffIndex) = CSng(.JValve.CurveFitConstant(CoeffIndex))
                            Next
                            ' The five curve-fit constants are copied into a Single array and
                            ' solved at the ratio. The root, divided by the ratio and by the Mach
                            ' function at 1.0, sets the area; its absolute value keeps it
                            ' non-negative.
                            CpEE = CommonNumbers.FindPolynomialRoot(Curve, RHeat)
                            .CdASolverSet(Math.Abs(CpEE / RHeat / MachFunction(1.0, Gamma, Z, R)))
                        Else
                            .CdASolverSet(0)
                        End If

                        ' Update the orifice K factor for the current flow
                        JctConstant(JIndex, 0) = CSng(FindKFactorOrifice(JIndex, PipeObj(PIndex).OutputFlowPipe, PIndex))

                        If Is_Exit_Type(JIndex) Then
                            ' An exit-type valve uses the first leg at the junction; otherwise the
                            ' leg containing the junction is used.
                            LegIndex = CShort(.LegsAtJct(1))
                        Else
                            LegIndex = CShort(.JctInWhichLeg)
                        End If
                        If (LegIndex > 0) Then
                            ' Any status ordered at or after BOUNDED_REGULAR is reset, and lower
                            ' statuses stay as they are.
                            If (SolverLegObj(LegIndex).ChokeStatus >= ChokeParams.BOUNDED_REGULAR) Then
                                SolverLegObj(LegIndex).ChokeStatus = ChokeParams.CHOKED_REGULAR
                            End If
                        Else
                            Debug.Assert(False, "")
                        End If

                    End If
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Ideal power is computed first because both paths use it. A power map sets power and derives
    ''' efficiency as ideal/actual; otherwise efficiency comes from a curve or a nominal value, and
    ''' power is ideal/efficiency.
    ''' </summary>
    Friend Sub UpdateCompressorEfficiency(ByRef jct As Integer, Optional ByVal ReadingArchive As Boolean = False)
        ' This function updates the effective compressor efficiency, ideal power
        '   and power used in calculations.
        '
        Dim Pipe As Integer
        Dim LegIndex As Integer
        Dim PumpSpeedFraction As Single
        Dim Rholocal As Single
        Dim FlowMin As Double
        Dim CompressorX As Pump

        CompressorX = JctObj(jct).JPump

        Pipe = JctObj(jct).PipeIndex(1)
        CompressorX.IdealPower = CalcCompressorIdealPower(jct, True, 0.0, ReadingArchive)
        PumpSpeedFraction = GetPumpSpeed(jct, False)

        With CompressorX
            ' Curves apply only when ThermalEffType is 2 and PumpType is 0. Other pump types take
            ' the nominal efficiency, and other ThermalEffType values leave the efficiency as it
            ' was before the clamp below.
            If .ThermalEffType = 2 Then
                If .PumpType = 0 Then
                    LegIndex = PipeObj(Pipe).PipeInWhichLeg
                    Rholocal = CSng(PipeObj(Pipe).OutputRhoStatic(2))
                    ' A non-positive stored density is replaced by one computed from pressure and
                    ' temperature at end 2.
                    If Rholocal <= 0 Then Rholocal = CSng(DensityFromPT(Pipe, 2))
                    If .FlowType = 1 Then ' lbm/sec
                        FlowMin = SolverLegObj(LegIndex).FlowLeg * Convert_from_lbm_s(.FlowUnits, -1, -1, -1)
                    Else ' volumetric flow
                        FlowMin = SolverLegObj(LegIndex).FlowLeg / Rholocal * Convert_From_CFS(.FlowUnits)
                    End If
                    ' Flow is scaled to full speed, then split over parallel units. A leg flow of
                    ' 10 at speed 0.5 with 2 units gives 10/0.5/2 = 10. The speed division is
                    ' skipped when the speed is not positive.
                    If PumpSpeedFraction > 0 Then FlowMin = FlowMin / PumpSpeedFraction
                    FlowMin = FlowMin / CompressorX.NumberParallelPumps
                    If .PowerType = 0 Then
                        ' The efficiency curve returns percent, so dividing by 100 gives a
                        ' fraction.
                        CompressorX.EfficiencyDecimal = CSng(CompressorX.CalcEfficiency(CompressorX.CurrentConfig, FlowMin, Rholocal, False, False, True) / 100)
                    Else ' Power map
                        CompressorX.PowerBtups = CSng(CompressorX.CalcPower(CompressorX.CurrentConfig, FlowMin, Rholocal) * Convert_To_Btu_p_s(.PowerUnits))
                        ' Mapped power is read at full-speed flow and scaled by speed cubed. For
                        ' example, 100 at speed 0.8 becomes 51.2.
                        CompressorX.PowerBtups = CSng(CompressorX.PowerBtups * PumpSpeedFraction ^ 3)
                        If CompressorX.PowerBtups > 0.0# Then
                            CompressorX.EfficiencyDecimal = CSng(CompressorX.IdealPower / CompressorX.PowerBtups)
                        Else
                            ' A non-positive mapped power gives efficiency 1 rather than a
                            ' division by zero or a sign flip.
                            CompressorX.EfficiencyDecimal = 1.0F
                        End If
                    End If
                Else
                    CompressorX.EfficiencyDecimal = CompressorX.NominalEfficiencyDecimal
                End If
            Else

            End If

            ' Only an exact zero or a value above 1 is replaced by 1, which keeps the power
            ' division below away from zero.
            If (CompressorX.EfficiencyDecimal = 0.0 Or CompressorX.EfficiencyDecimal > 1.0) Then CompressorX.EfficiencyDecimal = 1.0

            ' Power follows from the ideal power and the efficiency unless a power map sets it
            If CompressorX.ThermalEffType = 2 And CompressorX.PumpType = 0 And CompressorX.PowerType = 1 Then

            Else
                ' Example: ideal power 80 at efficiency 0.8 gives 100.
                CompressorX.PowerBtups = CSng(CompressorX.IdealPower / CompressorX.EfficiencyDecimal)

            End If
        End With

    End Sub

End Module
