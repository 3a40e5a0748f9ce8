' Turns stored solver results into per-pipe and per-junction output values. GetPipeInternalVars
' copies one property along a pipe from InternalPipeResults into a 1-based caller array,
' converting units where asked. Other routines gather the solver fluid indices a model uses,
' refresh pipe STP/normal density, concentration and gas-constant outputs, and size the per-fluid
' property holders. CalcSoundPowerLevel reads the OutputRg values that UpdatePipeRgValues writes,
' and CheckSoundPowerLevel reads the SoundPowerLevel that CalcSoundPowerLevel stores, so
' UpdatePipeRgValues runs before those two. ResetSTPandNormalFlowrates re-runs the solver setup of
' some transient junctions.
Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' Fills TempArray(1..NumSections+1) from InternalPipeResults(PipeIndex, 0..NumSections), one
    ''' point per section boundary, with the property chosen by OutType. Arrays are reference types,
    ''' so element writes reach the caller even though TempArray is passed ByVal. An OutType that no
    ''' Case matches leaves TempArray unchanged.
    ''' </summary>
    Public Sub GetPipeInternalVars(ByVal TempArray() As Single, ByVal OutType As Integer, ByVal Units As String, ByVal PipeIndex As Integer, ByVal NumSections As Long, ByVal ConvertUnits As Boolean)

        Dim CF As Single
        Dim Num As Long
        ' Scratch array indexed by pipe, used only by the mass flow case.
        Dim TempArray2(MaxPipeIndex) As Double

        If EXE_Mode Then
            ' In EXE mode a failing statement, such as an index past the array bounds, is skipped
            ' and the loop moves on; otherwise the error is raised to the caller.
            On Error Resume Next
        End If
        ' With CF left at 1, cases that have no conversion, or calls where ConvertUnits is False,
        ' copy the stored value unchanged.
        CF = 1
        Select Case OutType
            Case 1
                If ConvertUnits Then CF = Convert_From_Feet(Units)
                ' The output index is one above the result index: with NumSections = 10,
                ' TempArray(1) gets point 0 and TempArray(11) gets point 10, so TempArray needs an
                ' upper bound of at least NumSections + 1.
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).X
                Next Num
            Case 2
                For Num = 1 To NumSections + 1
                    TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).M
                Next Num
                ' Axial Temperature
            Case 3
                For Num = 1 To NumSections + 1
                    ' Temperatures go through ConvertTemperature into Units whatever ConvertUnits
                    ' is, unlike the factor-based cases.
                    TempArray(Num) = ConvertTemperature(InternalPipeResults(PipeIndex, Num - 1).T, "", Units)
                Next Num
                ' Stagnation Temperature
            Case 4
                For Num = 1 To NumSections + 1
                    TempArray(Num) = ConvertTemperature(InternalPipeResults(PipeIndex, Num - 1).T_o, "", Units)
                Next Num
                ' Axial Pressure
            Case 5
                For Num = 1 To NumSections + 1
                    ' Pressures are also converted into Units whatever ConvertUnits is.
                    TempArray(Num) = ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).p, "", Units, -1)
                Next Num
                ' Stagnation Pressure
            Case 6
                For Num = 1 To NumSections + 1
                    TempArray(Num) = ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).Po, "", Units, -1)
                Next Num
                ' Static Density
            Case 7
                If ConvertUnits Then CF = Convert_From_lbm_ft3(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).rho
                Next Num
                ' Stagnation Density
            Case 8
                If ConvertUnits Then CF = Convert_From_lbm_ft3(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).Rho_o
                Next Num
                ' Static Enthalpy
            Case 9
                If ConvertUnits Then CF = Convert_From_Btu_p_lbm(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).H
                Next Num
                ' Stagnation Enthalpy
            Case 10
                If ConvertUnits Then CF = Convert_From_Btu_p_lbm(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).Ho
                Next Num
                ' Heat Conductivity
            Case 11
                If ConvertUnits Then CF = Convert_From_Btu_p_hr_ft_R(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).kt
                Next Num
                ' Viscosity
            Case 12
                If ConvertUnits Then CF = Convert_From_lbm_p_sec_ft(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).mu
                Next Num
                ' Specific Heat
            Case 13
                If ConvertUnits Then CF = Convert_From_Btu_p_lbm_R(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).cp
                Next Num
                ' Velocity
            Case 14
                If ConvertUnits Then CF = Convert_From_FPS(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).V
                Next Num
                ' Area
            Case 15
                If ConvertUnits Then CF = Convert_From_Feet_Squared(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).A
                Next Num
                ' Reynolds Number
            Case 16
                For Num = 1 To NumSections + 1
                    TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).ReNum
                Next Num
                ' Volumetric Flowrate
            Case 17
                If ConvertUnits Then CF = Convert_From_CFS(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).Q
                Next Num
                ' Mass Flowrate
            Case 18
                ' Mass flow is taken as the single per-pipe value from GetPipeOutputVars (output
                ' code 4), and that value is repeated at every point.
                GetPipeOutputVars(TempArray2, 4, Units, PipeIndex, False, ConvertUnits, -1, False)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = TempArray2(PipeIndex)
                Next Num
                ' Compressibility
            Case 19
                For Num = 1 To NumSections + 1
                    TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).Z
                Next Num
                ' Cp/Cv
            Case 20
                For Num = 1 To NumSections + 1
                    TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).GAMMA
                Next Num
                ' Friction Factor
            Case 21
                For Num = 1 To NumSections + 1
                    TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).F
                Next Num
                ' Overall Heat Transfer Resistance
            Case 22
                If ConvertUnits Then CF = Convert_From_Btu_p_hr_ft2_R(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).U_Total
                Next Num
                ' Heat Transfer Coefficient
            Case 23
                If ConvertUnits Then CF = Convert_From_Btu_p_hr_ft2_R(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).HT_coeff
                Next Num

            ' Case order in a Select Case does not affect matching, so placing case 29 here
            ' changes nothing.
            Case 29
                If ConvertUnits Then CF = Convert_From_Btu_p_hr_ft2_R(Units)
                For Num = 1 To NumSections + 1
                    TempArray(Num) = CF * InternalPipeResults(PipeIndex, Num - 1).HT_coeff_Ext
                Next Num
                ' Wall Temperature
            Case 24
                For Num = 1 To NumSections + 1
                    TempArray(Num) = ConvertTemperature(InternalPipeResults(PipeIndex, Num - 1).wallTemp, "", Units)
                Next Num
                ' Hydrodynamic dP
            Case 25
                For Num = 1 To NumSections + 1
                    ' The pressure drop terms are negated after conversion, so each output has the
                    ' opposite sign to the stored dp value.
                    TempArray(Num) = -ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).dp_hydro, "", Units, -1)
                Next Num
                ' Acceleration dP
            Case 26
                For Num = 1 To NumSections + 1
                    TempArray(Num) = -ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).dp_accel, "", Units, -1)
                Next Num
                ' Component dP
            Case 27
                For Num = 1 To NumSections + 1
                    TempArray(Num) = -ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).dp_component, "", Units, -1)
                Next Num
                ' Friction dP
            Case 28
                For Num = 1 To NumSections + 1
                    TempArray(Num) = -ConvertPressure(InternalPipeResults(PipeIndex, Num - 1).dp_friction, "", Units, -1)
                Next Num
                'axial fluid mass
            Case 31
                Dim PointMasses_lbm() As Single
                ' The returned mass array is 1-based like TempArray and holds one mass per point.
                PointMasses_lbm = GetAxialPointFluidMassArray(PipeIndex, ConvertUnits, Units)


                For Num = 1 To NumSections + 1
                    TempArray(Num) = PointMasses_lbm(Num)
                Next Num

                ' Stagnation Conduction Exterior
            Case 30
                For Num = 1 To NumSections + 1
                    TempArray(Num) = ConvertTemperature(InternalPipeResults(PipeIndex, Num - 1).OuterSurfTemp, "", Units)
                Next Num

                ' saturation temperature
            Case 32
                For Num = 1 To NumSections + 1
                    TempArray(Num) = ConvertTemperature(InternalPipeResults(PipeIndex, Num - 1).TSat, "", Units)
                Next Num

                ' subcooling
            Case 33
                If ConvertUnits Then CF = Convert_From_DeltaRankine(Units)
                For Num = 1 To NumSections + 1
                    ' A TSat below the special output flag value is copied unconverted. Otherwise
                    ' the output is T - TSat scaled by the delta-Rankine factor; for example, T =
                    ' 540 and TSat = 560 give -20 before scaling.
                    If InternalPipeResults(PipeIndex, Num - 1).TSat < GetSpecialOutputFlags(0, True) Then
                        TempArray(Num) = InternalPipeResults(PipeIndex, Num - 1).TSat

                    Else
                        Dim Subcooling As Single
                        Subcooling = InternalPipeResults(PipeIndex, Num - 1).T - InternalPipeResults(PipeIndex, Num - 1).TSat
                        TempArray(Num) = CF * Subcooling
                    End If
                Next Num
        End Select
    End Sub
	
	'This function returns an array of axial fluid masses assuming linear interpolation of only points that lie along
	'the analysis temperature path
    Friend Function GetAxialPointFluidMassArray(ByVal PipeIndex As Integer, ConvertUnits As Boolean, Units As String) As Single()
        Dim deltaX As Single
        Dim ConvCF As Single

        Dim nComputationalSections As Integer = PipeObj(PipeIndex).NumCompSections

        ' Sized 0..N+1 and filled from index 1, so element 0 stays zero.
        Dim axialPointMasses_lbm(nComputationalSections + 1) As Single

        If ConvertUnits Then
            ConvCF = Convert_From_lbm(Units)
        Else
            ConvCF = 1
        End If

        For i = 1 To (nComputationalSections + 1)
            'calculate the size of the control volume
            If i = 1 Then
                ' This is half of X at point 1, which matches half the first spacing only when X
                ' at point 0 is zero.
                deltaX = InternalPipeResults(PipeIndex, i).X / 2
            ElseIf i = (nComputationalSections + 1) Then
                ' The last point only reaches back half of the final spacing.
                deltaX = (InternalPipeResults(PipeIndex, i - 1).X - InternalPipeResults(PipeIndex, i - 2).X) / 2
            Else
                deltaX = (InternalPipeResults(PipeIndex, i - 1).X - InternalPipeResults(PipeIndex, i - 2).X) / 2 + (InternalPipeResults(PipeIndex, i).X - InternalPipeResults(PipeIndex, i - 1).X) / 2
            End If

            ' Point i uses the density stored at result index i-1, which keeps the same one-place
            ' shift as GetPipeInternalVars.
            axialPointMasses_lbm(i) = ConvCF * PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * deltaX * InternalPipeResults(PipeIndex, i - 1).rho

        Next i

        Return axialPointMasses_lbm

    End Function

    ''' <summary>
    ''' For the project and UDF databases, reads fluid names from flow-known, pressure-known and
    ''' tank junctions and matches them by name to project fluids. It then maps those fluids to
    ''' solver pure-fluid indices by comparing IR values with PureFluidIR. Mixtures add their
    ''' component fluids. The internal and OTSG databases return 1..NumberOfPureFluids, and any
    ''' other source returns an empty list.
    ''' </summary>
    Friend Function GetPureFluidIndicesUsedInScenario() As List(Of Integer)
        Dim fluidIndices As New List(Of Integer)
        Dim indices As New List(Of Integer)

        If SystemData.DatabaseSource = DatabaseSources.projectDatabase Or SystemData.DatabaseSource = DatabaseSources.UDF Then
            For jctIndex As Integer = 1 To MaxJctIndex
                'Get the fluid name of the junction
                Dim fluidName As String = ""

                If JctObj(jctIndex).JctType = JunctionTypeEnum.FLOW_KNOWN Then
                    fluidName = JctObj(jctIndex).JFlowKnown.FluidName
                ElseIf JctObj(jctIndex).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                    fluidName = JctObj(jctIndex).JPresKnown.FluidName
                ElseIf JctObj(jctIndex).JctType = JunctionTypeEnum.TANK Then
                    fluidName = JctObj(jctIndex).JTank.FluidName
                End If

                Dim tmpFluidName As String = fluidName
                ' A name such as "Air (mixture)" becomes "Air" so it can match the project fluid
                ' name.
                If fluidName.EndsWith("(mixture)") Then
                    tmpFluidName = tmpFluidName.Replace("(mixture)", "").Trim
                End If

                ' Junction types other than the three above leave fluidName empty and add nothing.
                If String.IsNullOrEmpty(fluidName) = False Then
                    'Add new indexes to the list if needed.
                    'Locate the fluid index in the Project Fluid List
                    For projFluidIndex As Integer = 1 To SystemData.NumberOfProjectFluids
                        If SystemData.ProjectFluid(projFluidIndex).FluidName = tmpFluidName Then
                            'If this index isn't in the list then add it.
                            If fluidIndices.Contains(projFluidIndex) = False Then
                                fluidIndices.Add(projFluidIndex)
                            End If
                        End If
                    Next
                End If
            Next

            'If none of the junctions specified a fluid then default to the first Project Fluid Index.
            If fluidIndices.Count = 0 Then
                ' This default means later mapping always has at least one project fluid to
                ' expand.
                fluidIndices.Add(1)
            End If

            'Parse out mixtures and add them to the list
            For Each projFluidIndex_Loopvar In fluidIndices
                Dim projFluidIndex As Integer = projFluidIndex_Loopvar
                ' A mixture adds one solver index per component; a pure fluid adds its own.
                If SystemData.ProjectFluid(projFluidIndex).CPNumFluidsInMixture > 0 Then
                    For projMixIndex = 1 To SystemData.ProjectFluid(projFluidIndex).CPNumFluidsInMixture

                        Dim solveIndex As Integer = 0

                        ' Linear search from index 1. solveIndex stays 0 when nothing matches, and
                        ' the check below then drops that fluid without an error.
                        For solveFluidIndex As Integer = 1 To PureFluidIR.Length - 1
                            If PureFluidIR(solveFluidIndex) = SystemData.ProjectFluid(projFluidIndex).CPMixture(projMixIndex).Fluid_IR Then
                                solveIndex = solveFluidIndex
                                Exit For
                            End If
                        Next

                        ' The Contains check keeps the list free of duplicates when fluids share a
                        ' component.
                        If solveIndex > 0 And indices.Contains(solveIndex) = False Then
                            indices.Add(solveIndex)
                        End If
                    Next projMixIndex
                Else
                    Dim solveIndex As Integer = 0
                    For solveFluidIndex As Integer = 1 To PureFluidIR.Length - 1
                        If PureFluidIR(solveFluidIndex) = SystemData.ProjectFluid(projFluidIndex).CPFluid_IR Then
                            solveIndex = solveFluidIndex
                            Exit For
                        End If
                    Next

                    'Add new indexes to the list if needed.
                    If solveIndex > 0 And indices.Contains(solveIndex) = False Then
                        indices.Add(solveIndex)
                    End If
                End If
            Next projFluidIndex_Loopvar

        ElseIf SystemData.DatabaseSource = DatabaseSources.internalDatabase Or SystemData.DatabaseSource = DatabaseSources.otsgDatabase Then
            'These databases use all of the available fluids. Need to return all the pure fluids.
            For solveFluidIndex As Integer = 1 To NumberOfPureFluids
                ' These sources return every pure fluid, whatever the junctions specify.
                indices.Add(solveFluidIndex)
            Next
        End If

        Return indices

    End Function

    ''' <summary>
    ''' Writes STP and normal density into every pipe's outputs. With concentration balance on, each
    ''' pipe first gets a per-pipe update (concentrations for project/COOLprop, STP conditions for
    ''' UDF). The copy follows that call, so each pipe stores STP_DENSITY and NORMAL_DENSITY as they
    ''' stand after it. Otherwise every pipe receives the same current values.
    ''' </summary>
    Friend Sub SetSTPandNormalDensityOnAllPipes()

        If (SystemData.DatabaseSource = DatabaseSources.projectDatabase Or SystemData.DatabaseSource = DatabaseSources.COOLprop) And SolutionData.ConcentrationBalance = True Then
            For pipeIndex As Integer = 1 To MaxPipeIndex
                AFTSetConcentrations(NumberOfPureFluids, pipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                PipeObj(pipeIndex).OutputSTPDensity = STP_DENSITY
                PipeObj(pipeIndex).OutputNormalDensity = NORMAL_DENSITY
            Next
        ElseIf SystemData.DatabaseSource = DatabaseSources.UDF And SolutionData.ConcentrationBalance = True Then
            For PipeIndex As Integer = 1 To MaxPipeIndex
                UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
                PipeObj(PipeIndex).OutputSTPDensity = STP_DENSITY
                PipeObj(PipeIndex).OutputNormalDensity = NORMAL_DENSITY
            Next
        Else
            'Otherwise just update the output values
            For pipeIndex As Integer = 1 To MaxPipeIndex
                PipeObj(pipeIndex).OutputSTPDensity = STP_DENSITY
                PipeObj(pipeIndex).OutputNormalDensity = NORMAL_DENSITY
            Next
        End If
    End Sub

    Friend Sub SetPipeConcentrationsFromOutput()

        Dim rowIndex As Integer = 0

        Do While rowIndex <= NumberOfPureFluids
            ' Row 0 is never requested: the first pass moves rowIndex to 1, so rows
            ' 1..NumberOfPureFluids are read.
            If rowIndex = 0 Then
                rowIndex = 1
            End If

            ' Declared inside the loop, so each fluid row starts from a zeroed array.
            Dim TempArray(MaxPipeIndex) As Double
            ' Output code 56 is read for fluid row rowIndex across all pipes; its values become
            ' that fluid's OutputConc entry on each pipe.
            GetFluidPipeJctOutputValues(TempArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, 56, rowIndex, 0, -1, True)

            For pipeIndex As Integer = 1 To MaxPipeIndex
                PipeObj(pipeIndex).OutputConc(rowIndex) = TempArray(pipeIndex)
            Next

            rowIndex += 1
        Loop
    End Sub

    ''' <summary>
    ''' Reads output codes 195 and 196 into OutputRg(1) and OutputRg(2) for every pipe. Only
    ''' positive values are written, so a zero or negative result keeps whatever OutputRg held
    ''' before.
    ''' </summary>
    Friend Sub UpdatePipeRgValues()
        Dim TempArray(MaxPipeIndex) As Double
        'upstream side values first
        GetPipeOutputVars(TempArray, 195, "None", 0, False, False, -1, True)
        For pipeIndex As Integer = 1 To MaxPipeIndex
            ' Guards OutputRg against being overwritten with zero, since CalcSoundPowerLevel
            ' divides by it.
            If TempArray(pipeIndex) > 0 Then
                PipeObj(pipeIndex).OutputRg(1) = TempArray(pipeIndex)
            End If
        Next

        'now downstream side values
        ReDim TempArray(MaxPipeIndex)
        GetPipeOutputVars(TempArray, 196, "None", 0, False, False, -1, True)
        For pipeIndex As Integer = 1 To MaxPipeIndex
            If TempArray(pipeIndex) > 0 Then
                PipeObj(pipeIndex).OutputRg(2) = TempArray(pipeIndex)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Computes 10*log10(((Pin-Pout)/Pin)^3.6 * m^2 * (T/MW)^1.2) + 126.1, plus 6 when sonic. For
    ''' example, Pin = 200000, Pout = 100000, m = 1, T = 300 and MW = 30 give about 127.3, or 133.3
    ''' when sonic. A pressure rise or zero flow returns the special output flag (type 3) instead of
    ''' a level.
    ''' </summary>
    Friend Function CalculateSoundPowerLevel(ByVal PStagIn_Pa As Single, ByVal PStagOut_Pa As Single, ByVal MassFlow_kg_s As Single, _
                                             ByVal TStaticIn_K As Single, ByVal MolecularWeight_grams_mol As Single, _
                                             ByVal SonicConditions As Boolean) As Single


        If PStagIn_Pa - PStagOut_Pa <= 0 Then
            Return CSng(GetSpecialOutputFlags(3, False))

        ElseIf MassFlow_kg_s = 0 Then
            Return CSng(GetSpecialOutputFlags(3, False))
        Else
            ' Squaring the mass flow drops its sign, so reversed flow gives the same level as
            ' forward flow.
            Return CSng(10 * Math.Log10((((PStagIn_Pa - PStagOut_Pa) / PStagIn_Pa) ^ 3.6) * (MassFlow_kg_s ^ 2) * (TStaticIn_K / MolecularWeight_grams_mol) ^ 1.2) + 126.1 + If(SonicConditions = True, 6, 0))

        End If


    End Function

    ''' <summary>
    ''' For each junction, a level is computed only for the listed junction types, and for type 21
    ''' only when its relief valve is a control valve type. The junction must also have exactly two
    ''' pipes and nonzero flow in its first pipe. Every other junction gets the special output flag.
    ''' UseSonicConditions marks eligibility here, not choking.
    ''' </summary>
    Friend Sub CalcSoundPowerLevel()
        Dim UseSonicConditions As Boolean

        For JctIndex As Integer = 1 To MaxJctIndex

            UseSonicConditions = False
            'Junctions where the sound power level is calculated
            Select Case JctObj(JctIndex).JctType
                Case 5, 6, 8, 9, 10, 12, 13, 14, 20
                    UseSonicConditions = True
                Case 21
                    If JctObj(JctIndex).JReliefValve.ValveType = ValveTypeEnum.Control_Valve Then
                        UseSonicConditions = True
                    End If
            End Select

            If UseSonicConditions Then
                'Make sure there are 2 pipes attached, and there is flow
                If JctObj(JctIndex).NumberOfPipes <> 2 Then
                    UseSonicConditions = False
                ElseIf PipeObj(JctObj(JctIndex).PipeIndex(1)).OutputFlowPipe = 0 Then
                    UseSonicConditions = False
                End If
            End If


            'If the pipes are both out of range, or there is no flow from the user input,
            'then don't run the calculation
            If UseSonicConditions Then
                Dim PipeIndex_Up As Integer
                Dim PipeIndex_Down As Integer

                Dim UpLocation As Integer
                Dim DownLocation As Integer

                'Figure out which pipe is upstream based on the user input.
                If (PipeObj(JctObj(JctIndex).PipeIndex(1)).OutputFlowPipe >= 0) Then
                    PipeIndex_Up = JctObj(JctIndex).PipeIndex(1)
                    PipeIndex_Down = JctObj(JctIndex).PipeIndex(2)
                    UpLocation = 2
                    DownLocation = 1
                Else
                    PipeIndex_Up = JctObj(JctIndex).PipeIndex(2)
                    PipeIndex_Down = JctObj(JctIndex).PipeIndex(1)
                    UpLocation = 1
                    DownLocation = 2
                End If

                'Pipe Input data is in lbf/in2abs, which needs to be converted into pascals
                Dim P1 As Single = ConvertPressure(PipeObj(PipeIndex_Up).OutputPressureStag(UpLocation), "", "Pascals", -1)
                Dim P2 As Single = ConvertPressure(PipeObj(PipeIndex_Down).OutputPressureStag(DownLocation), "", "Pascals", -1)

                'Pipe input mass flow is in lbm/sec, but needs to be in kg/sec
                Dim ConvCF As Single
                Dim MassFlow_kg_s As Single

                ConvCF = Convert_from_lbm_s("kg/sec", -1, -1, -1)
                ' Reverse flow makes this negative, which the squaring in CalculateSoundPowerLevel
                ' cancels.
                MassFlow_kg_s = ConvCF * PipeObj(PipeIndex_Up).OutputFlowPipe

                'Temperature needs to be in Kelvin
                Dim Temperature_K As Single
                Temperature_K = ConvertTemperature(PipeObj(PipeIndex_Up).OutputTemperatureStatic(UpLocation), "", "deg. K")
                Dim MolecularWeight_grams_mol As Single
                ' Molecular weight comes from dividing the constant by the upstream pipe's
                ' OutputRg at the junction end, as set by UpdatePipeRgValues.
                MolecularWeight_grams_mol = 1.9858532979618 / PipeObj(PipeIndex_Up).OutputRg(UpLocation) ' lbm/mol

                ' Sonic needs both the leg status at or past CHOKED_REGULAR and the upstream
                ' pipe marked as regular choked.
                Dim SonicConditions As Boolean = (SolverLegObj(PipeObj(PipeIndex_Up).PipeInWhichLeg).ChokeStatus >= ChokeParams.CHOKED_REGULAR AndAlso PipeObj(PipeIndex_Up).ChokeStatus = ChokeParams.CHOKED_REGULAR)

                ' Control valves hand SonicConditions to CheckSonicChokingControlValve before it
                ' is used in the level.
                If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                    Call CheckSonicChokingControlValve(JctIndex, SonicConditions)
                End If

                JctObj(JctIndex).SoundPowerLevel = CalculateSoundPowerLevel(P1, P2, MassFlow_kg_s, Temperature_K, MolecularWeight_grams_mol, SonicConditions)

            Else
                'Assign the Special Output Flag to this junction type
                JctObj(JctIndex).SoundPowerLevel = GetSpecialOutputFlags(3, False)
            End If

        Next JctIndex

    End Sub
    ''' <summary>
    ''' Collects the labels of all junctions whose stored level is above 155 dB. It raises one
    ''' WARN_SPL message with them comma-joined, and only when the junction sound power output
    ''' parameter is in use.
    ''' </summary>
    Friend Sub CheckSoundPowerLevel()

        Dim TrippedJunctions As New List(Of String)

        'the check is to find out if SPL> 155 dB in a junction
        Dim PLvalue As Double
        For JctIndex As Integer = 1 To MaxJctIndex
            PLvalue = JctObj(JctIndex).SoundPowerLevel
            If (PLvalue > 155) Then
                TrippedJunctions.Add(JctObj(JctIndex).NumberAndName(True, 1, False))
            End If
        Next

        If (TrippedJunctions.Count > 0) Then
            If IsJctOutputParameterUsed(AFTTipTypes.CalcJSPL_dB) = True Then
                MessageManager.addMessage(MessageMgr.messageTypeEnum.WARN_SPL, New List(Of String) From {String.Join(", ", TrippedJunctions)}, -1, False)
            End If
        End If

    End Sub

	' This subroutine dimensions all the module level data that depends on the number of pure fluids used in this case.
    Friend Sub DimArraysToNumFluids()
		
		' ReDim without Preserve discards earlier contents. Each holder gets indices
		' 0..NumberOfPureFluids, so it must run after NumberOfPureFluids is set and before the
		' holders are used.
		ReDim MoleFractionHolder(NumberOfPureFluids)
		ReDim MassFractionHolder(NumberOfPureFluids)
		ReDim HRef_Prop(NumberOfPureFluids)
		ReDim TRef_Prop(NumberOfPureFluids)
		ReDim Mw_Prop(NumberOfPureFluids)
		ReDim Rg_Prop(NumberOfPureFluids)
		ReDim Temp_Prop(NumberOfPureFluids)
		ReDim Tc_Prop(NumberOfPureFluids)
		ReDim Pc_Prop(NumberOfPureFluids)
		ReDim cp_Prop(NumberOfPureFluids)
		ReDim mu_Prop(NumberOfPureFluids)
		ReDim kt_Prop(NumberOfPureFluids)
		ReDim h_Prop(NumberOfPureFluids)
		ReDim rho_Prop(NumberOfPureFluids)
		
	End Sub
    Friend Sub ResetSTPandNormalFlowrates()
        ' Acts only in the two transient analysis types; steady analyses return at once.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            For JctIndex As Integer = 1 To MaxJctIndex
                Select Case JctObj(JctIndex).JctType
                    ' For junction types 9, 3 and 17, solver setup is redone in XTS mode when the
                    ' first transient Y series varies and its units are a standard or normal
                    ' volumetric flow, as judged by IsStdNormFlow.
                    Case 9
                        'check if the input is in STP or NORM volumetric flowrate, then reset
                        If JctObj(JctIndex).JControlValve.TransientData(0).YDataVaries(1) = True Then
                            ' Junctions whose varying flow is in other units keep their existing
                            ' solver data.
                            If IsStdNormFlow(JctObj(JctIndex).JControlValve.TransientData(0).YUnits(1)) Then
                                'reset here

                                JctObj(JctIndex).SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS, False)
                            End If
                        End If
                    Case 3
                        If JctObj(JctIndex).JFlowKnown.TransientData(0).YDataVaries(1) = True Then
                            If IsStdNormFlow(JctObj(JctIndex).JFlowKnown.TransientData(0).YUnits(1)) Then
                                'reset here
                                JctObj(JctIndex).SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS, False)
                            End If
                        End If
                    Case 17
                        If JctObj(JctIndex).JPump.TransientData(0).YDataVaries(1) = True Then
                            If IsStdNormFlow(JctObj(JctIndex).JPump.TransientData(0).YUnits(1)) Then
                                'reset here
                                JctObj(JctIndex).SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS, False)
                            End If
                        End If

                End Select
            Next JctIndex
        End If
    End Sub
End Module
