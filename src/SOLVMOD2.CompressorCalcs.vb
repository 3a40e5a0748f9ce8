' Computes compressor and blower behaviour for the network solver. It covers discharge state from
' a pressure rise, head from a pressure ratio and the inverse, ideal power and efficiency, a
' polytropic exponent from end states, and the mass flow that meets a target volume flow. Every
' routine reads and writes JctObj, PipeObj and SolverLegObj by junction, pipe and leg index, so
' pipe end results must already be filled in before these are called. CalcCompressorIdealPower
' dispatches to CalcCompressorConditions or CalcFixedFlowCompressorConditions. Both build a
' first-pass outlet state and then correct it for the pump's thermal-efficiency type. CalcFinalDH
' and SaveInternalPipeResults record post-solution enthalpy steps and per-segment pipe results.
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports System.Math
Imports DevExpress.XtraEditors
Imports ArrowLib = MatLibArrow11.MathClass
Imports DevExpress.XtraTreeList.Nodes
Imports C1.Win.C1FlexGrid
Imports System.Management
Imports ParsDOTNET.CoolProp
Imports AFTModelerDotNET
Imports DevExpress.Utils.Extensions.Implementation

Partial Module SOLVMOD2

#Region "Constants"

#End Region


#Region "Private Enums"

#End Region

