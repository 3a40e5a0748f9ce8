Imports CodeBase.Units_Mod
Imports CodeBase.Common_Mod
Imports CodeBase.CommonFiles
Imports CodeBase.MessageMgr
Imports CodeBase.GlobalDeclarations
Imports System.Runtime.InteropServices
Imports CodeBase.Fluid_Mod
Imports System.Security.Permissions
Imports CodeBase.CommonNumbers

Partial Module SOLVMOD2

#Region " Saturation Check Functions "

    '*************************************************************************
    '*
    '*             Subroutine:  Sub CheckSaturationConditions()
    '*
    '*             Description:  This subroutine checks the output static
    '*                           temperature against the saturation temperature
    '*                           for the static pressure to determine if the
    '*                           static temperature is below saturation.
    '*                           Messages are generated for violations.
    '*
    '*             Called by:   SolveScenario()
    '*
    '*             Calls:       
    '*             
    '*             Date:  1/16/12
    '*
    '*************************************************************************
    '
    Friend Sub CheckSaturationConditions()
        '
        '             Dimension and initialize variables
        '
        Dim args As List(Of String)
        Dim PipeIndex As Integer, NumString As String, pipe As Integer
        Dim SatTemp As Single
        Dim VPUnits As String
        Dim i As Integer, StaticPress As Double, StaticTemp As Double
        Dim TempUnits As String, TnormHi As Single, TnormLo As Single
        Dim VaporPressure As Double, FluidIndex As Integer
        Dim RhoModel As Boolean, NBSModel As Boolean, GasModel As Boolean
        Dim PreferredUnits As String, MessageType As messageTypeEnum
        '
        '             Determine if properties were entered for Equations of state
        '
        RhoModel = False
        NBSModel = False
        GasModel = False
        ' Despite its name, this list holds the fluids that are checked: a fluid missing from it
        ' is passed over in the loop below.
        Dim FluidsToSkip As List(Of Integer) = GetPureFluidIndicesUsedInScenario()
        ' Any other database source leaves the routine without checking a single pipe.
        Select Case ComponentData.SystemData.DatabaseSource
            Case 2, 6 ' <<< Rho Model
                RhoModel = True
            Case 4 ' <<< NBS Model
                NBSModel = True
            Case 1 ' <<< Gas Model
                GasModel = True
            Case Else
                Exit Sub
        End Select
        '
        '             Cycle through pipes, checking temp at outlet to
        '             determine if properties are above saturation.
        '
        For pipe = 1 To MaxPipeIndex
            PipeIndex = PipeIndexFromRow(pipe)
            ' This relies on the enum order: every leg type numbered at or after ControlValve is
            ' skipped, including any new type added after it.
            If (SolverLegObj(PipeObj(PipeIndex).PipeInWhichLeg).LegType >= ComponentTypeEnum.ControlValve) Then
                'Skip checks on control and relief valve legs
                Continue For
            End If
            '
            '             Check input and output ends of pipe
            '
            For i = 1 To 2 '<< = 1 to input end of pipe
                '                        '<< = 2 to output end of pipe
                '
                '             If RhoModel then check individual species in mixtures
                '
                If (RhoModel = True) Then

                    For FluidIndex = 1 To NumberOfPureFluids
                        If (FluidsToSkip.Contains(FluidIndex) = False) Then
                            'Fluid not used in the current scenario
                            Continue For
                        End If
                        '
                        '             Check only if concentrations are positive
                        '
                        If (PipeObj(PipeIndex).OutputConc(FluidIndex) > 0) Then
                            '
                            '             Get saturation temperature
                            '
                            SatTemp = GetSaturationTemperature(PipeIndex, FluidIndex, i, VaporPressure)
                            '
                            '             Get static temperature at outlet.  Note that this is for a single
                            '             element fluid.  We need to get the conditions for the individual
                            '             fluid element.  This requires that we back out the mach number and
                            '             stagnation properties for the individual fluid leg.
                            '
                            GetPandTStatic(PipeIndex, PipeObj(PipeIndex).OutputPressureStag(i), PipeObj(PipeIndex).OutputTemperatureStag(i), _
                                           PipeObj(PipeIndex).OutputMachNumber(i), PipeObj(PipeIndex).OutputGamma(i), _
                                           PipeObj(PipeIndex).OutputRg(i), StaticPress, StaticTemp, -1)
                            '
                            '             Compare saturation temperature and static temperature.  If the
                            '             static temperature is below saturation, then generate message.
                            '
                            If (StaticTemp < SatTemp) Then
                                '
                                '             Create message
                                '
                                args = New List(Of String)

                                Select Case i
                                    Case 1
                                        ' NumString is a String, so the pipe number is converted
                                        ' implicitly. The inlet end gives a positive number and
                                        ' the outlet end a negative one: pipe 12 gives "12" and
                                        ' "-12". The same string is also passed as the message
                                        ' key.
                                        NumString = PipeObj(PipeIndex).Number
                                    Case 2
                                        NumString = -PipeObj(PipeIndex).Number
                                End Select
                                MessageType = messageTypeEnum.ChempakPipeTempBelowSaturation
                                args.Add(NumString.ToString)
                                args.Add(Fluid_Mod.GetFluidAlias(PureFluidNames(FluidIndex)))
                                TempUnits = ComponentData.ParameterData.PreferredUnits(7)
                                args.Add(ConvertTemperature(StaticTemp, "", TempUnits) & " " & TempUnits)
                                args.Add(ConvertTemperature(SatTemp, "", TempUnits) & " " & TempUnits)
                                PreferredUnits = ComponentData.ParameterData.PreferredUnits(6)
                                args.Add(ConvertPressure(VaporPressure, "", PreferredUnits, -1) & " " & PreferredUnits)
                                ' This is True whenever more than one pure fluid is defined, even
                                ' if only one is used in the scenario. The Boolean is stored in
                                ' the string list as "True" or "False".
                                Dim boolstring As Boolean = False
                                If NumberOfPureFluids > 1 Then
                                    boolstring = True
                                End If
                                args.Add(boolstring)
                                MessageManager.addMessage(MessageType, args, NumString, False)

                            End If

                        End If
                    Next FluidIndex

                ElseIf (NBSModel = True) Then
                    '
                    '             If NBSModel then check pipe property is OK.
                    '
                    'Index of zero gets static saturation temperature
                    SatTemp = GetSaturationTemperature(PipeIndex, 0, i, VaporPressure)
                    GetPandTStatic(PipeIndex, PipeObj(PipeIndex).OutputPressureStag(i), PipeObj(PipeIndex).OutputTemperatureStag(i), _
                                   PipeObj(PipeIndex).OutputMachNumber(i), PipeObj(PipeIndex).OutputGamma(i), _
                                   PipeObj(PipeIndex).OutputRg(i), StaticPress, StaticTemp, -1)
                    '
                    '             Generate message if static temperature is below saturation
                    '
                    If (StaticTemp < SatTemp) And
                       SatTemp > GetSpecialOutputFlags(4, True) Then
                        '
                        '             Create message
                        '
                        args = New List(Of String)

                        Select Case i
                            Case 1
                                NumString = PipeObj(PipeIndex).Number
                            Case 2
                                NumString = -PipeObj(PipeIndex).Number
                        End Select
                        MessageType = messageTypeEnum.SteamCalcPipeTempBelowSaturation
                        args.Add(NumString.ToString)
                        TempUnits = ComponentData.ParameterData.PreferredUnits(7)
                        args.Add(ConvertTemperature(StaticTemp, "", TempUnits) & " " & TempUnits)
                        args.Add(ConvertTemperature(SatTemp, "", TempUnits) & " " & TempUnits)
                        MessageManager.addMessage(MessageType, args, NumString, False)


                    End If
                    ''
                ElseIf (GasModel = True) Then
                    'Can only compute the vapor pressure for gases at a temperature greater than TMIN
                    With ComponentData.SystemData

                        GetPandTStatic(PipeIndex, PipeObj(PipeIndex).OutputPressureStag(i), PipeObj(PipeIndex).OutputTemperatureStag(i), _
                                      PipeObj(PipeIndex).OutputMachNumber(i), PipeObj(PipeIndex).OutputGamma(i), _
                                      PipeObj(PipeIndex).OutputRg(i), StaticPress, StaticTemp, -1)

                        'Initializing these variables
                        TempUnits = .ProjectFluid(1).TemperatureUnits
                        ' Only the first project fluid is used, whatever the mixture in the pipe.
                        VPUnits = .ProjectFluid(1).VaporPressureUnits

                        'put static temp in same units as fluid temp
                        'NOTE: using saturation lines for a fluid is ONLY meaningful for single element fluids

                        If UnitsExist(VPUnits) = False Then Exit For

                        'Convert vprs to pref native units
                        PreferredUnits = ComponentData.ParameterData.PreferredUnits(6)

                        ' The temperature must be in the fluid's own units before it is compared
                        ' with TC and MinTemp and passed to GetVaporPressureValue. This conversion
                        ' therefore has to come before those lines.
                        StaticTemp = ConvertTemperature(StaticTemp, "", TempUnits)

                        TnormHi = .ProjectFluid(1).TC
                        TnormLo = .ProjectFluid(1).MinTemp
                        VaporPressure = .ProjectFluid(1).GetVaporPressureValue(StaticTemp)
                        'Convert to preferred units
                        VaporPressure = ConvertPressure(VaporPressure, VPUnits, PreferredUnits, -1)
                        'Convert from psia
                        StaticPress = ConvertPressure(StaticPress, "", PreferredUnits, -1)

                        ' Vapor pressure is used only between MinTemp and TC, both inclusive.
                        ' Outside that range no message is produced, whatever the pressure.
                        If StaticTemp <= TnormHi And StaticTemp >= TnormLo Then
                            ' Equal pressures also produce the message.
                            If StaticPress >= VaporPressure Then
                                args = New List(Of String)

                                MessageType = messageTypeEnum.AFTStandardPipePressAboveSaturation
                                Select Case i
                                    Case 1
                                        NumString = PipeObj(PipeIndex).Number
                                    Case 2
                                        NumString = -PipeObj(PipeIndex).Number
                                End Select
                                args.Add(NumString.ToString)
                                args.Add(ConvertPressure(StaticPress, PreferredUnits, PreferredUnits, -1) & " " & PreferredUnits)
                                args.Add(ConvertPressure(VaporPressure, PreferredUnits, PreferredUnits, -1) & " " & PreferredUnits)
                                MessageManager.addMessage(MessageType, args, NumString, False)

                            End If
                        End If
                    End With
                Else
                    Exit Sub
                End If

            Next i
        Next pipe
        '
    End Sub

    '
    '*************************************************************************
    '*
    '*             Subroutine:  Sub CheckSeparators()
    '*
    '*             Description:  Checks that the gas components flowrate can never exceed the
    '*                           modeled pipe's flowrate
    '*
    '*             Calls:        Functions:
    '*                                     CommonNumbers.FormattedNumber
    '*                           Subroutines:
    '*                                     GetPipeOutputVars
    '*
    '*             Called by:    SolveScenario()
    '*                              
    '*
    '*             Date: 12/13th/2017
    '*
    '*************************************************************************
    '

    '

    Friend Sub CheckSeparators()
        '
        Dim JunctionIndex As Integer, PipeIndex As Integer
        Dim MainCmpGasFlowInUnits As Double, MainCmpGasFlowInUnits15 As Double
        Dim Species As Integer, GasIndex As Integer
        '
        For JunctionIndex = 1 To MaxJctIndex
            If (JctObj(JunctionIndex).JctType = JunctionTypeEnum.SEPARATOR_JCT) Then 'Separator

                ' Only the first pipe attached to the separator supplies the flow that the
                ' requested species rates are tested against.
                PipeIndex = JctObj(JunctionIndex).PipeIndex(1)
                ' The array is reallocated for each separator and filled by pipe index. The flow
                ' is requested in lbm/sec, so SOL(PipeIndex) is in lbm/s.
                Dim SOL(0 To MaxPipeIndex) As Double
                Call GetPipeOutputVars(SOL, 4, "lbm/sec", PipeIndex, False, True, -1, False)
                MainCmpGasFlowInUnits = SOL(PipeIndex)
                Dim MySeparator As Separator = JctObj(JunctionIndex).JSeparator
                '
                '             Get species pipe index
                '
                Dim gasIdIndex As Integer
                For Species = 1 To MySeparator.NumSpecies
                    ' A species whose name matches no pure fluid name exactly keeps index zero and
                    ' is skipped without any message.
                    gasIdIndex = 0 'Index to Global Gas Array.  Zero means species is gas is not found.
                    'Find corresponding Gas ID (numerical)
                    For GasIndex = 1 To NumberOfPureFluids
                        If PureFluidNames(GasIndex) = MySeparator.SpeciesName(Species) Then
                            gasIdIndex = GasIndex
                            Exit For
                        End If
                    Next
                    If gasIdIndex > 0 Then
                        '
                        '             Species flowrate in the pipe (lbm/sec)
                        '
                        MainCmpGasFlowInUnits15 = MainCmpGasFlowInUnits * PipeObj(PipeIndex).OutputConc(gasIdIndex)
                        Dim argsSep As List(Of String) = New List(Of String)
                        ' A negative requested rate is reported only when none of the species
                        ' reaches the pipe.
                        If (MySeparator.SpeciesFlowrate(Species) < 0.0#) And (MainCmpGasFlowInUnits15 <= 0.0) Then
                            '
                            '             Generate error message
                            '
                            argsSep.Add(JctObj(JunctionIndex).Number)
                            argsSep.Add(PureFluidNames(gasIdIndex))
                            MessageManager.addMessage(messageTypeEnum.SeparatorNoneEntering, argsSep, JctObj(JunctionIndex).Number, False)

                        ElseIf (MySeparator.SpeciesFlowrate(Species) * Convert_To_lbm_s(MySeparator.FlowrateUnits, -1, -1) > MainCmpGasFlowInUnits15) Then
                            '
                            '             Generate error message
                            '
                            Dim spString As String = MySeparator.SpeciesFlowrate(Species) & " " & MySeparator.FlowrateUnits
                            ' The species flow is converted back to the separator's own units, so
                            ' that both numbers in the message use the same units.
                            Dim spString2 As Double = MainCmpGasFlowInUnits15 * Convert_from_lbm_s(MySeparator.FlowrateUnits, -1, -1, -1)
                            Dim spString3 As String = FormattedNumber(spString2, spString2, spString2, ComponentData.OutputData.Digits) & " " & MySeparator.FlowrateUnits
                            argsSep.Add(JctObj(JunctionIndex).Number)
                            argsSep.Add(spString)
                            argsSep.Add(PureFluidNames(gasIdIndex))
                            argsSep.Add(spString3)
                            MessageManager.addMessage(messageTypeEnum.SeparatorOnlyAAAAEntering, argsSep, JctObj(JunctionIndex).Number, False)

                        End If
                    End If
                Next Species
            End If
        Next JunctionIndex

    End Sub

    ''' <summary>
    ''' SonicFlag is only ever set to True here and never cleared, so the caller must reset it
    ''' before the first call. Across several calls it stays True once any valve reports choking.
    ''' </summary>
    Private Sub CheckSonicChokingControlValve(ByVal JctIndex As Integer, ByRef SonicFlag As Boolean)
        Try
            ' Junctions of any other type leave SonicFlag unchanged.
            If (JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE) Then 'Control valve
                '
                '             First get lossup for valve, or lossdown if lossup is negative
                '
                Dim SOL(1) As Double, JctIndexArray(1) As Integer
                JctIndexArray(1) = JctIndex '
                Call GetValveSumOutputVars(1, JctIndexArray, SOL, 25, "", 1, False, -1, False)
                Dim Lossup As Single = SOL(1)
                ' If the first value is negative, the second output value is used instead. No
                ' check is made when the result is zero or below.
                If Lossup < 0.0 Then
                    Call GetValveSumOutputVars(1, JctIndexArray, SOL, 26, "", 1, False, -1, False)
                    Lossup = SOL(1)
                End If
                If Lossup > 0.0 Then
                    '
                    '             Get inlet pressure
                    '
                    Call GetValveSumOutputVars(1, JctIndexArray, SOL, 18, "psia", 1, True, -1, False)
                    Dim PRESSIN As Single = SOL(1)
                    '
                    '             Get vapor pressure
                    '
                    Call GetValveSumOutputVars(1, JctIndexArray, SOL, 6, "psia", 1, True, -1, False)
                    Dim VaporPressure As Single = SOL(1)

                    ' Both pressures were requested in psia, so the ratio has no units. If
                    ' VaporPressure is zero, Single division gives Infinity or NaN rather than an
                    ' exception, so the Catch below does not see it.
                    Dim ratio As Single = PRESSIN / VaporPressure

                    ' A ratio that is near Lossup also counts as choked, even if it is slightly
                    ' below it. SONIC_MACH_NUMBER is passed as the third argument of
                    ' NearRealNumbers here and is not compared with any Mach number.
                    If (CommonNumbers.NearRealNumbers(ratio, Lossup, SONIC_MACH_NUMBER)) Then
                        SonicFlag = True
                    ElseIf ratio >= Lossup Then

                        SonicFlag = True

                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed; SonicFlag keeps whatever value it had before.
            WriteLog(ex)
        End Try

    End Sub

#End Region 'Saturation Check Functions

End Module
