' Derives valve flow coefficients (Cv, with Kv conversions) for junctions from the solved network
' state, and writes summary results to the general output list. Cv_From_K_Arrow returns
' user-entered loss values directly. For table-driven control valves it calls
' Cv_or_Kv_From_ControlValveTable, and for table-driven relief valves it uses the relief-valve
' routines. Otherwise it estimates Cv from upstream pressure, density, mass flow and pressure drop
' ratio; Kv_From_K_Arrow wraps it. These routines read the shared JctObj and PipeObj arrays filled
' by the solver, so their results depend on a solution already being present. The display routines
' sum heat transfer, report local iterations outside tolerance, and compute the overall pressure
' drop net of compressors and pumps.
Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' Finds the Cv whose computed valve flow matches the current pipe flow by walking the
    ''' open-percent table. Each tabulated coefficient is run through FlowValveCv, and the first
    ''' consecutive pair whose flows bracket the pipe flow goes to Interpolate_Y_Double. Returns
    ''' zero, the function default, for junctions that are neither control valves nor valves, or
    ''' whose table has fewer than two valid points.
    ''' </summary>
    Friend Function Cv_or_Kv_From_ControlValveTable(ByVal JctIndex As Integer) As Single
        Dim pipeindex2 As Integer
        Dim AreaRatio As Single
        Dim Ifound, i As Integer
        Dim FlowPipe As Single, LastFlow As Double
        Dim CalcCv As Single, Cv1 As Double, Cv2 As Double
        Dim Flow2 As Double, JctIsKv As Boolean = False
        Dim CvValue As Single

        If (JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE) Then
            If (JctObj(JctIndex).JControlValve.OpenPctInfo.NumValidYDataPoints(1) > 1) Then
                If JctObj(JctIndex).JControlValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                    ' With this loss type the tabulated coefficients are treated as Kv and
                    ' converted to Cv before FlowValveCv is called.
                    JctIsKv = True
                End If
            Else
                Exit Function
            End If
        ElseIf (JctObj(JctIndex).JctType = JunctionTypeEnum.VALVE) Then
            If (JctObj(JctIndex).JValve.OpenPctInfo.NumValidYDataPoints(1) > 1) Then
                If JctObj(JctIndex).JValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                    JctIsKv = True
                End If
            Else
                Exit Function
            End If
        Else
            Exit Function
        End If

        pipeindex2 = JctObj(JctIndex).PipeIndex(1)
        ' Flow in the first connected pipe is taken as the valve flow; the sign is dropped so
        ' reversed flow is matched against the same table.
        FlowPipe = CSng(Math.Abs(PipeObj(pipeindex2).OutputFlowPipe))

        ' With no flow nothing can be bracketed, so the coefficient stored on the valve is
        ' returned as it stands.
        If FlowPipe = 0.0 Then
            If (JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE) Then
                Cv_or_Kv_From_ControlValveTable = JctObj(JctIndex).JControlValve.LastCv
                Exit Function
            ElseIf (JctObj(JctIndex).JctType = JunctionTypeEnum.VALVE) Then
                Cv_or_Kv_From_ControlValveTable = JctObj(JctIndex).JValve.LastCv
                Exit Function
            End If
        End If

        Ifound = -1

        'this code steps through the Cv points until it find the pair that contains the required Cv
        'then it interpolates to get a better value of Cv
        With JctObj(JctIndex).SpecificJunctionType.OpenPctInfo
            For i = 1 To .NumDataPoints
                ' The previous point is shifted into slot 2 before the next one is read. Cv1 and
                ' LastFlow start at zero, so on the first pass slot 2 holds the pair (0, 0).
                Cv2 = Cv1 : Flow2 = LastFlow
                Cv1 = JctObj(JctIndex).SpecificJunctionType.OpenPctInfo.YValue(i, 1)

                ' A zero coefficient passes no flow, so FlowValveCv is not called for it.
                If Cv1 <> 0.0 Then
                    If JctObj(JctIndex).SpecificJunctionType.XtSolver > 0 Then
                        ' When the solver has a positive Xt, the column 3 value is scaled by
                        ' XtpSolver/XtSolver; for example, 0.5 with XtpSolver 0.6 and XtSolver 0.8
                        ' gives 0.375.
                        AreaRatio = JctObj(JctIndex).SpecificJunctionType.OpenPctInfo.YValue(i, 3) * JctObj(JctIndex).SpecificJunctionType.XtpSolver / JctObj(JctIndex).SpecificJunctionType.XtSolver                 'User-Entered AND choked flow possible
                    Else
                        If JctObj(JctIndex).SpecificJunctionType.OpenPctInfo.YValue(i, 3) > 0 Then
                            AreaRatio = JctObj(JctIndex).SpecificJunctionType.OpenPctInfo.YValue(i, 3)                                      'User-Entered AND choked flow possible
                        Else
                            AreaRatio = -1.0                                                           'Will cause choked flow to be calculated
                        End If
                    End If

                    ' Any non-positive ratio, scaled or not, collapses to -1 so FlowValveCv works
                    ' out choked flow itself.
                    If AreaRatio <= 0.0 Then AreaRatio = -1.0                                          'Will cause choked flow to be calculated
                    If JctIsKv = True Then
                        CvValue = Units_Mod.Kv_To_Cv(CSng(Cv1))
                        LastFlow = FlowValveCv(JctIndex, CvValue, AreaRatio)
                    Else
                        LastFlow = FlowValveCv(JctIndex, CSng(Cv1), AreaRatio)
                    End If
                Else
                    LastFlow = 0.0
                End If

                ' The i > 1 test keeps the zero placeholder from the first pass out of the
                ' bracket. Example: table flows 5 and 12 against a pipe flow of 8 stop the loop at
                ' i = 2 with Flow2 = 5 and LastFlow = 12.
                If LastFlow > FlowPipe And i > 1 Then
                    Ifound = i
                    Exit For
                End If

            Next

            If Ifound < 0 Then Ifound = .NumDataPoints - 1
        End With

        ' Cv2/Flow2 and Cv1/LastFlow hold the bracketing pair, or the last two table points when
        ' no tabulated flow exceeded the pipe flow.
        CalcCv = CSng(Interpolate_Y_Double(FlowPipe, Flow2, LastFlow, Cv2, Cv1))

        Return CalcCv
    End Function

    ''' <summary>
    ''' Gives the result of Cv_From_K_Arrow converted to Kv. The ByRef arguments are passed straight
    ''' through, so callers see the same CvIsEstimated and Xt outputs.
    ''' </summary>
    Friend Function Kv_From_K_Arrow(ByRef JctIndex As Integer, Optional ByRef Xt1 As Single = -1.0, Optional ByRef CvIsEstimated As Boolean = True) As Single

        Kv_From_K_Arrow = Units_Mod.Cv_To_Kv(Cv_From_K_Arrow(JctIndex, Xt1, CvIsEstimated))

    End Function

    ''' <summary>
    ''' Returns a valve coefficient and sets CvIsEstimated False when the value comes from user
    ''' input, a table or relief-valve logic. It sets it True when the value is estimated from the
    ''' flow solution. A positive Xt1 overrides the computed Xt, and Xt_estimated receives the
    ''' computed one. Any runtime error returns 0 with CvIsEstimated True.
    ''' </summary>
    Friend Function Cv_From_K_Arrow(ByRef JctIndex As Integer, Optional ByRef Xt1 As Single = -1.0, Optional ByRef CvIsEstimated As Boolean = True, Optional ByRef Xt_estimated As Single = -1.0) As Single

        'http://www.fptonline.net/Calculator/Prv/16/
        'API 520 Part 1 "Sizing, Selection, and Installation of Pressure-relieving Devices in Refineries" Ninth Edition, Nov 2014

        On Error GoTo RESIZE_ERROR_HANDLER

        Dim Pipe1 As Integer
        Dim EndJ1 As Integer
        Dim Pipe2 As Integer
        Dim EndJ2 As Integer
        Dim DeltaPr As Double
        Dim Xt As Double
        Dim XtEstimated As Double
        Dim PStatic1 As Double
        Dim PStatic2 As Double
        Dim PStaticCritical As Double
        Dim Fp As Double
        Dim N6 As Double = 63.3
        Dim Rho1 As Double
        Dim Q As Double
        Dim Kv As Single
        Dim PipeUp As Integer
        Dim PipeDown As Integer
        Dim EndJ As Integer

        Pipe1 = JctObj(JctIndex).PipeIndex(1)
        EndJ1 = 2

        With JctObj(JctIndex)
            ' User-entered values win: each valve type returns its own loss value and exits. Loss
            ' types not matched here fall through to the estimate below.
            If .JctType = JunctionTypeEnum.VALVE Then
                If .JValve.LossType = LossTypeEnum.losstypeNUMBER_OF_VELOCITY_HEADS Then
                    ' When CvKvFromTable is 0, LossMultiplierValue is applied; otherwise LossValue
                    ' is returned unscaled.
                    If (.JValve.CvKvFromTable = 0) Then
                        ' For this loss type the loss value itself is returned, not a converted
                        ' Cv.
                        Cv_From_K_Arrow = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                    Else
                        Cv_From_K_Arrow = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
                    End If
                    CvIsEstimated = False
                    Exit Function
                ' The entered value is treated as Kv and converted to Cv.
                ElseIf .JValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                    If (.JValve.CvKvFromTable = 0) Then
                        Kv = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                        Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                    Else
                        Kv = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
                        Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                    End If
                    CvIsEstimated = False
                    Exit Function
                End If
            ElseIf .JctType = JunctionTypeEnum.CHECK_VALVE Then
                If .JCheckValve.LossType = LossTypeEnum.losstypeNUMBER_OF_VELOCITY_HEADS Then
                    Cv_From_K_Arrow = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                    CvIsEstimated = False
                    Exit Function
                ElseIf .JCheckValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                    Kv = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                    Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                    CvIsEstimated = False
                    Exit Function
                End If
            ElseIf .JctType = JunctionTypeEnum.RELIEF_VALVE Then               'relief valve
                'allow user entered values to override; this would be useful in a perfectly-balanced valve
                If .JReliefValve.LossType = LossTypeEnum.losstypeNUMBER_OF_VELOCITY_HEADS Then
                    Cv_From_K_Arrow = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                    CvIsEstimated = False
                    Exit Function
                ElseIf .JReliefValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                    Kv = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                    Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                    CvIsEstimated = False
                    Exit Function
                ' Table-driven relief valves switch on pressure. They report MaxCv when fully open
                ' and the special-output flag value when closed. In between, Cv comes from the
                ' balanced or unbalanced routine.
                ElseIf .JReliefValve.LossType = LossTypeEnum.losstypeCV_POINTS_FROM_TABLE Or .JReliefValve.LossType = LossTypeEnum.losstypeKV_POINTS_FROM_TABLE Then
                    If (.JReliefValve.Balanced = True) Then
                        'special case, to work only for balanced relief valve
                        PipeUp = .PipeIndex(1)
                        EndJ = FindPipeEndpoint(PipeUp, JctIndex)
                        With PipeObj(PipeUp)
                            ' Upstream static pressure at the inlet pipe end that meets this
                            ' junction.
                            PStatic1 = PStatic(PipeDown, .OutputPressureStag(EndJ), .OutputMachNumber(EndJ), .OutputGamma(EndJ), .OutputRg(EndJ), .OutputTemperatureStag(EndJ), .OutputTemperatureStatic(EndJ), -1)
                        End With

                        ' The open test runs first, so a user-opened valve reports MaxCv even when
                        ' its state is closed. A balanced valve compares absolute upstream
                        ' pressure against its overpressure and blowdown settings.
                        If (.JReliefValve.PrOverpressure < PStatic1) Or (.SpecialCondition = SpecialJunctionEnum.JctIsReliefOpenedByUser) Then
                            Cv_From_K_Arrow = .JReliefValve.MaxCv
                            CvIsEstimated = False
                            Exit Function
                        ElseIf (.JReliefValve.PrBlowdown > PStatic1) Or (.GetJctState() = jctstatusEnum.jctstatusClosed) Then
                            Cv_From_K_Arrow = CSng(GetSpecialOutputFlags(3, False))
                            CvIsEstimated = False
                            Exit Function
                        Else
                            Call Get_Cv_BalancedReliefValve(JctIndex, PStatic1, Cv_From_K_Arrow, 0, 0)
                            CvIsEstimated = False
                            Exit Function
                        End If
                    Else
                        ' An unbalanced valve works on the pressure difference across it, so a
                        ' downstream pressure is also needed.
                        PipeUp = .PipeIndex(1)
                        EndJ = FindPipeEndpoint(PipeUp, JctIndex)
                        With PipeObj(PipeUp)
                            PStatic1 = PStatic(PipeDown, .OutputPressureStag(EndJ), .OutputMachNumber(EndJ), .OutputGamma(EndJ), .OutputRg(EndJ), .OutputTemperatureStag(EndJ), .OutputTemperatureStatic(EndJ), -1)
                        End With

                        PipeDown = .PipeIndex(2)
                        EndJ = FindPipeEndpoint(PipeDown, JctIndex)
                        ' Valves venting to atmosphere or to a valve take their downstream
                        ' pressure from P_Exit instead of a pipe.
                        If (.JReliefValve.ValveType = JctreliefvalveEnum.outletopenreliefvalve) Or (.JReliefValve.ValveType = JctreliefvalveEnum.outletvalvevalve) Then               'open to atmosphere or valve
                            PStatic2 = P_Exit(JctIndex)
                        Else
                            With PipeObj(PipeDown)
                                PStatic2 = PStatic(PipeDown, .OutputPressureStag(EndJ), .OutputMachNumber(EndJ), .OutputGamma(EndJ), .OutputRg(EndJ), .OutputTemperatureStag(EndJ), .OutputTemperatureStatic(EndJ), -1)
                            End With
                        End If

                        ' Example: upstream 120 and downstream 20 give a difference of 100. With
                        ' PrOverpressureDiff 90 the valve is full open. With 150 and
                        ' PrBlowdownDiff 110 it reports closed, and with 150 and 80 the unbalanced
                        ' routine computes Cv.
                        If (PStatic1 - PStatic2 > .JReliefValve.PrOverpressureDiff) Or (.SpecialCondition = SpecialJunctionEnum.JctIsReliefOpenedByUser) Then
                            Cv_From_K_Arrow = .JReliefValve.MaxCv
                            CvIsEstimated = False
                            Exit Function
                        ElseIf (.JReliefValve.PrBlowdownDiff > PStatic1 - PStatic2) Or (.GetJctState() = jctstatusEnum.jctstatusClosed) Then
                            Cv_From_K_Arrow = CSng(GetSpecialOutputFlags(3, False))
                            CvIsEstimated = False
                            Exit Function
                        Else
                            Call Get_Cv_UnBalancedReliefValve(JctIndex, PStatic1, PStatic2, Cv_From_K_Arrow, 0, 0, False)
                            CvIsEstimated = False
                            Exit Function
                        End If
                    End If
                End If
            ElseIf .JctType = JunctionTypeEnum.CONTROL_VALVE Then
                ' Only table-modelled or closed control valves are resolved here; other model
                ' statuses go on to the flow-based estimate.
                If (.ModelStatus = JctModelStatusEnum.JctValveTypeTable Or .ModelStatus = JctModelStatusEnum.JctControlValveClosed) Then
                    If .JControlValve.LossType = LossTypeEnum.losstypeNUMBER_OF_VELOCITY_HEADS Then
                        If (.JControlValve.CvKvFromTable = 0) Then
                            Cv_From_K_Arrow = .JControlValve.FullOpenLoss
                            CvIsEstimated = False
                            Exit Function
                        Else
                            ' Interpolated from the open-percent table against the current pipe
                            ' flow.
                            Cv_From_K_Arrow = Cv_or_Kv_From_ControlValveTable(JctIndex)
                            CvIsEstimated = False
                            Exit Function
                        End If
                    ElseIf .JControlValve.LossType = LossTypeEnum.losstypeCV_OR_KV Then
                        If (.JControlValve.CvKvFromTable = 0) Then
                            Kv = .JControlValve.FullOpenLoss
                            Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                            CvIsEstimated = False
                            Exit Function
                        Else
                            Kv = Cv_or_Kv_From_ControlValveTable(JctIndex)
                            Cv_From_K_Arrow = Units_Mod.Kv_To_Cv(Kv)
                            CvIsEstimated = False
                            Exit Function
                        End If
                    End If
                End If
            End If
        End With

        ' From here Cv is estimated from the flow solution.
        CvIsEstimated = True
        ' With no flow no coefficient can be derived, so the special-output flag value is
        ' returned.
        If PipeObj(Pipe1).OutputFlowPipe = 0.0 Then Return CSng(GetSpecialOutputFlags(3, False))    'pipe flow is no flow
        ' PipeIndex(1) is read at end 2 and PipeIndex(2) at end 1, whichever of them the flow sign
        ' makes upstream.
        If JctObj(JctIndex).NumberOfPipes = 2 Then                      'this is a 1-in 1-out junction
            'determine actual upstream and downstream pipes
            If (PipeObj(Pipe1).OutputFlowPipe > 0.0) Then               '1 is upstream
                Pipe2 = JctObj(JctIndex).PipeIndex(2)
                EndJ2 = 1
            Else                                                        '2 is upsteam
                Pipe1 = JctObj(JctIndex).PipeIndex(2)
                EndJ1 = 1
                Pipe2 = JctObj(JctIndex).PipeIndex(1)
                EndJ2 = 2
            End If
        Else                                                            'this is a 1-in 2-out junction
            'determine actual upstream and downstream pipes
            If (PipeObj(Pipe1).OutputFlowPipe > 0.0) Then               '1 is upstream
                Pipe2 = 0
                EndJ2 = 0
            Else                                                        '2 is upsteam
                Pipe2 = JctObj(JctIndex).PipeIndex(1)
                EndJ2 = 2
                Pipe1 = 0
                EndJ1 = 0
            End If
        End If

        If Pipe1 > 0 Then
            With PipeObj(Pipe1)
                ' Under choked flow the function leaves here, returning its default of zero.
                If IsFlowChokedAtJct(JctIndex, Pipe1, .OutputFlowPipe, .OutputTemperatureStag(EndJ1), .OutputPressureStag(EndJ1), .Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced), .OutputGamma(EndJ1), .OutputZ(EndJ1), .OutputRg(EndJ1), .OutputMachNumber(EndJ1)) = True Then
                    Exit Function
                End If
            End With
        End If

        If (Pipe1 > 0) Then
            With PipeObj(Pipe1)
                ' Mass flow is multiplied by 3600, a per-second to per-hour scaling, for the
                ' sizing formula.
                Q = .OutputFlowPipe * 3600.0
                PStatic1 = PStatic(Pipe1, .OutputPressureStag(EndJ1), .OutputMachNumber(EndJ1), .OutputGamma(EndJ1), .OutputRg(EndJ1), .OutputTemperatureStag(EndJ1), .OutputTemperatureStatic(EndJ1), -1)
                ' Static pressure at Mach 1 from the same stagnation state; (P1 - Pcrit)/P1/Fp
                ' becomes the default Xt.
                PStaticCritical = PStatic(Pipe1, .OutputPressureStag(EndJ1), 1.0, .OutputGamma(EndJ1), .OutputRg(EndJ1), .OutputTemperatureStag(EndJ1), .OutputTemperatureStatic(EndJ1), -1)
                Fp = .OutputGamma(EndJ1) / 1.4 'ratio of specific heats adjustment
                Rho1 = DensityFromPT(Pipe1, EndJ1)
            End With
        Else
            With JctObj(JctIndex)
                Q = PipeObj(Pipe2).OutputFlowPipe * 3600.0
                PStatic1 = .OutputPressureStag
                PStaticCritical = PStatic(Pipe2, .OutputPressureStag, 1.0, PipeObj(Pipe2).OutputGamma(EndJ2), PipeObj(Pipe2).OutputRg(EndJ2), PipeObj(Pipe2).OutputTemperatureStag(EndJ2), PipeObj(Pipe2).OutputTemperatureStatic(EndJ2), -1)
                Fp = PipeObj(Pipe2).OutputGamma(EndJ2) / 1.4                        'ratio of specific heats adjustment
                Rho1 = rho(Pipe2, PStatic1, .OutputTemperatureStag, .OutputRg, PipeObj(Pipe2).OutputZ(EndJ2))
                ' A property-calculation failure leaves the return value at zero.
                If SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function
            End With
        End If

        If Pipe2 > 0 Then
            If (JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE) AndAlso (JctObj(JctIndex).JReliefValve.ValveType = JctreliefvalveEnum.outletvalvevalve) Then
                ' This relief valve type takes its solver back pressure as the downstream
                ' pressure.
                PStatic2 = JctObj(JctIndex).JReliefValve.BackPressureSolver
            Else
                With PipeObj(Pipe2)
                    PStatic2 = PStatic(Pipe2, .OutputPressureStag(EndJ2), .OutputMachNumber(EndJ2), .OutputGamma(EndJ2), .OutputRg(EndJ2), .OutputTemperatureStag(EndJ2), .OutputTemperatureStatic(EndJ2), -1)
                End With
            End If
        Else
            PStatic2 = JctObj(JctIndex).OutputPressureStag
        End If

        ' Pressure drop ratio x relative to upstream static pressure; the absolute value makes a
        ' reversed drop count the same.
        DeltaPr = Math.Abs((PStatic1 - PStatic2) / PStatic1)

        If Xt1 > 0.0 Then
            Xt = Xt1
        Else
            ' Example: P1 = 100, Pcrit = 52.8 and gamma 1.4 (Fp = 1) give Xt = 0.472.
            Xt = (PStatic1 - PStaticCritical) / PStatic1 / Fp
            If CvIsEstimated Then Xt_estimated = CSng(Xt)
        End If

        ' Expansion factor Y = 1 - x/(3 Fp Xt); with x = 0.3 and the values above, Y = 1 -
        ' 0.3/1.416 ≈ 0.788.
        XtEstimated = 1.0 - (DeltaPr / (3.0 * Fp * Xt))

        ' DeltaPr is an absolute value, so only a zero drop reaches here, and the coefficient is
        ' then zero.
        If (DeltaPr <= 0) Then
            Cv_From_K_Arrow = 0.0
            CvIsEstimated = True
        ElseIf DeltaPr <= (Fp * Xt) Then                 'mass flow rate through a subsonic valve
            Cv_From_K_Arrow = Q / (N6 * XtEstimated * Math.Sqrt(DeltaPr * PStatic1 * Rho1))
        Else                                            'mass flow rate through a choked valve
            ' Beyond the limit x is held at Fp Xt and Y at 0.667, so the result no longer depends
            ' on the actual drop.
            Cv_From_K_Arrow = Q / (0.667 * N6 * Math.Sqrt(Fp * Xt * PStatic1 * Rho1))
        End If

        Exit Function

RESIZE_ERROR_HANDLER:
        Cv_From_K_Arrow = 0.0
        CvIsEstimated = True
        Exit Function

    End Function

    ''' <summary>
    ''' Total heat added is the sum over pipes of mass flow times the rise in stagnation enthalpy
    ''' from end 1 to end 2. Pipes losing heat give negative terms, so the figure is net. It is
    ''' converted from Btu/s to the preferred heat-rate unit and appended to the general output
    ''' list.
    ''' </summary>
    Friend Sub DispGenHeatTransfer()

        Dim TotQ As Single
        Dim i As Integer

        Dim TotQUnits As String = ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.ParmIndexEnum.parmHEATRATE)
        TotQ = 0.0
        For i = 1 To GlobalDeclarations.MaxPipeIndex
            With PipeObj(i)
                TotQ += CSng(.OutputFlowPipe * (.OutputEnthalpyStag(2) - .OutputEnthalpyStag(1)))
            End With
        Next
        TotQ = CSng(Units_Mod.Convert_From_Btu_p_s(TotQUnits) * TotQ)
        FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOVERALL_VALUES, "Total Heat Transferred Into System", "", "", "", "", "", "") & "= " & CommonNumbers.FormattedNumber(TotQ, TotQ, TotQ, ComponentData.OutputData.Digits) & " " & Units_Mod.GetCustomDisplayUnit(GlobalDeclarations.ParmIndexEnum.parmHEATRATE, TotQUnits.Trim))
    End Sub

    ''' <summary>
    ''' Posts a message for each stored local iteration whose value exceeds its tolerance times the
    ''' solution factor, or whose tolerance is below the special-output flag value. Transient runs
    ''' add the current time line.
    ''' </summary>
    Friend Sub DispGenLocalIter(ByVal CurrentTimeStep As Integer)
        Dim i As Integer
        Dim ToleranceFactor As Single

        ' In the executable with error trapping on, errors while posting messages are skipped.
        If (GlobalDeclarations.EXE_Mode = True) And (ErrorTrap = True) Then On Error Resume Next

        If NumLocalIterationStored = 0 Then Exit Sub

        ' The factor never drops below 1, so settings under 1 cannot tighten stored tolerances.
        ' Example: a tolerance of 0.01 with factor 5 reports values above 0.05.
        If ComponentData.SolutionData.ToleranceOnLocalIteration < 1.0 Then
            ToleranceFactor = 1.0
        Else
            ToleranceFactor = ComponentData.SolutionData.ToleranceOnLocalIteration
        End If

        For i = 1 To NumLocalIterationStored

            If LocalIterationTolerance(i) < Common_Mod.GetSpecialOutputFlags(0, True) Or Math.Abs(LocalIterationValue(i)) > Math.Abs(LocalIterationTolerance(i)) * ToleranceFactor Then

                Dim messageLines As New List(Of String)

                messageLines.Add(LocalIterationMsg(i))

                If FORMMDI.AnalysisType <> GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                    messageLines.Add(FORMOutput.CurrentTimeText(CurrentTimeStep, False))
                    ' messageLines(1) is the time line just added; the unit is appended only when
                    ' TimeFormatIndex is 0.
                    If ComponentData.OutputData.TimeFormatIndex = 0 Then messageLines(1) &= " " & GetCustomDisplayUnit(GlobalDeclarations.ParmIndexEnum.parmTIME_FOR_RPT, ComponentData.OutputData.TimeFormat)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ArrowIterMessage, messageLines, LocalIterationObj(i), True)
                Else
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ArrowIterMessage, messageLines, LocalIterationObj(i), False)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Computes the pressure drop between the system's inflow and outflow ends, net of compressor
    ''' and pump contributions, and appends it to the general output.
    ''' </summary>
    Private Sub DispGenSysDP()

        Dim i, jctindex As Integer
        Dim DownIndex, UpIndex As Integer
        Dim CompPrRatio, Offset As Single
        Dim flow As Double
        Dim NetComp As Single
        Dim SystemDP, TempSngLng As Single

        For i = 1 To MaxJctIndex
            jctindex = SolveMod.JctIndexFromRow(i)
            ' Junctions without a second pipe are treated as system ends: positive net inflow
            ' marks the downstream end and negative the upstream one. If several qualify, the last
            ' in row order wins.
            If (JctObj(jctindex).PipeIndex(2) = 0) Then
                If (NetFlowIntoJunction(jctindex, 1) > 0.0) Then 'flow is in the models direction.
                    DownIndex = jctindex
                ElseIf (NetFlowIntoJunction(jctindex, 1) < 0.0) Then
                    UpIndex = jctindex
                End If
            End If

            ' Compressors not acting as flow pumps add their pressure change signed by the flow
            ' direction in their first pipe; flow pumps subtract DP_Jct.
            If (JctObj(jctindex).JctType = JunctionTypeEnum.jctCOMPRESSOR And JctIsFlowPump(jctindex) = False) Then

                flow = PipeObj(JctObj(jctindex).PipeIndex(1)).OutputFlowPipe
                NetComp = NetComp + CompressorDP(jctindex, flow, False, -1, False, False, -1) * CommonNumbers.Sign(flow, True)

            ElseIf (JctIsFlowPump(jctindex) = True) Then

                NetComp = NetComp - DP_Jct(jctindex)

            End If
        Next i

        ' Without both ends there is no system pressure difference to report.
        If UpIndex = 0 Or DownIndex = 0 Then Exit Sub

        If (UpIndex > 0 And DownIndex > 0) Then

            TempSngLng = CSng(JctObj(UpIndex).OutputPressureStag - JctObj(DownIndex).OutputPressureStag + Offset - CompPrRatio)
            TempSngLng = Units_Mod.ConvertPressure(TempSngLng, "", ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.ParmIndexEnum.parmPRESSURE), -1)
            ' Both terms are converted separately before the net compressor/pump term is
            ' subtracted; for example, a 30 drop with a 10 compressor rise gives 20.
            SystemDP = TempSngLng - Units_Mod.ConvertPressure(NetComp, "", ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.ParmIndexEnum.parmPRESSURE), -1)
            FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupOVERALL_VALUES, "Overall Delta Pressure", "", "", "", "", "", "") & " = " & CommonNumbers.FormattedNumber(SystemDP, Math.Abs(SystemDP), Math.Abs(SystemDP), ComponentData.OutputData.Digits) & " " & Trim(ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.ParmIndexEnum.parmPRESSURE)))

        End If

    End Sub

End Module