#Region " Compressor/Blower Calcs"
    ''' <summary>
    ''' Finds the discharge state (Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA) for mass flow mdot1 and
    ''' returns the ideal power through IdealPowerLocal. The sign of mdot1 picks the upstream pipe.
    ''' The pressure rise comes from a control set point or from CompressorDP. The state is built
    ''' first with polytropic constant 0 and then corrected for the pump's efficiency type. Pump
    ''' properties are written back only when UpdateProperties is True.
    ''' </summary>
    Private Sub CalcCompressorConditions(jct As Integer, Pipe As Integer, ByVal mdot1 As Double, ByRef Po1 As Double,
                                         ByRef To1 As Double,
                                         ByRef Ho1 As Double, ByRef P1 As Double, ByRef T1 As Double,
                                         ByRef M1 As Double,
                                         ByRef Z1 As Double, ByRef GAMMA As Double,
                                         Optional UpdateProperties As Boolean = True,
                                         Optional ByRef IdealPowerLocal As Double = 0)

        'Purpose: Calculate conditions around the compressor junction

        Dim Pipe1 As Integer
        Dim Pipe2 As Integer
        Dim EndIndexCompJct As Integer
        Dim Pipe1Obj As Pipe_Cls

        Dim OutputTemperatureStaticPipeInlet As Double

        Dim OutputPressureStaticPipeInlet As Double

        Dim OutputEnthalpyStaticPipeInlet As Double

        Dim po1Known As Boolean
        Dim P1Known As Boolean

        Dim DeltaHo1 As Double
        Dim PumpThermalEff As Double

        With JctObj(jct)

            ' Non-negative flow runs from the input pipe to the output pipe; reversed flow swaps
            ' them, so Pipe1 is always upstream and Pipe2 downstream.
            If mdot1 >= 0 Then
                Pipe1 = .PipeIndex(PipeEndEnum.PipeInput)
                Pipe2 = .PipeIndex(PipeEndEnum.PipeOutput)
            Else
                Pipe1 = .PipeIndex(PipeEndEnum.PipeOutput)
                Pipe2 = .PipeIndex(PipeEndEnum.PipeInput)
            End If


            ' find out the static enthalpy of the known pipe
            EndIndexCompJct = FindPipeEndpoint(Pipe1, jct)
            ' The upstream pipe's end at this junction supplies gamma, the Mach number for the
            ' static conversion, and the reference enthalpy for the rise.
            Pipe1Obj = PipeObj(Pipe1)
            GAMMA = Pipe1Obj.OutputGamma(EndIndexCompJct)
            ' Static pressure and temperature at that pipe end come from the junction's stagnation
            ' values and the pipe's Mach number; the static pressure is only used when the rise is
            ' applied to static pressure.
            GetPandTStatic(Pipe1, .OutputPressureStag, .OutputTemperatureStag, Pipe1Obj.OutputMachNumber(EndIndexCompJct),
                           GAMMA,
                           Pipe1Obj.OutputRg(EndIndexCompJct), OutputPressureStaticPipeInlet, OutputTemperatureStaticPipeInlet, -1)
            ' Holds the upstream pipe end's stagnation enthalpy, the baseline against which the
            ' ideal enthalpy rise is measured.
            OutputEnthalpyStaticPipeInlet = Pipe1Obj.OutputEnthalpyStag(EndIndexCompJct)
            Pipe1Obj = Nothing

            po1Known = False
            P1Known = False
            Dim Pump1 As Pump
            Pump1 = .JPump
            With Pump1
                ' A controlling discharge-pressure pump fixes the discharge pressure at its set
                ' point. ControlPressureStagnation = 0 makes the set point a stagnation pressure,
                ' otherwise a static one. Either way the value passes through PressureLimit before
                ' any property call uses it.
                If .IsControlDischargePressurePump And .IsPumpControlling Then
                    If .ControlPressureStagnation = 0 Then
                        Po1 = .PumpControlPressure
                        po1Known = True ' so that pressure balance is not done for the discharge leg
                        Po1 = PressureLimit(Po1)
                    Else
                        P1 = .PumpControlPressure
                        P1Known = True ' so that pressure balance is not done for the discharge leg
                        P1 = PressureLimit(P1)
                    End If
                ' Suction-pressure control only trips a debug assertion here; with neither known
                ' flag set, the code below treats the incoming P1 as the known pressure.
                ElseIf .IsControlSuctionPressurePump And .IsPumpControlling Then
                    Debug.Assert(False)
                Else
                        ' Without active control the rise comes from CompressorDP. With Stagnation
                        ' = 0 it is added to the junction's stagnation pressure; otherwise it is
                        ' added to the static pressure at the upstream pipe end, with a different
                        ' flag set passed to CompressorDP.
                        If .Stagnation = 0 Then
                            Po1 = JctObj(jct).OutputPressureStag + CompressorDP(jct, mdot1, True, -1, False, False, -1)
                            po1Known = True ' so that pressure balance is not done for the discharge leg
                            Po1 = PressureLimit(Po1)
                        Else
                            P1 = OutputPressureStaticPipeInlet + CompressorDP(jct, mdot1, False, -1, False, True, -1)
                            P1Known = True ' so that pressure balance is not done for the discharge leg
                            P1 = PressureLimit(P1)
                        End If
                End If
            End With
            ' With a known discharge stagnation pressure the state is solved from Po1, otherwise
            ' from static P1. The trailing 0 is the polytropic constant for this first pass, whose
            ' enthalpy rise is taken as the ideal rise.
            If po1Known Then


                CalcProp_Known_Po_PolyCon(Pipe1, Pipe2, jct, mdot1,
                                          Po1,
                                          To1, Ho1, P1, T1, M1, Z1, GAMMA, 0)

            Else

                ' At zero flow the incoming static values are copied into the stagnation ones, and
                ' the stagnation-pressure routine is used instead of the static one.
                If mdot1 <> 0 Then
                    CalcProp_Known_P_PolyCon(Pipe1, Pipe2, jct, mdot1, Po1,
                                             To1, Ho1, P1, T1, M1, Z1,
                                             GAMMA, 0)
                Else
                    Po1 = P1
                    To1 = T1
                    CalcProp_Known_Po_PolyCon(Pipe1, Pipe2, jct, mdot1,
                                              Po1,
                                              To1, Ho1, P1, T1, M1, Z1,
                                              GAMMA, 0)
                End If

            End If

            'JunctionCommon property ThermalEffType=pump.ThermalEffType read only
            'Pump property idealStagEnthalpyRise property IdealPower read/write
            'EfficiencyDecimal is read write
            DeltaHo1 = Ho1 - OutputEnthalpyStaticPipeInlet
            ' Ideal power is the first-pass rise times mass flow; a rise of 20 with mdot1 = 5
            ' gives 100. Its sign follows both the rise and mdot1.
            IdealPowerLocal = DeltaHo1 * mdot1

            ' The efficiency type decides the real outlet state. Isothermal keeps the first-pass
            ' state with efficiency 1. Polytropic recomputes with the pump's constant and sets
            ' efficiency to ideal rise over new rise. A decimal efficiency scales the rise
            ' directly.
            Select Case Pump1.ThermalEffType
                Case ThermalEffTypeEnum.IsothermalInput
                    PumpThermalEff = 1
                Case ThermalEffTypeEnum.PolytropicInput
                    If po1Known Then
                        CalcProp_Known_Po_PolyCon(Pipe1, Pipe2, jct, mdot1,
                                                  Po1,
                                                  To1, Ho1, P1, T1, M1, Z1, GAMMA, Pump1.PolytropicConstant)
                    Else
                        CalcProp_Known_P_PolyCon(Pipe1, Pipe2, jct, mdot1, Po1,
                                                 To1, Ho1, P1, T1, M1, Z1,
                                                 GAMMA, Pump1.PolytropicConstant)

                    End If

                    ' For example, an ideal rise of 20 and a recomputed rise of 25 give an
                    ' efficiency of 0.8.
                    PumpThermalEff = DeltaHo1 / (Ho1 - OutputEnthalpyStaticPipeInlet)
                Case ThermalEffTypeEnum.ThermalEffDecimalInput
                    PumpThermalEff = Pump1.EfficiencyDecimal
                    ' A zero or negative stored efficiency is treated as 1, which avoids dividing
                    ' by zero and keeps the ideal state.
                    If PumpThermalEff <= 0 Then PumpThermalEff = 1
                    ' Actual rise is the ideal rise divided by efficiency, so an ideal 20 at 0.8
                    ' puts Ho1 25 above the upstream enthalpy. Properties are then rebuilt from
                    ' this enthalpy and the known pressure, using the Pipe argument rather than
                    ' Pipe1 or Pipe2.
                    Ho1 = OutputEnthalpyStaticPipeInlet + DeltaHo1 / PumpThermalEff
                    If po1Known Then
                        CalcProp_Known_Ho_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                    Else
                        CalcProp_Known_Ho_P(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
                    End If
            End Select

            ' Callers that only want the ideal power pass False, so the pump's stored rise, power
            ' and efficiency stay as they were.
            If UpdateProperties Then
                Pump1.IdealStagEnthalpyRise = DeltaHo1
                Pump1.IdealPower = IdealPowerLocal
                Pump1.EfficiencyDecimal = PumpThermalEff
            End If

        End With
    End Sub

    ''' <summary>
    ''' Inverts the head relation of CalcCompressorHead. Given head dh, the outlet static pressure
    ''' is P_in*(1 + dh/(Z*Rg*T_in*k*c/G))^k, where k = efficiency*gamma/(gamma-1) and c is the same
    ''' constant factor. The function returns that value minus P_in, using the outlet end of the
    ''' junction's input pipe as the inlet state.
    ''' </summary>
    Friend Function CalcCompressorDPFromHeadPressure(ByRef JctIndex As Integer, ByRef dh As Double) As Double
        'purpose: calculate the pressure rise across a compressor from a given head known

        Dim InputStagPressure As Double
        Dim InputStagTemperature As Double
        Dim InputStaticPressure As Double
        Dim PumpThermalEff As Double
        Dim InputMachNumber As Double
        Dim CompPumpThermalEff As Double

        Dim InputPipeGamma As Double
        Dim InputStaticTemperature As Double
        Dim InputZFact As Double
        Dim InputGammaRatio As Double
        Dim InputRg As Double

        With JctObj(JctIndex)

            ' With an input pipe index of 0 or less nothing is read, and the inlet values stay at
            ' zero.
            If .PipeIndex(PipeEndEnum.PipeInput) > 0 Then
                With PipeObj(.PipeIndex(PipeEndEnum.PipeInput))

                    InputStagPressure = .OutputPressureStag(PipeEndEnum.PipeOutput)
                    InputStagTemperature = .OutputTemperatureStag(PipeEndEnum.PipeOutput)
                    InputMachNumber = .OutputMachNumber(PipeEndEnum.PipeOutput)
                    InputZFact = .OutputZ(PipeEndEnum.PipeOutput)
                    InputPipeGamma = .OutputGamma(PipeEndEnum.PipeOutput)
                    InputRg = .OutputRg(PipeEndEnum.PipeOutput)
                    ' Converts the input pipe's outlet stagnation values to static pressure and
                    ' temperature; these are the base pressure and temperature of the formula
                    ' below.
                    GetPandTStatic(JctObj(JctIndex).PipeIndex(PipeEndEnum.PipeInput), InputStagPressure, InputStagTemperature, InputMachNumber,
                                   InputPipeGamma, InputRg, InputStaticPressure, InputStaticTemperature, -1)

                End With
            End If


            PumpThermalEff = .JPump.EfficiencyDecimal
            ' A zero or negative efficiency falls back to 1.
            If PumpThermalEff <= 0 Then PumpThermalEff = 1
            ' Exponent k: efficiency 1 and gamma 1.4 give 1.4/0.4 = 3.5, and efficiency 0.8 gives
            ' 2.8.
            CompPumpThermalEff = PumpThermalEff * InputPipeGamma / (InputPipeGamma - 1)


        End With

        'added May 19, 2006: allow for a reverse dH
        If dh < 0 And CompPumpThermalEff < 1 Then
            ' For a negative head with an exponent below 1, the efficiency factor is dropped and k
            ' becomes gamma/(gamma-1), for example 3.5 for gamma 1.4.
            CompPumpThermalEff = InputPipeGamma / (InputPipeGamma - 1)
        End If

        Dim TempDelP As Double

        ' The bracket can turn negative for a large negative dh, and a negative base raised to a
        ' non-integer power yields NaN. IsValidDouble screens that result, and the function
        ' returns 0 instead. Example: with k = 3.5 and a bracket of 1.219, 1.219^3.5 ≈ 2, so the
        ' rise equals the inlet static pressure.
        TempDelP = (1 + dh / (InputZFact * InputRg * InputStaticTemperature * CompPumpThermalEff * (25036.849038259825 /
                                                                                                    G))) ^ CompPumpThermalEff
        If CommonNumbers.IsValidDouble(TempDelP) Then
            CalcCompressorDPFromHeadPressure = InputStaticPressure * (1 + dh / (InputZFact * InputRg * InputStaticTemperature *
                                                                              CompPumpThermalEff * (25036.849038259825 /
                                                                                                    G))) ^ CompPumpThermalEff -
                                               InputStaticPressure
        Else
            CalcCompressorDPFromHeadPressure = 0
        End If
    End Function

    ''' <summary>
    ''' Computes the head for a reference stagnation pressure ratio as
    ''' k*GammaRatio*Rg*T_ref*(ratio^(1/k) - 1), with k = efficiency*gamma/(gamma-1). Unlike
    ''' CalcCompressorHead it uses stagnation values, no Z and no constant factor. Gamma and the
    ''' gamma ratio come from a property call at the reference temperature and pressure rather than
    ''' from stored pipe results.
    ''' </summary>
    Friend Function CompressorHead_From_ReferenceStagPressureRatio(JctIndex As Integer,
                                                                   StagnationPressureRatio_Ref As Double,
                                                                   InletStagPressure_Ref As Double,
                                                                   InletStagTemperature_Ref As Double) As Double
        'purpose: calculate the non-adjusted pressure rise across a compressor

        Dim InputGammaRatio As Double
        Dim InputRg As Double

        Dim PumpThermalEff As Double
        Dim CompPumpThermalEff As Double

        Dim InputPipeGamma As Double
        Dim InputCp As Double
        Dim InputSonicVelocity As Double


        With JctObj(JctIndex)

            If .PipeIndex(PipeEndEnum.PipeInput) > 0 Then
                InputRg = PipeObj(.PipeIndex(PipeEndEnum.PipeInput)).OutputRg(PipeEndEnum.PipeOutput)
                ' Properties are evaluated at the reference inlet temperature and pressure for the
                ' input pipe; only Rg is taken from that pipe's stored outlet results.
                GetProps_Cp_Gamma_Z_ASonic(.PipeIndex(PipeEndEnum.PipeInput), InletStagTemperature_Ref, InletStagPressure_Ref,
                                           InputCp, InputPipeGamma, InputGammaRatio, InputSonicVelocity,
                                           False, 0, 0, 0, 0, False, False)
            End If

            PumpThermalEff = .JPump.EfficiencyDecimal
            If PumpThermalEff <= 0 Then
                PumpThermalEff = 1
            End If

            CompPumpThermalEff = PumpThermalEff * InputPipeGamma / (InputPipeGamma - 1)

            ' Example: efficiency 1 and gamma 1.4 give k = 3.5. A ratio of 2 gives 2^(1/3.5) - 1 ≈
            ' 0.219, so the head is about 0.767 times GammaRatio*Rg*T_ref.
            CompressorHead_From_ReferenceStagPressureRatio = CompPumpThermalEff * InputGammaRatio * InputRg *
                                                             InletStagTemperature_Ref *
                                                             ((StagnationPressureRatio_Ref) ^ (1 / CompPumpThermalEff) - 1)

        End With

    End Function

    ''' <summary>
    ''' Sums the pressure rise of each compressor junction in the leg at flow mdot. Flow-controlled
    ''' pumps and those with PumpCtrlState of 4 or more are skipped, so their rise is not applied.
    ''' Each term is multiplied by CommonNumbers.Sign(mdot, True), which ties the total to the leg's
    ''' flow direction.
    ''' </summary>
    Private Function CalcCompressorDPInLeg(ByVal Leg As Integer, ByRef mdot As Double) As Double
        'Purpose: calculates the superposition pressure drop applied across the compressor
        Dim J As Integer

        Dim Jct As Integer
        Dim PowerDP As Double

        PowerDP = 0

        With SolverLegObj(Leg)
            For J = 0 To .NumJcts - 1
                Jct = .JctIndex(J)
                If JctObj(Jct).JctType = JunctionCommon.JunctionEnumConstants.JctCompressor Then
                    ' Empty branch: these compressors add nothing to the sum.
                    If JctIsFlowPump(Jct) Or PumpCtrlState(Jct) >= 4 Then 'don't apply the dP
                    Else
                        PowerDP = PowerDP +
                                  CompressorDP(Jct, mdot, False, -1, False, False, -1) *
                                  CommonNumbers.Sign(mdot, True)
                    End If
                End If
            Next
        End With

        Return PowerDP

    End Function

    ''' <summary>
    ''' Computes head from the solved pipe ends on each side as Z_in*Rg*T_in*k*((P_out/P_in)^(1/k) -
    ''' 1), times the constant over G. It uses static pressures and inlet static temperature, with k
    ''' = efficiency*gamma_avg/(gamma_avg - 1).
    ''' </summary>
    Friend Function CalcCompressorHead(ByRef JctIndex As Integer) As Double
        'purpose: calculate the pressure rise across a compressor

        Dim InputStagPressure As Double
        Dim InputStagTemperature As Double
        Dim InputStaticPressure As Double
        Dim InputMachNumber As Double

        Dim PumpThermalEff As Double
        Dim OutputStagTemperature As Double
        Dim OutputStagPressure As Double
        Dim OutputStaticTemperature As Double
        Dim OutputStaticPressure As Double
        Dim OutputMachNumber As Double


        Dim InputPipeGamma As Double
        Dim OutputPipeGamma As Double
        Dim InputStaticTemperature As Double
        Dim InputZFact As Double
        Dim InputRg As Double
        Dim AvgGammaRatio As Double
        Dim CompPumpThermalEff As Double

        With JctObj(JctIndex)

            If .PipeIndex(PipeEndEnum.PipeInput) > 0 Then
                With PipeObj(.PipeIndex(PipeEndEnum.PipeInput))
                    InputStagPressure = .OutputPressureStag(PipeEndEnum.PipeOutput)
                    InputStagTemperature = .OutputTemperatureStag(PipeEndEnum.PipeOutput)
                    InputMachNumber = .OutputMachNumber(PipeEndEnum.PipeOutput)
                    InputZFact = .OutputZ(PipeEndEnum.PipeOutput)
                    InputPipeGamma = .OutputGamma(PipeEndEnum.PipeOutput)
                    InputRg = .OutputRg(PipeEndEnum.PipeOutput)
                    GetPandTStatic(JctObj(JctIndex).PipeIndex(PipeEndEnum.PipeInput), InputStagPressure, InputStagTemperature,
                                   InputMachNumber,
                                   InputPipeGamma, InputRg, InputStaticPressure, InputStaticTemperature, -1)
                End With
            End If

            ' The output pipe's inlet end gives the discharge static pressure. Its Rg overwrites
            ' the value read from the input pipe, so the formula uses the discharge-side Rg.
            If .PipeIndex(PipeEndEnum.PipeOutput) > 0 Then
                With PipeObj(.PipeIndex(PipeEndEnum.PipeOutput))
                    OutputStagPressure = .OutputPressureStag(PipeEndEnum.PipeInput)
                    OutputStagTemperature = .OutputTemperatureStag(PipeEndEnum.PipeInput)
                    OutputMachNumber = .OutputMachNumber(PipeEndEnum.PipeInput)
                    OutputPipeGamma = .OutputGamma(PipeEndEnum.PipeInput)
                    InputRg = .OutputRg(PipeEndEnum.PipeInput)
                    GetPandTStatic(JctObj(JctIndex).PipeIndex(PipeEndEnum.PipeOutput), OutputStagPressure, OutputStagTemperature,
                                   OutputMachNumber,
                                   OutputPipeGamma, InputRg, OutputStaticPressure, OutputStaticTemperature, -1)
                End With
            End If

            ' Gamma is the mean of the two pipe-end values; 1.40 and 1.36 give 1.38, and k =
            ' 1.38/0.38 ≈ 3.63 at efficiency 1.
            AvgGammaRatio = CommonNumbers.Avg_D(InputPipeGamma, OutputPipeGamma)

            PumpThermalEff = .JPump.EfficiencyDecimal
            If PumpThermalEff <= 0 Then PumpThermalEff = 1
            CompPumpThermalEff = PumpThermalEff * AvgGammaRatio / (AvgGammaRatio - 1)

        End With

        ' With k = 3.5 and a static pressure ratio of 2 the bracket is about 0.219; a ratio below
        ' 1 gives a negative head.
        CalcCompressorHead = InputZFact * InputRg * InputStaticTemperature * CompPumpThermalEff *
                             ((OutputStaticPressure / InputStaticPressure) ^ (1 / CompPumpThermalEff) - 1) *
                             25036.849038259825 / G
    End Function

    ''' <summary>
    ''' Returns the compressor's ideal power by calling a condition routine whose ideal-power output
    ''' is bound to this function's return value. A negative index is accepted through Abs. It
    ''' returns 0 for index 0, a non-compressor, a special solver condition, a missing pipe, no
    ''' flow, or no prior pressure results.
    ''' </summary>
    Friend Function CalcCompressorIdealPower(ByVal JctIndexIn As Integer,
                                             Optional ByRef UseOperatingFlow As Boolean = True,
                                             Optional ByRef mdot1 As Double = 0, Optional ByVal ReadingArchive As Boolean = False) As Single


        'Purpose: Called from Jct_Know_Mdot_Pump2 and GlobalDeclarations.JctObj(JctIndex).JPump.IdealPower

        Dim Jct As Integer, inpipe As Integer, OutPipe As Integer, FlowLeg As Integer

        Jct = Math.Abs(JctIndexIn)
        If Jct = 0 Then Return 0
        If JctObj(Jct).JctType <> JunctionCommon.JunctionEnumConstants.JctCompressor Then Return 0
        If JctObj(Jct).SpecialConditionSolver <> JunctionCommon.SpecialSolverConditions.SC_None Then Return 0

        With JctObj(Jct).JPump
            inpipe = JctObj(Jct).PipeIndex(PipeEndEnum.PipeInput)
            OutPipe = JctObj(Jct).PipeIndex(PipeEndEnum.PipeOutput)
            If inpipe = 0 Or OutPipe = 0 Then Return 0
            ' With UseOperatingFlow the flow comes from the leg holding the input pipe, or else
            ' from that pipe's stored flow. The value is written back to the caller's mdot1;
            ' otherwise the caller's mdot1 is used as given.
            If UseOperatingFlow Then
                FlowLeg = PipeObj(inpipe).PipeInWhichLeg
                If FlowLeg > 0 Then
                    mdot1 = SolverLegObj(FlowLeg).FlowLeg
                ElseIf Not PipeObj(inpipe).OutputFlowPipe = 0 Then ' Flow from outpipe when pump is turned off
                    mdot1 = PipeObj(inpipe).OutputFlowPipe
                Else ' Pump is off
                    Return 0
                End If
            End If


            ' Pump types 1 and 2 and flow- or suction-pressure-controlled pumps use the fixed-flow
            ' routine. It is seeded with the discharge pipe's inlet stagnation pressure, and pump
            ' properties are not updated. The rest use CalcCompressorConditions, seeded with the
            ' suction pipe's outlet stagnation pressure, and update pump properties only when
            ' ReadingArchive is True.
            If .PumpType = 1 Or .PumpType = 2 Or .IsControlFlowPump Or .IsControlSuctionPressurePump Then
                Dim InputStagPressure As Double
                InputStagPressure = PipeObj(OutPipe).OutputPressureStag(PipeEndEnum.PipeInput)
                ' A non-positive stored pressure means no earlier results, so the return value
                ' stays 0.
                If InputStagPressure > 0 Then 'If the pipes have previous values then use them to calculate the idealPowerLocal
                    ' Passing the function name as the last argument binds the callee's
                    ' IdealPowerLocal to the return value, which is converted to Single when
                    ' written back.
                    CalcFixedFlowCompressorConditions(Jct, OutPipe, mdot1, InputStagPressure, 0, 0, 0, 0, 0, 0, 0, False,
                                                      CalcCompressorIdealPower)
                End If
            Else
                Dim InputStagPressure As Double
                InputStagPressure = PipeObj(inpipe).OutputPressureStag(PipeEndEnum.PipeOutput)
                If InputStagPressure > 0 Then 'If the pipes have previous values then use them to calculate the idealPowerLocal
                    CalcCompressorConditions(Jct, inpipe, mdot1, InputStagPressure, 0, 0, 0, 0, 0, 0, 0, ReadingArchive,
                                             CalcCompressorIdealPower)
                End If
            End If

        End With
    End Function

    ''' <summary>
    ''' Finds the leg mass flow that gives the pump's target volume flow. Each pass re-solves the
    ''' leg, takes a factor from rho at the input pipe's outlet static state, and moves the flow
    ''' halfway toward factor times the target. It stops once the relative change falls below
    ''' 0.0001. Closed or zero-flow legs and pump types that are not volume-driven return the
    ''' starting leg flow, and non-compressor junctions return 0.
    ''' </summary>
    Friend Function CalcCompressorMassFlowForKnownVolFlow(ByRef JctIndex As Integer) As Double

        With JctObj(JctIndex)
            If Not .JctType = JunctionCommon.JunctionEnumConstants.JctCompressor Then Exit Function
            ' Only the first leg listed at the junction is used.
            Dim LegIndex As Integer = .LegsAtJct(1)

            CalcCompressorMassFlowForKnownVolFlow = SolverLegObj(LegIndex).FlowLeg

            If SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Or
               SolverLegObj(LegIndex).FlowLeg = 0 Then
                Exit Function 'the pump rate won't change, flow rate will be determined later in valve calculations
            End If

            Dim FlowN As Double
            Const VolAcc As Single = 0.0001
            Const MaxIterations As Integer = 1000
            Dim Iterations As Integer = 0
            Dim RelError As Single = 1
            With JctObj(JctIndex).JPump
                If .PumpType = 1 Or (.ControlType = ControlTypeEnum.FlowControl And .IsControlFlowPump) Then
                    Do
                        ' The loop ends when the change drops below 0.0001 or after more than 1000
                        ' passes; hitting the cap sets VOL_FLOW_PUMP_ERROR below.
                        If RelError < VolAcc Or Iterations > MaxIterations Then Exit Do
                        Iterations = Iterations + 1
                        FlowN = SolverLegObj(LegIndex).FlowLeg
                        ' Re-solves the leg at the current FlowLeg so the input pipe's outlet
                        ' static pressure and temperature match it.
                        UpdateLegWithKnownFlow(LegIndex, 2, 0)
                        Dim InPipe As Integer = JctObj(JctIndex).PipeIndex(PipeEndEnum.PipeInput)
                        Dim MassFlux As Double
                        With PipeObj(InPipe)
                            MassFlux = rho(InPipe, .OutputPressureStatic(PipeEndEnum.PipeOutput),
                                           .OutputTemperatureStatic(PipeEndEnum.PipeOutput), -1, -1)
                        End With
                        Dim Vn As Double = SolverLegObj(LegIndex).FlowLeg / MassFlux
                        If .PumpType = 1 Then
                            ' Half-step relaxation: FlowN = 10 and a target mass flow of 12 give
                            ' 11, a relative change of 0.1. If the target stays at 12, the next
                            ' pass gives 11.5.
                            SolverLegObj(LegIndex).FlowLeg = FlowN +
                                                             0.5 * (MassFlux * .CompressorDesignFlowVol(diaChangeEnum.diaSolver) - FlowN)
                        Else
                            SolverLegObj(LegIndex).FlowLeg = FlowN + 0.5 * (MassFlux * .CompressorControlFlowVol - FlowN)
                        End If
                        ' Vn is zero when the leg flow is zero, where dividing by FlowN would
                        ' fail, so the absolute change is used instead.
                        If Not Vn = 0 Then
                            RelError = Abs((SolverLegObj(LegIndex).FlowLeg - FlowN) / FlowN)
                        Else
                            RelError = Abs(SolverLegObj(LegIndex).FlowLeg - FlowN)
                        End If
                    Loop

                    ' On non-convergence the function returns the starting flow, while the leg
                    ' keeps the last iterate.
                    If Iterations > MaxIterations Then
                        SolverError = SolverErrorEnum.VOL_FLOW_PUMP_ERROR
                    Else
                        CalcCompressorMassFlowForKnownVolFlow = SolverLegObj(LegIndex).FlowLeg
                    End If
                End If
            End With
        End With

    End Function

    ''' <summary>
    ''' Runs the same half-step volume-flow iteration for a flow-controlled control valve. The
    ''' target is the valve's FlowControlVolFlow, and non-convergence sets
    ''' VOL_FLOW_CONTROL_VALVE_ERROR. Non-valve junctions return 0.
    ''' </summary>
    Friend Function CalcControlValveMassFlowForKnownVolFlow(ByRef JctIndex As Integer) As Double
        'Purpose calculate specifically for a control valve when the known is a volume flow
        With JctObj(JctIndex)
            If Not .JctType = JunctionCommon.JunctionEnumConstants.JctControlValve Then Exit Function
            Dim LegIndex As Integer = .LegsAtJct(1) 'with numLegsAtJct=1 in an jctControlValve we know LegsAtJct(1) is the leg on the left (pipe at jct is output-pipe input)

            CalcControlValveMassFlowForKnownVolFlow = SolverLegObj(LegIndex).FlowLeg
            If SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Or
               SolverLegObj(LegIndex).FlowLeg = 0 Then
                Exit Function 'the pump rate won't change, flow rate will be determined later in valve calculations
            End If

            Dim FlowN As Double
            Const VolAcc As Single = 0.0001
            Const MaxIterations As Integer = 1000
            Dim Iterations As Integer = 0
            Dim RelError As Single = 1
            With JctObj(JctIndex).JControlValve
                If .ControlType = ControlTypeEnum.FlowControl Then 'add the control for volume flow 
                    Do
                        If RelError < VolAcc Or Iterations > MaxIterations Then Exit Do
                        Iterations = Iterations + 1
                        FlowN = SolverLegObj(LegIndex).FlowLeg
                        UpdateLegWithKnownFlow(LegIndex, 2, 0)
                        Dim InPipe As Integer = JctObj(JctIndex).PipeIndex(PipeEndEnum.PipeInput)
                        Dim MassFlux As Double
                        With PipeObj(InPipe)
                            MassFlux = rho(InPipe, .OutputPressureStatic(PipeEndEnum.PipeOutput),
                                           .OutputTemperatureStatic(PipeEndEnum.PipeOutput), -1, -1)
                        End With
                        Dim Vn As Double = SolverLegObj(LegIndex).FlowLeg / MassFlux
                        ' Moves halfway from the current flow toward the mass-flow equivalent of
                        ' the target volume flow.
                        SolverLegObj(LegIndex).FlowLeg = FlowN + 0.5 * (MassFlux * .FlowControlVolFlow(diaChangeEnum.diaSolver) - FlowN)
                        If Not Vn = 0 Then
                            RelError = Abs((SolverLegObj(LegIndex).FlowLeg - FlowN) / FlowN)
                        Else
                            RelError = Abs(SolverLegObj(LegIndex).FlowLeg - FlowN)
                        End If
                    Loop

                    If Iterations > MaxIterations Then
                        SolverError = SolverErrorEnum.VOL_FLOW_CONTROL_VALVE_ERROR
                    Else
                        CalcControlValveMassFlowForKnownVolFlow = SolverLegObj(LegIndex).FlowLeg
                    End If
                End If
            End With
        End With
    End Function

    ''' <summary>
    ''' Estimates the polytropic exponent n from the static states at the compressor inlet and
    ''' outlet, using P*v^n constant with v proportional to Z*T/P. That gives n = ln(P_in/P_out) /
    ''' ln((P_in/P_out)/(T_in*Z_in/(T_out*Z_out))). It returns 1 for non-compressors, a missing
    ''' pipe, or non-positive ratios.
    ''' </summary>
    Friend Function CalcCompressorPolytropicConstant(ByRef JctIndex As Integer) As Double

        With JctObj(JctIndex)
            If Not .JctType = JunctionCommon.JunctionEnumConstants.JctCompressor Then Return 1
            ' Inlet values come from the outlet end of pipe slot 1 and outlet values from the
            ' inlet end of pipe slot 2.
            Dim PipeIndex1 As Integer = .PipeIndex(1)
            Dim PipeIndex2 As Integer = .PipeIndex(2)
            If PipeIndex1 = 0 Or PipeIndex2 = 0 Then Return 1
            Dim Po_In, To_In, Po_Out, To_Out As Double
            With PipeObj(PipeIndex1)
                ' Po_In and To_In receive the static pressure and temperature produced by
                ' GetPandTStatic.
                GetPandTStatic(PipeIndex1, .OutputPressureStag(PipeEndEnum.PipeOutput),
                               .OutputTemperatureStag(PipeEndEnum.PipeOutput),
                               .OutputMachNumber(PipeEndEnum.PipeOutput), .OutputGamma(PipeEndEnum.PipeOutput),
                               .OutputRg(PipeEndEnum.PipeOutput), Po_In, To_In, -1)
            End With
            With PipeObj(PipeIndex2)
                GetPandTStatic(PipeIndex2, .OutputPressureStag(PipeEndEnum.PipeInput),
                               .OutputTemperatureStag(PipeEndEnum.PipeInput),
                               .OutputMachNumber(PipeEndEnum.PipeInput), .OutputGamma(PipeEndEnum.PipeInput),
                               .OutputRg(PipeEndEnum.PipeInput), Po_Out, To_Out, -1)
            End With
            Dim Z_In As Double = PipeObj(PipeIndex1).OutputZ(PipeEndEnum.PipeOutput)
            Dim Z_Out As Double = PipeObj(PipeIndex2).OutputZ(PipeEndEnum.PipeInput)
            Dim TZ_Ratio As Double = To_In * Z_In / (To_Out * Z_Out)
            Dim PRV As Double = Po_In / Po_Out
            Dim PVC As Double
            ' Example: P_in/P_out = 0.5 and a TZ ratio of 0.8 give ln 0.5 / ln 0.625 ≈ -0.693 /
            ' -0.470 ≈ 1.47.
            If TZ_Ratio > 0 AndAlso PRV > 0 Then
                PVC = Log(PRV) / Log(PRV / TZ_Ratio)
            Else
                PVC = 1
            End If
            Return PVC
        End With


    End Function
    ''' <summary>
    ''' Searches for the leg's critical pressure by walking the leg with LegCalcKnownMdot at a
    ''' progressively scaled mass flow, passing CriticalPressure and Flag to it. The loop only ends
    ''' when Flag is no longer True or after more than 500 passes.
    ''' </summary>
    Private Sub CalcCriticalConditionInLeg(ByRef LegIndex As Integer, ByRef mdot As Double,
                                           ByRef CriticalPressure As Double)
        'purpose: calculate the Critical walking around the leg. Try first to use the mass rate provided at the leg mass rate
        Dim Flag As Boolean
        Dim MaxIterations, Iterations As Long
        With SolverLegObj(LegIndex)
            MaxIterations = 500
            Iterations = 0
            Flag = True
            Do While Flag = True And Iterations <= MaxIterations
                Iterations = Iterations + 1
                ' Flow scaling: pass 1 uses 0.995*mdot. Pass 2 undoes that and applies
                ' SONIC_MACH_NUMBER, so after two passes the flow is SONIC_MACH_NUMBER times the
                ' original. Each later pass multiplies by SONIC_MACH_NUMBER again, and since mdot
                ' is ByRef the caller sees the final value.
                If Iterations > 2 Then
                    mdot = SONIC_MACH_NUMBER * mdot
                ElseIf Iterations = 1 Then
                    mdot = 0.995 * mdot 'if we start with the original mdot then sonic velocity will never be reached
                ElseIf Iterations = 2 Then
                    mdot = SONIC_MACH_NUMBER * mdot / 0.995
                End If
                LegCalcKnownMdot(LegIndex, mdot, CriticalPressure, Flag, 0, 0.99, False, True)

            Loop

            ' If the search ran out, the stagnation pressure of the leg's first junction (positive
            ' flow) or last junction (otherwise) becomes the critical pressure.
            If Iterations > MaxIterations Then
                If mdot > 0 Then
                    CriticalPressure = JctObj(.FirstJctIndex).OutputPressureStag
                Else
                    CriticalPressure = JctObj(.LastJctIndex).OutputPressureStag
                End If
            End If

            ' Any negative result is normalised to -1 as the marker that the critical pressure is
            ' unknown.
            If CriticalPressure < 0 Then 'then the leg was not successfully walked around and CriticalPressureState is still unknown
                CriticalPressure = -1
            End If
        End With

    End Sub
    ''' <summary>
    ''' Fixed-rate and fixed-speed counterpart of CalcCompressorConditions. The caller supplies the
    ''' discharge stagnation pressure Po1, and flow direction is dropped by taking Abs(mdot1). The
    ''' suction side is always the junction's input pipe. The first pass with polytropic constant 0
    ''' defines the ideal rise, then the efficiency type corrects the state.
    ''' </summary>
    Private Sub CalcFixedFlowCompressorConditions(jct As Integer, Pipe As Integer, ByVal mdot1 As Double, ByVal Po1 As Double,
                                                  ByRef To1 As Double,
                                                  ByRef Ho1 As Double,
                                                  ByRef P1 As Double,
                                                  ByRef T1 As Double, ByRef M1 As Double,
                                                  ByRef Z1 As Double, ByRef GAMMA As Double,
                                                  Optional ByRef UpdateProperties As Boolean = True,
                                                  Optional ByRef IdealPowerLocal As Double = 0)
        'Purpose: Calculate conditions around the fixed rate/fixed-speed compressor junction
        Dim OutPipe As Integer
        Dim PumpThermalEff As Double
        Dim InputEnthalpyStaticPipeInlet As Double
        Dim DeltaHo1 As Double
        Dim PolytropicConstant As Single

        ' OutPipe holds the junction's input pipe whatever the flow sign. Its outlet-end
        ' stagnation enthalpy is the reference for the rise.
        OutPipe = JctObj(jct).PipeIndex(PipeEndEnum.PipeInput)
        mdot1 = Abs(mdot1)

        InputEnthalpyStaticPipeInlet = PipeObj(OutPipe).OutputEnthalpyStag(PipeEndEnum.PipeOutput)
        With JctObj(jct).JPump
            PolytropicConstant = .PolytropicConstant
        End With

        CalcProp_Known_Po_PolyCon(OutPipe, Pipe, jct, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA, 0)

        'Pump property idealStagEnthalpyRise property IdealPower read/write
        'EfficiencyDecimal is read write

        With JctObj(jct).JPump
            DeltaHo1 = Ho1 - InputEnthalpyStaticPipeInlet
            IdealPowerLocal = DeltaHo1 * mdot1

            Select Case .ThermalEffType
                Case ThermalEffTypeEnum.IsothermalInput
                    PumpThermalEff = 1
                Case ThermalEffTypeEnum.PolytropicInput
                    CalcProp_Known_Po_PolyCon(OutPipe, Pipe, jct, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA,
                                              PolytropicConstant)
                    ' Efficiency is ideal rise over the rise recomputed with the pump's polytropic
                    ' constant.
                    PumpThermalEff = DeltaHo1 / (Ho1 - InputEnthalpyStaticPipeInlet)
                Case ThermalEffTypeEnum.ThermalEffDecimalInput
                    PumpThermalEff = .EfficiencyDecimal
                    If PumpThermalEff <= 0 Then PumpThermalEff = 1
                    ' Same decimal rule as the other routine: a rise of 20 at 0.8 becomes 25, and
                    ' a non-positive efficiency is taken as 1.
                    Ho1 = InputEnthalpyStaticPipeInlet + DeltaHo1 / PumpThermalEff
                    CalcProp_Known_Ho_Po(Pipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
            End Select

            If UpdateProperties Then
                .IdealStagEnthalpyRise = DeltaHo1
                .IdealPower = IdealPowerLocal
                .EfficiencyDecimal = PumpThermalEff
            End If

        End With
    End Sub

    ''' <summary>
    ''' Reallocates DH_In and DH_Out, filled with zeros, for every pipe index. For each pipe with
    ''' nonzero flow it stores the stagnation enthalpy step from the begin junction into DH_In. Only
    ''' PRVs and FCVs among adequate control valves, compressors and expansion joints produce a
    ''' nonzero step, and DH_Out is left at zero.
    ''' </summary>
    Friend Sub CalcFinalDH()
        'purpose: calculate final DH across all pipes

        Dim PipeIndex As Integer
        Dim BeginJctIndex As Integer
        Dim EndJctIndex As Integer


        ReDim DH_In(MaxPipeIndex)
        ReDim DH_Out(MaxPipeIndex)
        For PipeIndex = 1 To MaxPipeIndex
            GetPipeUpDownJcts(PipeIndex, BeginJctIndex, EndJctIndex)
            If Not PipeObj(PipeIndex).OutputFlowPipe = 0 Then
                DH_In(PipeIndex) = 0
                DH_Out(PipeIndex) = 0
                With PipeObj(PipeIndex)
                    With JctObj(BeginJctIndex)
                        ' Control valves flagged inadequate match neither branch and keep 0.
                        If .JctType = JunctionCommon.JunctionEnumConstants.JctControlValve And Not .GetJctState = jctstatusEnum.jctstatusInadequate Then
                            'include dH for PRv, PSV and controlling FCV
                            If JctIsPRV(BeginJctIndex) Then
                                ' Step is junction stagnation enthalpy minus the pipe's inlet
                                ' stagnation enthalpy; 520 at the junction and 515 at the inlet
                                ' store 5.
                                DH_In(PipeIndex) = .OutputEnthalpyStag - PipeObj(PipeIndex).OutputEnthalpyStag(PipeEndEnum.PipeInput)
                            ElseIf JctIsPSV(BeginJctIndex) Then
                                DH_In(PipeIndex) = 0 'for PSV Ho_In and Ho_Out are the same value
                            ElseIf JctIsFCV(BeginJctIndex) Then
                                DH_In(PipeIndex) = .OutputEnthalpyStag - PipeObj(PipeIndex).OutputEnthalpyStag(PipeEndEnum.PipeInput)
                            End If
                        ElseIf JctObj(BeginJctIndex).JctType = JunctionCommon.JunctionEnumConstants.JctCompressor Or JctObj(BeginJctIndex).JctType = JunctionCommon.JunctionEnumConstants.JctExpansionJoint Then
                            DH_In(PipeIndex) = .OutputEnthalpyStag - PipeObj(PipeIndex).OutputEnthalpyStag(PipeEndEnum.PipeInput)
                        End If
                    End With
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores one segment's results into InternalPipeResults(Pipe, StepIndex). These cover fluid
    ''' properties, velocity, static and stagnation enthalpy, volume flow, densities,
    ''' pressure-change parts and wall temperatures. Steps must be saved in increasing order because
    ''' each later step reads step StepIndex - 1. Step 0 resets ActualPipeResultsSegments, which
    ''' then holds the highest index stored.
    ''' </summary>
    Private Sub SaveInternalPipeResults(ByVal StepIndex As Long, ByRef X As Double, ByRef Pipe As Integer,
                                        ByVal mdot As Double,
                                        ByVal Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByRef M1 As Double,
                                        ByRef T1 As Double, ByRef P1 As Double, ByRef Z1 As Double,
                                        ByRef DPHydroSegment As Double, ByRef F1 As Single, ByRef U1_Overall As Single,
                                        ByRef H1_internal As Single,
                                        ByRef H1_external As Single)

        'Purpose: To store the results for a particular segment in the pipe

        Dim RG As Double
        Dim FComponent1 As Single
        Dim DP_Friction As Single
        Dim GammaLocal As Double
        Dim CpLocal As Single
        Dim SonicVelocity As Double
        Dim MuLocal As Double
        Dim KtLocal As Double
        Dim ReNumLocal As Single

        RG = PipeObj(Pipe).OutputRg(PipeEndEnum.PipeInput)
        ' P1, T1 and To1 are ByRef, so the caller also sees the limited values.
        P1 = PressureLimit(P1)
        Po1 = PressureLimit(Po1)
        T1 = TemperatureLimit(T1)
        To1 = TemperatureLimit(To1)

        'for the segment get the defined values
        If StepIndex = 0 Then ActualPipeResultsSegments(Pipe) = 0

        With InternalPipeResults(Pipe, StepIndex)

            ' A property failure returns early, leaving the record partly filled and the segment
            ' count unchanged.
            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpLocal, GammaLocal, Z1, SonicVelocity, True, mdot, MuLocal, KtLocal, ReNumLocal, False, False)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            .cp = CpLocal
            .GAMMA = GammaLocal
            .A = SonicVelocity
            .mu = MuLocal
            .kt = KtLocal
            .ReNum = ReNumLocal
            .X = X
            .T = T1
            .T_o = To1
            .P = P1
            .Po = Po1
            .M = M1

            ' Velocity is the Mach number times the sonic velocity, signed by the flow.
            .V = M1 * .A * CommonNumbers.Sign(mdot, True)
            ' Static enthalpy is stagnation enthalpy minus the kinetic term; below a speed of 1e-6
            ' the stagnation value is copied directly.
            If Abs(.V) > 0.000001 Then .H = Ho1 - 0.5 * .V ^ 2 / 25036.849038259825 Else .H = Ho1 'just to make sure we don't blow up the computer with a zero velocity
            .Ho = Ho1
            ' Volume flow is velocity times the reduced solver area, so it carries the flow sign.
            .Q = .V * PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced)

            ' With nonzero flows, density is mass flow over volume flow, and stagnation density
            ' follows the isentropic relation: To/T = 1.2 and gamma 1.4 give about 1.58 times rho.
            ' At zero flow, density comes from P1 and T1 and stagnation density equals it.
            If Not mdot = 0 And Not .Q = 0 Then
                .rho = Abs(mdot / .Q)
                .Rho_o = .rho * (To1 / T1) ^ (1 / (GammaLocal - 1))
            Else
                .rho = rho(Pipe, P1, T1, PipeObj(Pipe).OutputRg(PipeEndEnum.PipeInput), -1)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                .Rho_o = .rho
            End If
            .Z = Z1

            ' The first node has no upstream segment, so each pressure-change part is zero and the
            ' friction factor comes from f_factor at the current flow.
            If X = 0 Then
                .dp_hydro = 0
                .dp_accel = 0
                .dp_friction = 0
                .dp_component = 0
                'making the beginning friction factor the same as the ending friction factor is a bit of a kluge but it
                'works, and prevents errors...
                .F = f_factor(Pipe, mdot, .ReNum, False, -1, True, -1)

                ' Heat-transfer values are copied for solution methods 2 to 5 and zeroed for 6 and
                ' 7; other methods leave these fields untouched.
                Select Case ComponentData.SolutionData.SolutionMethod
                    Case 2 To 5
                        .U_Total = U1_Overall
                        .HT_coeff = H1_internal
                        .HT_coeff_Ext = H1_external
                    Case 6, 7
                        .U_Total = 0
                        .HT_coeff = 0
                        .HT_coeff_Ext = 0
                End Select

            Else    'we are beyond the first node
                Dim V_avg As Single
                Dim density_avg As Single
                Dim DELTA_rho As Single
                Dim FTotal1 As Single
                Dim dX As Single

                ' Segment averages use the previous step's stored values, so that step must
                ' already be saved.
                V_avg = CommonNumbers.Avg_S(InternalPipeResults(Pipe, StepIndex - 1).V, .V)
                density_avg = CommonNumbers.Avg_S(InternalPipeResults(Pipe, StepIndex - 1).rho, .rho)
                ' Holds the velocity drop from the previous node to this one, which drives the
                ' acceleration term.
                DELTA_rho = InternalPipeResults(Pipe, StepIndex - 1).V - .V

                'calculate the local/fitting friction factor times the length at this point.
                FComponent1 = GetPipeKFactor(Pipe, -1.2201901E+20)
                dX = .X - InternalPipeResults(Pipe, StepIndex - 1).X
                ' The stored friction factor takes out the fitting share spread over the pipe: F1
                ' minus FComponent1*ID/L.
                .F = F1 - FComponent1 * PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) / PipeObj(Pipe).LengthTotalFeet

                .dp_hydro = -DPHydroSegment

                Const IN_H2_O_2_P_MIL As Double = 0.0002158399718807119

                ' Acceleration term is mass flux times the velocity drop, scaled by the named
                ' constant, so a speed-up gives a negative value.
                .dp_accel = mdot / PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced) * DELTA_rho * IN_H2_O_2_P_MIL

                ' Combined friction and fitting change over dX uses F1 and the segment-average
                ' density and velocity; it is negative for a positive F1.
                DP_Friction = -density_avg * V_avg ^ 2 / 2 * F1 * dX / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) * IN_H2_O_2_P_MIL

                ' With no fitting loss or zero length, the whole change is pipe friction.
                ' Otherwise it is shared by each part's resistance: 0.03 for the pipe and 0.01 for
                ' fittings give 75% friction and 25% component.
                If FComponent1 = 0 Or dX = 0 Then
                    .dp_friction = DP_Friction
                    .dp_component = 0
                Else
                    FTotal1 = .F * dX / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) + FComponent1 * dX / PipeObj(Pipe).LengthTotalFeet
                    .dp_friction = .F * dX / PipeObj(Pipe).IDFeet(diaChangeEnum.diaSolverReduced) / FTotal1 * DP_Friction
                    .dp_component = FComponent1 * dX / PipeObj(Pipe).LengthTotalFeet / FTotal1 * DP_Friction
                End If

                .U_Total = U1_Overall
                .HT_coeff = H1_internal
                .HT_coeff_Ext = H1_external
            End If

            ' For methods 2 to 5, wall temperature is To1 minus U*(To1 - ambient) over the
            ' internal coefficient; U = 2, To1 = 600, ambient 500 and h = 10 give 580. Without a
            ' positive internal coefficient both surface temperatures equal To1, and other methods
            ' store 0.
            Select Case ComponentData.SolutionData.SolutionMethod
                Case 2 To 5
                    Dim Q_PIPE_Accum As Single
                    Q_PIPE_Accum = .U_Total * (To1 - PipeObj(Pipe).AmbientTemperatureDegR)
                    If .HT_coeff > 0 Then
                        .wallTemp = To1 - Q_PIPE_Accum / .HT_coeff
                        .OuterSurfTemp = GetOuterSurfaceTemp(Pipe, 0, StepIndex)
                    Else
                        .wallTemp = To1
                        .OuterSurfTemp = To1
                    End If
                Case Else
                    .wallTemp = 0
                    .OuterSurfTemp = 0
            End Select

            'update the actual pipe results segments value
            ActualPipeResultsSegments(Pipe) = CLng(CommonNumbers.Maximum(StepIndex, ActualPipeResultsSegments(Pipe)))
        End With

    End Sub


#End Region

End Module
