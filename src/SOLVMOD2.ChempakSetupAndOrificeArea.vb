Option Strict Off
Option Explicit On
Imports System.Math

Partial Module SOLVMOD2
    Friend Sub ChempakSetupJctFluid(ByRef JctIndex As Integer, ByVal JctFluidName As String)

        Dim PureFluidIndex As Integer
        Dim MixtureFluidIndex As Integer
        Dim FluidNumOfPures As Integer
        Dim PureFrac As Single
        Dim FluidIndex As Integer

        ' Other database sources return here, leaving the junction's composition and gas constant
        ' as they were.
        If (SystemData.DatabaseSource <> ComponentData.DatabaseMode.langChemPak) And (SystemData.DatabaseSource <> ComponentData.DatabaseMode.langRefProp) Then Exit Sub

        ' Strips the 10-character suffix " (mixture)", so "Name (mixture)" becomes "Name". A name
        ' of exactly 10 characters is left unchanged.
        If JctFluidName.Length > 10 Then
            If JctFluidName.Substring(JctFluidName.Length - 10) = " (mixture)" Then
                JctFluidName = JctFluidName.Substring(0, JctFluidName.Length - 10)
            End If
        End If
        JctFluidName = ToUpperAFT(JctFluidName)
        FluidIndex = 1

        ' The fluid name must exist in ProjectFluid, because this search has no upper bound.
        Do While JctFluidName <> ToUpperAFT(SystemData.ProjectFluid(FluidIndex).FluidName)
            FluidIndex = FluidIndex + 1
        Loop
        With SystemData.ProjectFluid(FluidIndex)
            FluidNumOfPures = .CPNumFluidsInMixture
            If FluidNumOfPures = 0 Then
                PureFluidIndex = 1
                Do Until JctFluidName = ToUpperAFT(SolveMod.PureFluidNames(PureFluidIndex))
                    PureFluidIndex = PureFluidIndex + 1
                    If PureFluidIndex > SolveMod.NumberOfPureFluids Then
                        Debug.Assert(False)
                    End If
                Loop
                ' Only the matching slot is written. Other OutputConc slots are not cleared here.
                JctObj(JctIndex).OutputConc(PureFluidIndex) = 1
            Else
                ' If PureFluidNames is Nothing, mixture fractions are not copied at all.
                If (SolveMod.PureFluidNames IsNot Nothing) Then
                    For MixtureFluidIndex = 1 To FluidNumOfPures
                        PureFluidIndex = 1
                        PureFrac = .CPMixture(MixtureFluidIndex).MixtureFraction
                        ' Components with a zero fraction are skipped, and their slots keep
                        ' earlier values.
                        If PureFrac > 0 Then
                            Do Until ToUpperAFT(.CPMixture(MixtureFluidIndex).Fluidname) = ToUpperAFT(SolveMod.PureFluidNames(PureFluidIndex))
                                PureFluidIndex = PureFluidIndex + 1
                            Loop
                            JctObj(JctIndex).OutputConc(PureFluidIndex) = PureFrac
                        End If
                    Next MixtureFluidIndex
                End If
            End If
        End With

        ' Mole-fraction input is converted, and OutputConc ends up holding the MassFractionHolder
        ' values.
        If SystemData.FractionUnitsType = UnitsMassMoleFractionsEnum.langMoleFraction Then
            For FluidIndex = 1 To SolveMod.NumberOfPureFluids
                SolveMod.MoleFractionHolder(FluidIndex) = JctObj(JctIndex).OutputConc(FluidIndex)
            Next FluidIndex
            SwitchMixtureFraction(2, SolveMod.MoleFractionHolder, SolveMod.MassFractionHolder)
            For FluidIndex = 1 To SolveMod.NumberOfPureFluids
                JctObj(JctIndex).OutputConc(FluidIndex) = SolveMod.MassFractionHolder(FluidIndex)
            Next FluidIndex
            If (SystemData.DatabaseSource = ComponentData.DatabaseMode.langRefProp) Then
                Call Refprop.ConfigureJctCompositionArrays_Arrow()
            End If
        End If

        With JctObj(JctIndex)
            If SystemData.DatabaseSource = ComponentData.DatabaseMode.langChemPak Then
                .OutputRg = ChempakGetJctGasConstant(JctIndex)
            ElseIf (SystemData.DatabaseSource = ComponentData.DatabaseMode.langRefProp) Then
                ' The composition arrays are configured before the gas constant is read from
                ' .FluidComposition.
                Call Refprop.ConfigureJctCompositionArrays_Arrow()
                .OutputRg = Refprop.GetR_FromComposition(.FluidComposition)
            End If
        End With
    End Sub

    Private Sub SwitchMixtureFraction(ByVal MixType As Integer, ByRef OldFraction() As Single, ByRef NewFraction() As Single) 'This switches a mixture between mole and mass fractions

        Dim i As Integer
        Dim sum As Single
        sum = 0
        For i = 1 To NumberOfPureFluids
            If MixType = UnitsMassMoleFractionsEnum.langMassFraction Then
                ' Each fraction is divided or multiplied by molecular weight, then renormalised to
                ' sum to 1. For example, mole fractions 0.5/0.5 with weights 2 and 32 give 1 and
                ' 16, so mass fractions 1/17 and 16/17.
                NewFraction(i) = OldFraction(i) / Mw_Prop(i)
            ElseIf MixType = UnitsMassMoleFractionsEnum.langMoleFraction Then
                NewFraction(i) = OldFraction(i) * Mw_Prop(i)
            End If
            ' If MixType matches neither enum value, NewFraction keeps its prior contents and is
            ' only renormalised.
            sum = sum + NewFraction(i)
        Next i
        ' A zero sum, for example all-zero input, is left unnormalised.
        If sum > 0 Then
            For i = 1 To NumberOfPureFluids
                NewFraction(i) = NewFraction(i) / sum
            Next i
        End If
    End Sub
    Friend Sub DisplaySpecialPipeLossInfo()

        'This subroutine checks for special pipe loss calculations:
        'Using user specified pressure ratios
        'Using known static pressure boundary at pipe discharge or inlet

        Dim PipeIdxA As Integer
        Dim PipeNb As Integer

        Dim JctIdx As Integer
        Dim MainPipeIdx As Integer
        Dim BranchPipeIdx As Integer

        Dim Message As String

        'Special pipe pressure loss (Direct Dynamic pressure) calculations:
        'Using known upstream pressure ratios, the solver will iterate to find upstream pressure

        If (PipeStaticPressureBoundaryAvailable = True) Then    ' if using specific static pressure boundary
            FORMOutput.LST_GeneralOutput.Items.Add(" ")
            FORMOutput.LST_GeneralOutput.Items.Add("-- " + LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_CHECKS, "Special pipe pressure loss models") + " --")

            For PipeIdxA = 1 To MaxPipeIndex            'For every pipe which has a set static pressure boundary condition
                With PipeObj(PipeIdxA)
                    PipeNb = (.Number)
                    ' The upstream boundary takes precedence. A downstream boundary is looked at
                    ' only when the upstream angle is negative.
                    If (.StaticBoundaryAngle >= 0) Then
                        If (Not .MomentumMixingLossUpstream) Then
                            ' The flow sign picks the pipe end: end 1 for flow >= 0, end 2 for
                            ' reversed flow.
                            If (.OutputFlowPipe >= 0) Then
                                JctIdx = .JctIndexAtPipeEnd(1) 'The junction at downstream boundary of pipe with upstream boundary pressure given
                            Else
                                JctIdx = .JctIndexAtPipeEnd(2) 'The junction at upstream boundary of pipe with upstream boundary pressure given
                            End If
                            'Find the main within-flow pipe and the "side" pipe
                            Call GetReferencePipesForPSM(0, PipeIdxA, JctIdx, MainPipeIdx, 0) 'Constant main pipe and branch pipe, automatic junction
                            Message = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & " " & CStr(PipeNb) & ": "
                            'Notify message
                            Message = Message & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_CHECKS, "Upstream static pressure from pipe") & " " & CStr(PipeObj(MainPipeIdx).Number)
                            FORMOutput.LST_GeneralOutput.Items.Add(Message)
                        Else 'favUseMomentum
                            If (.OutputFlowPipe >= 0) Then
                                JctIdx = .JctIndexAtPipeEnd(1) 'The junction at downstream boundary of pipe with upstream boundary pressure given
                            Else
                                JctIdx = .JctIndexAtPipeEnd(2) 'The junction at upstream boundary of pipe with upstream boundary pressure given
                            End If
                            'Find the main within-flow pipe and the "side" pipe
                            Call GetReferencePipesForPSM(2, PipeIdxA, JctIdx, MainPipeIdx, BranchPipeIdx) 'Constant junction, automatic main and branch pipe
                            Message = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") & " " & CStr(PipeNb) & ": "
                            'Notify message
                            Message = Message & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_CHECKS, "Upstream momentum mixing from main pipe") & " = " & CStr(PipeObj(MainPipeIdx).Number)
                            ' A branch index of 0 means no single branch pipe, which is reported
                            ' as "multiple".
                            If (BranchPipeIdx > 0) Then
                                Message = Message & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "branch pipe") & " " & "=" & " " & CStr(PipeObj(BranchPipeIdx).Number)
                            Else
                                Message = Message & ", " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "branch pipe") & " " & "=" & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "multiple") 'Generalized loss identified
                            End If
                            If (UseAltMomentumMixing = True) Then
                                Message = Message + ", " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, " - Chromalloy equation")
                            End If
                            FORMOutput.LST_GeneralOutput.Items.Add(Message)
                        End If

                    ElseIf ((.StaticBoundaryAngleDownstream >= 0)) Then
                        ' The downstream case takes the opposite ends to the upstream case.
                        If (.OutputFlowPipe >= 0) Then
                            JctIdx = .JctIndexAtPipeEnd(2) 'The junction at upstream boundary of pipe with upstream boundary pressure given
                        Else
                            JctIdx = .JctIndexAtPipeEnd(1) 'The junction at upstream boundary of pipe with upstream boundary pressure given
                        End If
                        'Find the main within-flow pipe and the "side" pipe
                        BranchPipeIdx = 0
                        Call GetReferencePipesForPSM(0, PipeIdxA, JctIdx, MainPipeIdx, BranchPipeIdx) 'Constant branch pipe
                        ' 3/1/01 possibly with multiple choices, inactivate as it averages and arbitrarily assigns downstream pressure to two(or more) pipes.
                        If (MainPipeIdx > 0) Then
                            Message = "Pipe" & " " & CStr(PipeNb) & ": "
                            Message = Message & "Downstream static pressure from pipe" & " " & CStr(PipeObj(MainPipeIdx).Number)
                            FORMOutput.LST_GeneralOutput.Items.Add(Message)
                        Else
                            ' With no main pipe found, the downstream boundary is switched off on
                            ' the pipe object itself, not just for this report.
                            .StaticBoundaryAngleDownstream = -1
                            BranchPipeIdx = 0 'inhibit possible message of multiple pipe connection
                        End If
                        ' A returned BranchPipeIdx of exactly 1 is what raises the multiple-pipes
                        ' message.
                        If (BranchPipeIdx = 1) Then
                            ' if mutiple choices for same flow path at junLoc and same junLoc flowpath
                            Call MessageManager.addMessage(MessageMgr.messageTypeEnum.MultiplePipesCanSetStatPressure, New Generic.List(Of String) From {CStr(PipeNb), CStr(PipeObj(MainPipeIdx).Number)}, -1, False)
                        End If
                    End If
                End With
            Next PipeIdxA
        End If
    End Sub

    Friend Sub DisplaySpecialValveInfo()
        'Special valves (Calculated pressure drops and loss coefficients):

        Dim JctIdx As Integer
        Dim PipeIdx As Integer
        Dim JctIdxAux As Integer

        Dim PressureDropRatio As Double
        Dim PressureDropRatioRoot As Double

        Dim Message As String
        Dim MsgPrintInit As Boolean
        Dim PCoeff(4) As Single
        Dim Constant As Integer

        Dim GasConstant As Double
        Dim ZGas As Double
        Dim KGas As Double
        ' Special valve curve:
        If (SpecialValveCurve = True) Then
            MsgPrintInit = False
            For JctIdx = 1 To MaxJctIndex
                If (JctObj(JctIdx).JctType = eJctType.langValve) Then
                    With JctObj(JctIdx)
                        PipeIdx = .PipeIndex(1)
                        'The special valve curve is only for control valves with a LossType = Standard
                        If ((.JValve.SpecialLossType And (.JValve.LossType = vlvStandard)) <> 0) Then
                            If Is_Exit_Type(JctIdx) Then
                                ' Exit-type valves compare the pipe outlet with the junction's
                                ' stagnation pressure. Other valves compare pipe outlet with the
                                ' downstream pipe inlet.
                                PressureDropRatio = PipeObj(PipeIdx).OutputPressureStag(2) / .OutputPressureStag
                            Else
                                'Both pipe flows (Pipe cannot have only one junction per pipe end)
                                JctIdxAux = .PipeIndex(2)
                                PressureDropRatio = PipeObj(PipeIdx).OutputPressureStag(2) / PipeObj(JctIdxAux).OutputPressureStag(1)
                            End If
                            GasConstant = PipeObj(PipeIdx).OutputRg(2)
                            ZGas = PipeObj(PipeIdx).OutputZ(2)
                            KGas = PipeObj(PipeIdx).OutputGamma(2)

                            ' Ratios of 1 or less produce no output line.
                            If (PressureDropRatio > 1) Then 'The user-specified pressure drop ratio needs to be greater than unity
                                'The characteristic curve features a polynomial of degree = 4
                                For Constant = 0 To 4
                                    'Pass the curve fit constants from the current junction object to the array
                                    PCoeff(Constant) = .JValve.CurveFitConstant(Constant)
                                Next Constant
                                'The polynomial function is used to find the corresponding flow parameter from the pressure drop ratio
                                PressureDropRatioRoot = FindPolynomialRoot(PCoeff, PressureDropRatio)

                                ' The blank separator line is added once, before the first valve
                                ' line, and not at all if no valve qualifies.
                                If (MsgPrintInit = False) Then
                                    FORMOutput.LST_GeneralOutput.Items.Add(" ")
                                    MsgPrintInit = True
                                End If
                                Message = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Valve Junction") + " " + CStr(.Number) + ": " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pressure Ratio") + " =" + Format(PressureDropRatio, "###0.00") + " , " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Flow Parameter") + " =" + Format(PressureDropRatioRoot, "###0.0000")
                                FORMOutput.LST_GeneralOutput.Items.Add(Message)
                            End If
                        End If
                    End With
                End If
            Next JctIdx
        End If

    End Sub


    Friend Sub DbgPrintFlowGroupsToWindow(Optional ByRef StartGroup As Integer = 0, Optional ByRef Endgroup As Integer = 0)
        'Print the summary of flow groups
        Dim First As Integer
        Dim Last As Integer
        ' This is indexed by FlowGroup value 0 to 4. The counts always cover all legs, whatever
        ' print range is chosen.
        Dim NambFlowGroups(4) As Integer
        ' StartGroup 0 prints every leg. Only EndGroup 0 prints from StartGroup to the last leg.
        ' For example, 3 and 0 prints legs 3 to NumSolverLegObjs.
        If (StartGroup = 0) Then
            First = 1
            Last = NumSolverLegObjs
        ElseIf (Endgroup = 0) Then
            First = StartGroup
            Last = NumSolverLegObjs
        Else
            First = StartGroup
            Last = Endgroup
        End If
        Dim LegIdx As Integer
        Debug.Print("Total Flow Groups = " & CStr(NumSolverLegObjs))
        For LegIdx = 1 To NumSolverLegObjs
            With SolverLegObj(LegIdx)
                NambFlowGroups(.FlowGroup) = NambFlowGroups(.FlowGroup) + 1
            End With
        Next LegIdx
        Debug.Print("Number of Variable Groups = " & CStr(NambFlowGroups(FlowGroupEnum.VG)))
        Debug.Print("Number of Dependent Groups = " & CStr(NambFlowGroups(FlowGroupEnum.DG)))
        Debug.Print("Number of Inflow Groups = " & CStr(NambFlowGroups(FlowGroupEnum.IFG)))
        Debug.Print("Number of Outflow Groups = " & CStr(NambFlowGroups(FlowGroupEnum.OFG)))
        Debug.Print("Number of Closed Groups = " & CStr(NambFlowGroups(FlowGroupEnum.ClosedLeg)))

        For LegIdx = First To Last
            With SolverLegObj(LegIdx)
                Debug.Print("#" & CStr(LegIdx) & " " & GetFlowGroupShort(LegIdx) & _
                    ", " & GetLegTypeShort(LegIdx) & ", J" & CStr(.JctTag(1)) & _
                            "(" & CStr(.JctIndexAtEndPoint(1)) & ") -> J" & CStr(.JctTag(.NumJcts)) & _
                            "(" & CStr(.JctIndexAtEndPoint(2)) & ")")
            End With
        Next LegIdx
    End Sub

    Friend Function EnthalpyInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double

        ' Returns the enthalpy in the pipe at specified point. If EndPoint = 1, returns inlet value, if = 2, returns outlet
        ' If  EndPoint = 0, returns average of two


        If (EndPoint > 0) Then ' return a specific enthalpy
            ' Static enthalpy is stagnation enthalpy less 1.997056415669279E-05 times velocity
            ' squared. Squaring makes the sign of the velocity irrelevant.
            EnthalpyInPipe = PipeObj(Pipe).OutputEnthalpyStag(EndPoint) - 1.997056415669279E-05 * VelocityInPipe(Pipe, EndPoint) ^ 2
        Else ' return average value
            'Return the average of the two static values
            EnthalpyInPipe = 0.5 * (PipeObj(Pipe).OutputEnthalpyStag(1) - 1.997056415669279E-05 * VelocityInPipe(Pipe, 1) ^ 2 + (PipeObj(Pipe).OutputEnthalpyStag(2) - 1.997056415669279E-05 * VelocityInPipe(Pipe, 2) ^ 2))
        End If
    End Function

    Friend Function VelocityInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double

        ' Returns the velocity in the pipe at specified point. If EndPoint = 1, returns inlet value, if = 2, returns outlet
        ' If  EndPoint = 0, returns average of two

        Dim PStat1 As Double
        Dim PStat2 As Double
        Dim TStat1 As Double
        Dim TStat2 As Double
        Dim RgIn As Double

        Dim Pstat As Double
        Dim Tstat As Double

        ' With zero flow, no static state is evaluated and 0 is returned at once.
        If (PipeObj(Pipe).OutputFlowPipe = 0) Then
            VelocityInPipe = 0
            Exit Function
        End If

        With PipeObj(Pipe)
            ' The inlet gas constant is used for both ends and for the average.
            RgIn = .OutputRg(1)
            If (EndPoint > 0) Then ' return a specific velocity
                GetPandTStatic(Pipe, .OutputPressureStag(EndPoint), .OutputTemperatureStag(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), RgIn, Pstat, Tstat, -1)

                ' The Mach number gives the magnitude and the sign of OutputFlowPipe gives the
                ' direction, so reversed flow returns a negative velocity.
                VelocityInPipe = Sign(.OutputFlowPipe) * .OutputMachNumber(EndPoint) * a_sonic(Pipe, Tstat, Pstat, .OutputZ(EndPoint), .OutputGamma(EndPoint), RgIn)

            Else ' return average value

                GetPandTStatic(Pipe, .OutputPressureStag(1), .OutputTemperatureStag(1), .OutputMachNumber(1), .OutputGamma(1), RgIn, PStat1, TStat1, -1)
                GetPandTStatic(Pipe, .OutputPressureStag(2), .OutputTemperatureStag(2), .OutputMachNumber(2), .OutputGamma(2), RgIn, PStat2, TStat2, -1)

                VelocityInPipe = Sign(.OutputFlowPipe) * 0.5 * (.OutputMachNumber(1) * a_sonic(Pipe, TStat1, PStat1, .OutputZ(1), .OutputGamma(1), RgIn) + .OutputMachNumber(2) * a_sonic(Pipe, TStat2, PStat2, .OutputZ(2), .OutputGamma(2), RgIn))
            End If
        End With

    End Function


    Private Function EnthalpyStagnationLocal(ByVal Pipe As Integer, ByVal EndPoint As Integer) As Double
        ' Errors are resumed past only when EXE_Mode And ErrorTrap is nonzero. Otherwise a runtime
        ' error propagates to the caller.
        If (EXE_Mode And ErrorTrap) Then
            On Error Resume Next
        End If

        ' Returns the stagnation enthalpy in the pipe at specified point. If EndPoint = 1, returns inlet value, if = 2, returns outlet
        ' If  EndPoint = 0, returns average of two

        Dim PStat1 As Double
        Dim PStat2 As Double
        Dim TStat As Double
        Dim TStat1 As Double
        Dim TStat2 As Double
        Dim EnthStat As Double
        With PipeObj(Pipe)
            If (EndPoint > 0) Then ' return a specific enthalpy
                GetPandTStatic(Pipe, .OutputPressureStag(EndPoint), .OutputTemperatureStag(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), .OutputRg(EndPoint), PStat2, TStat, -1)
                EnthStat = H_From_T(TStat, PStat2, Pipe)
                ' On a property error the function leaves early and returns the default 0.
                If (SolverError = SolverErrorEnum.STMCALC_ERROR) Then Exit Function
                ' 0.5 / 25036.849038259825 is about 1.99706E-05, the same factor EnthalpyInPipe
                ' uses. This keeps the two functions consistent. It uses the stored OutputASonic,
                ' not a fresh a_sonic.
                EnthalpyStagnationLocal = EnthStat + 0.5 * (.OutputASonic(EndPoint) * .OutputMachNumber(EndPoint)) ^ 2 / 25036.849038259825
            Else ' return average value
                'determine the static pressure in the pipe
                GetPandTStatic(Pipe, .OutputPressureStag(1), .OutputTemperatureStag(1), .OutputMachNumber(1), .OutputGamma(1), .OutputRg(1), PStat1, TStat1, -1)
                GetPandTStatic(Pipe, .OutputPressureStag(2), .OutputTemperatureStag(2), .OutputMachNumber(2), .OutputGamma(2), .OutputRg(2), PStat2, TStat2, -1)
                TStat = 0.5 * (TStat1 + TStat2)
                ' PStat1 is reused to hold the average static pressure.
                PStat1 = 0.5 * (PStat1 + PStat2)

                EnthStat = H_From_T(TStat, PStat1, Pipe)
                If (SolverError = SolverErrorEnum.STMCALC_ERROR) Then Exit Function

                'Return the stagnation value from the average static state
                EnthalpyStagnationLocal = EnthStat + 0.5 * (0.5 * (.OutputASonic(1) * .OutputMachNumber(1) + .OutputASonic(2) * .OutputMachNumber(2))) ^ 2 / 25036.849038259825
            End If
        End With

    End Function

    Private Function F_f(ByVal M1 As Double, ByVal M2 As Double, ByVal GAMMA As Double) As Double
        Dim M As Double
        M = Avg_D(M1, M2)
        ' All four F_ functions evaluate at one Mach number from Avg_D. The denominator 1 - M^2 is
        ' zero at M = 1 and changes sign above it. For example, with M 0.5 and GAMMA 1.4, F_f =
        ' 0.35 * 1.05 / 0.75 = 0.49.
        F_f = GAMMA * M ^ 2 * (1 + (GAMMA - 1) * M ^ 2 / 2) / (1 - M ^ 2)
    End Function

    Private Function F_gamma(ByVal M1 As Double, ByVal M2 As Double, ByVal GAMMA As Double) As Double
        Dim M As Double
        M = Avg_D(M1, M2)
        F_gamma = (GAMMA * M ^ 2 - 1) * (1 + (GAMMA - 1) * M ^ 2 / 2) / (1 - M ^ 2)
    End Function

    Private Function F_Gravity(ByVal M1 As Double, ByVal M2 As Double, ByVal GAMMA As Double) As Double
        Dim M As Double
        M = Avg_D(M1, M2)
        F_Gravity = 2 * (1 + (GAMMA - 1) / 2 * M ^ 2) / (1 - M ^ 2)
    End Function

    Private Function F_To(ByVal M1 As Double, ByVal M2 As Double, ByVal GAMMA As Double) As Double
        Dim M As Double
        M = Avg_D(M1, M2)
        F_To = (1 + GAMMA * M ^ 2) * (1 + (GAMMA - 1) * M ^ 2 / 2) / (1 - M ^ 2)
    End Function

    Friend Function F_Trans(ByVal Po_1 As Double, ByVal To_1 As Double, _
        ByVal Flow1 As Double, ByVal Area1 As Single) As Single

        ' Flow and temperature are taken as absolute values, so direction does not matter. Area
        ' and pressure are not, and must be nonzero. For example, flow 2, To 400, area 0.5 and Po
        ' 100 give 2 * 20 / 50 = 0.8.
        F_Trans = Abs(Flow1) * Sqrt(Abs(To_1)) / (Area1 * Po_1)

    End Function

    Private Function FindFirstChokedPipeInLeg(ByRef Leg As Integer) As Integer

        Dim LegObject As SolverLegObject
        Dim NumPipes As Integer
        Dim Pipe As Integer
        Dim PipeIndex As Integer 'The index of pipes that belong to a branching leg
        FindFirstChokedPipeInLeg = 0 'Initialize the return variable

        'The leg object variable is set to the source leg
        LegObject = SolverLegObj(Leg)
        'The total number of pipes that belong to a leg is assigned
        NumPipes = LegObject.NumPipes
        'The leg object is scanned through all the pipes to search for the first choked pipe
        For PipeIndex = 1 To NumPipes
            'The internal leg pipe array is queried for the actual pipe index
            Pipe = LegObject.PipeIndex(PipeIndex)
            ' Only an exact CHOKED_REGULAR status counts here, unlike FindOrificeEquivArea, which
            ' accepts any status at or above it. The result is 0 when no pipe in the leg matches,
            ' and pipes are scanned in the leg's own order.
            If (PipeObj(Pipe).ChokeStatus = ChokeParams.CHOKED_REGULAR) Then
                'The first choked pipe is assigned to the return variable
                FindFirstChokedPipeInLeg = Pipe
                'The search is aborted
                Exit Function
            End If
        Next PipeIndex
        'Reset the leg object
        LegObject = Nothing

    End Function

    Friend Function FindOrificeEquivArea(ByRef JctIndex As Integer, ByRef KFactor As Single, _
       Optional ByRef UpPipeIndex As Integer = 0, Optional ByRef Cd As Single = 0.6) As Single

        Dim AreaOrificeEquiv As Single
        Dim UpstreamStaticPressure As Double
        Dim DensityOrifice As Double
        Dim Flow As Double '926  verify, available for backflow?

        'Added for alternate calculation FindRoot
        Dim Roots(2) As Single

        Dim RelativeChange As Single
        Dim Tolerance As Single
        Dim AreaPrevious As Single
        Dim IterationLimit As Long
        Dim IterationCount As Long

        Dim AreaChokeEquiv As Single
        Dim UpstreamStagPressure As Double
        Dim UpstreamStagTemperature As Double
        Dim GAMMA As Double
        Dim Z As Double
        Dim RgUpStream As Double
        Dim AreaUpstreamPipe As Double
        Dim Outflow As Double
        ' Get choke flow and area, assumes a free expansion jct, e.g., no needle, ball, etc. area changes.
        RelativeChange = 1
        Tolerance = 0.000001
        IterationCount = 0
        IterationLimit = 10000 '926 was 1000, but need more to start

        Dim Damping As Double = 1
        ' UpPipeIndex is ByRef, so passing 0 also sets the caller's variable to the junction's
        ' upstream pipe.
        If (UpPipeIndex = 0) Then UpPipeIndex = JctObj(JctIndex).PipeIndex(eJctSidePtrs.Upstream)
        'Find the choke flow and area
        With PipeObj(UpPipeIndex)
            UpstreamStagPressure = .OutputPressureStag(2)
            UpstreamStagTemperature = .OutputTemperatureStag(2)
            GAMMA = .OutputGamma(2)
            Z = .OutputZ(2)
            RgUpStream = .OutputRg(2)
            Outflow = Abs(.OutputFlowPipe)
            AreaUpstreamPipe = .Area(diaChangeEnum.diaSolverReduced)
        End With

        DensityOrifice = DensityStaticInPipe(UpPipeIndex, 2, -1.0E+20)

        'Test if upstream pipe is choked
        If (PipeObj(UpPipeIndex).ChokeStatus >= ChokeParams.CHOKED_REGULAR) Then
            FindOrificeEquivArea = SonicArea(UpPipeIndex, Outflow, UpstreamStagTemperature, UpstreamStagPressure, Z, GAMMA, RgUpStream) / Cd
            Exit Function
        Else 'Upstream pipe not choked
            ' From KFactor = ((P1 - P2)/(0.5 Density_orifice)) Velocity_Orifice, 
            ' where Velocity_Orifice is based on the effective Cd*A orifice area (AreaEquiv), and is =  ChokeFlow/(Cd * Area_Orifice), 
            '	Cd is the orifice discharge coefficient.

            ' The resultant equation for area is:
            ' 	AreaOrificeEquiv = K1SQR(Dif in Pressure * 0.5 Density_orifice) Density_orifice / A_Choke/ Cd
            ' or AreaOrificeEquiv = (q * Rg_orifice*Tstag)/('Coefficient" * A_Choke * Po)   ' which is _Trans

            AreaChokeEquiv = CSng(SonicArea(UpPipeIndex, Outflow, UpstreamStagTemperature, UpstreamStagPressure, Z, GAMMA, RgUpStream))

            ' KFactor and Cd must both be nonzero. With Cd 0.6 and KFactor 2, the two lower
            ' coefficients have magnitude 1/(0.36*2), about 1.389.
            Roots(2) = 1
            Roots(1) = 1 / Cd ^ 2 / KFactor
            Roots(0) = -1 / Cd ^ 2 / KFactor
            FindRoot(Roots, 2, AreaOrificeEquiv, 0, True, False, True, 0.00001)
            ' The root is scaled by the upstream pipe area and Cd, so FindRoot works on a
            ' dimensionless ratio.
            AreaOrificeEquiv = AreaOrificeEquiv * AreaUpstreamPipe * Cd

            UpstreamStaticPressure = UpstreamStagPressure - _
                KFactor * 0.0002158399718807119 * Outflow ^ 2 / (2 * DensityOrifice * AreaUpstreamPipe ^ 2)

            Dim UpstreamStaticPressurePrevious As Double
            ' This reference is set once and is not updated inside the loop, so every step
            ' compares against the first pressure estimate.
            UpstreamStaticPressurePrevious = UpstreamStaticPressure
            Do Until RelativeChange < Tolerance Or IterationCount > (IterationLimit)
                IterationCount = IterationCount + 1
                AreaPrevious = AreaOrificeEquiv

                ' Next determine a flow
                Dim Mach As Double
                Mach = M_Trans(F_Trans(UpstreamStagPressure, UpstreamStagTemperature, Outflow, AreaOrificeEquiv), Z, GAMMA, RgUpStream) 'F_Trans is _trans

                ' Calculate static pressure
                UpstreamStaticPressure = PStatic(UpPipeIndex, UpstreamStagPressure, Mach, GAMMA, RgUpStream, UpstreamStagTemperature, Flow, -1)

                ' Every 100 iterations both damping and tolerance are halved. After 300 iterations
                ' damping is 0.125 and tolerance is 1.25e-7, so late convergence gets stricter,
                ' not looser.
                If (IterationCount Mod 100 = 0) Then
                    'Once iterating for more than a certain amount, increase accuracy and reduce damping
                    Damping = Damping / 2
                    Tolerance = Tolerance / 2
                End If
                ' The area is scaled by the ratio of the fixed starting static pressure to the
                ' latest static pressure. For example, with a previous area of 1, a reference of
                ' 100 and a current value of 80, this gives 1.25 at damping 1 and 1.125 at damping
                ' 0.5.
                AreaOrificeEquiv = AreaPrevious + Damping * (AreaPrevious * UpstreamStaticPressurePrevious / UpstreamStaticPressure - AreaPrevious)

                'The orifice area cannot be less than the choke area
                If (AreaOrificeEquiv < AreaChokeEquiv) Then AreaOrificeEquiv = AreaChokeEquiv

                RelativeChange = Abs((AreaPrevious - AreaOrificeEquiv) / AreaOrificeEquiv)
            Loop

            If (IterationCount > IterationLimit) Then ' appears endless loop, pre-vent (or not)
                ' On running out of iterations, the value returned comes from
                ' GetSpecialOutputFlags rather than from an area, so callers must tell the two
                ' apart.
                FindOrificeEquivArea = CSng(GetSpecialOutputFlags(3, False))
                Exit Function
            Else
                ' Dividing by Cd turns the effective area into an orifice area. The choked branch
                ' applies the same division.
                FindOrificeEquivArea = AreaOrificeEquiv / Cd
            End If

        End If

    End Function

    '     **************************    FindKnownUserUnitsFlowInLeg  *****************
    '**************************************************************************************
    ' Purpose:  Find known flow within a leg from the junctions at its end points.
    ' Legs having BC junctions with a fixed flow, flow control valves or pumps with a known flow determine the flow
    'here, otherwise return 0 if no known flow, ie legs closed to flow (Dead end leg).
    '    Done for initializing known flowrates in segment out and DoAtrakt for whole leg
    Friend Function FindKnownUserUnitsFlowInLeg(ByRef Leg As Integer) As Single

        Dim JctIndex1 As Integer
        Dim JctIndex2 As Integer

        ' Precedence runs BC, then closed, then flow control valve, then pump, with the upstream
        ' end tested before the downstream end at each step. For example, an upstream closed
        ' junction and a downstream BC return the BC flow.
        FindKnownUserUnitsFlowInLeg = 0

        JctIndex1 = SolverLegObj(Leg).JctIndexAtEndPoint(eJctSidePtrs.Upstream)
        JctIndex2 = SolverLegObj(Leg).JctIndexAtEndPoint(eJctSidePtrs.Downstream)
        'BC flows identified according to the junction types

        If (JctObj(JctIndex1).JctType = eJctType.langBC) Then
            FindKnownUserUnitsFlowInLeg = JctObj(JctIndex1).JFlowKnown.Flow    ' this stores known user units flow in from input file
        ElseIf (JctObj(JctIndex2).JctType = eJctType.langBC) Then
            FindKnownUserUnitsFlowInLeg = JctObj(JctIndex2).JFlowKnown.Flow    ' this stores known user units flow in from input file
        ElseIf (JctObj(JctIndex1).JctType = eJctType.langClosed) Then
            FindKnownUserUnitsFlowInLeg = 0
        ElseIf (JctObj(JctIndex2).JctType = eJctType.langClosed) Then
            FindKnownUserUnitsFlowInLeg = 0

        ElseIf (JctIsFCV(JctIndex1)) Then
            FindKnownUserUnitsFlowInLeg = JctObj(JctIndex1).JControlValve.ControlValue   ' this stores known user units flow in from input file

        ElseIf (JctIsFCV(JctIndex2)) Then
            FindKnownUserUnitsFlowInLeg = JctObj(JctIndex2).JControlValve.ControlValue   ' this stores known user units flow in from input file

        ElseIf (JctObj(JctIndex1).JctType = eJctType.langJPump) Then
            If JctObj(JctIndex1).JPump.PumpType = PumpModeEnum.langModeFlowHead Then
                FindKnownUserUnitsFlowInLeg = JctObj(JctIndex1).JPump.DesignFlowHead  ' this stores known user units flow in from input file

            Else
                ' A pump not in flow-head mode gives a known flow only under mass-flow control in
                ' its initial state; otherwise 0 is returned. Because of the ElseIf chain, a
                ' downstream pump is then not checked.
                If JctObj(JctIndex1).JPump.ControlType = PumpControl.langCtrlMassFlow And _
                            Pump_Mod.PumpCtrlState(JctIndex1) = PumpControlStateEnum.langCtrlInitial Then
                    FindKnownUserUnitsFlowInLeg = JctObj(JctIndex1).JPump.ControlValue
                End If
            End If

        ElseIf (JctObj(JctIndex2).JctType = eJctType.langJPump) Then
            If JctObj(JctIndex2).JPump.PumpType = PumpModeEnum.langModeFlowHead Then
                FindKnownUserUnitsFlowInLeg = JctObj(JctIndex2).JPump.DesignFlowHead  ' This stores known user units flow in from input file

            Else
                If JctObj(JctIndex2).JPump.ControlType = PumpControl.langCtrlMassFlow And _
                            Pump_Mod.PumpCtrlState(JctIndex2) = PumpControlStateEnum.langCtrlInitial Then
                    FindKnownUserUnitsFlowInLeg = JctObj(JctIndex2).JPump.ControlValue
                End If
            End If
        End If
    End Function


End Module
