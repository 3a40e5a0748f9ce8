Option Explicit On

Imports DevExpress.Utils.About

Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.Numerics
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports ArrowGlobalManagedFunctions
Imports ArrowGlobalStateManagement
Imports System.Reflection
Imports FilePipeLib
Imports System.Linq
Imports System.Data.Common
Imports System.ServiceModel.Configuration
Imports System.Threading
Imports System.Web


Partial Module SolveMod

#Region "Solver Constants"

    'Source code note: Information of a general nature that is needed throughout the code should be in GlobalDeclarations.vb
    'SolveMod.vb contains solver related things that are specific to solving the Arrow compute logic (other solvers, subroutines described below may exist)

    '1) The main driver routines:
    '   Solve() (in SolveMod.vb)
    '2) Various solver routines, functions, subroutines used in Solve.vb (also in SolveMod.vb)

#End Region
#Region "Solver Global Variable/Type Declarations"


#End Region
#Region "Solver Variables"


#End Region
#Region "Solver Subroutines and Functions"

    Private Sub UpdateFlow(ByRef FlowConvergenceFlag As Boolean, ByRef FlowIterations As Integer,
                                Optional ByRef UpdateIterations As Boolean = True, Optional ByRef ShowFormIterateMessages As Boolean = False,
                                Optional ByRef RunSolverFlag As runsolverEnum = runsolverEnum.runsolverNewRun)

        'Calculate the flow rate for each leg in the network subject to current fixed pressures at junctions

        Dim i As Integer
        Dim MaxResAbs As Single
        Dim MaxResRel As Single
        Dim NewFlow As Double
        ' Snapshot taken before any leg is updated, so the residuals measure this iteration's
        ' change. Sized 0 to N; index 0 is unused.
        Dim OldFlow(NumSolverLegObjs) As Double

        Dim AbsFlowConvergedFlag As Boolean
        Dim RelFlowConvergedFlag As Boolean

        AbsFlowConvergedFlag = True
        RelFlowConvergedFlag = True

        FlowConvergenceFlag = False

        Dim MaxResAbsIndex As Integer
        Dim MaxResRelIndex As Integer
        Dim ChokedFlow As Boolean = False

        MaxResAbs = 0.0
        MaxResRel = 0.0

        Dim ChokeStatus As Boolean
        For i = 1 To NumSolverLegObjs
            SolverLegObj(i).LegDoneStatus = 0
            OldFlow(i) = SolverLegObj(i).FlowLeg
        Next i


        ' Called once per iteration to evaluate the flow controlers setup for the current iteration.
        ' Input is present condition statuses, output is Flow Controller status.
        UpdateCompressorAndControlValveVolFlows(ChokeStatus)

        ' Leg types and flow groups are remapped only when the flow controllers report a change
        ' this iteration.
        If ChokeStatus = True Then
            'only update links if flow control condition was set: i.e flow ctrl vol flow equals a ctrl comp vol flow, if pressure ctrl and pressures in links did not change many links will remain the same.....they do not need setting
            SetSummedLegTypesToVariable()
            MapKnownFlows()
            MapFlowGroups()
            UpdateDependentFlows()
        End If

        'FILL LegObjArray In The Same Order As The ArrowNL Matrix
        For i = 1 To NumSolverLegObjs
            With SolverLegObj(i)
                'Calculate the flow rate in all of the active, non-fixed flow legs.

                'Uses an intermediate variable for flow to avoid crashes due to temps during solve
                Dim NewFlow_Holder As Double
                CalcFlow_Arrow(i, NewFlow_Holder, ChokedFlow)

                'The first case is when flow is known (for any reason). The next two are for closed (zero flow) and unknown
                'flow legs - solve for these flows using the Arrow Matrix approach where FlowLeg is not yet known.

                If SolverLegObj(i).LegType < SolverLegObject.legtypeEnum.legtypeUnknownFwd Then
                    'THIS LEG WAS A KNOWN FLOW LEG FOR ANY NUMBER OF REASONS, TYPICALLY BOUNDARY CONDITION OR CLOSED VALVE 
                    'THUS
                    'LegQ MUST HAVE JUST BEEN SET IN CALCFLOW FUNCTION. JUST USE WHAT WAS SET.
                ElseIf (NewFlow_Holder <> 0) And (SolverLegObj(i).ChokeStatus <= ChokeStatusEnum.CheckValveForwardFlow) Then
                    'CalcFlow computed flow leg is non-zero, flow convergence proceeding (might this be incorrect if flow direction must change to find solution?)
                    'So, use computed flow and airy quick converge procedure with relaxation
                    SolverLegObj(i).FlowLeg = (1.0 - FlowRelax) * (OldFlow(i) - NewFlow_Holder) + NewFlow_Holder
                ElseIf SolverLegObj(i).LegType >= SolverLegObject.legtypeEnum.legtypeClosed Then
                    'COMPUTED VOLUME FLOW RESULT WAS ZERO AND THE LEG IS CLOSED
                    SolverLegObj(i).FlowLeg = 0
                Else
                    'THIS LEG IS IN SOLUTION AND THE md MUST BE CALCULATED 
                    SolverLegObj(i).FlowLeg = NewFlow_Holder
                End If

                'Flow rate check for selection of steam model as either incompressible or compressible
                Dim RunCompressibleModel_UPSTREAM_DOWNSTREAM As Boolean = False
                ' The compressible check is skipped on the first solve.
                If FirstSolve = False Then
                    NewFlow = SolverLegObj(i).FlowLeg
                    CheckChokedFlow(i, NewFlow, RunCompressibleModel_UPSTREAM_DOWNSTREAM, 0.99)

                    If RunCompressibleModel_UPSTREAM_DOWNSTREAM = True Then

                        'set flag that informs form iterate we are using compressible yet incomp md was calculated:
                        ChokedFlow = True

                        'Use the incompressible liquid or flow dependent model
                        If (NewFlow <> 0) And SolverLegObj(i).ChokeStatus <= ChokeStatusEnum.CheckValveForwardFlow Then
                            'compressible downstream flow condition found..now set flow and go back to start using liquid model
                            SolverLegObj(i).FlowLeg = (1.0 - FlowRelax) * (OldFlow(i) - NewFlow) + NewFlow
                        ElseIf SolverLegObj(i).LegType >= SolverLegObject.legtypeEnum.legtypeClosed Then
                            SolverLegObj(i).FlowLeg = 0
                        Else
                            SolverLegObj(i).FlowLeg = NewFlow 'need a final flow holder, flow depenedent solved - physical model result - before leaving the loop (need better variable name)
                        End If
                    End If
                End If

                ' Flows smaller in magnitude than FlowRateMinAllowed are pushed out to that
                ' magnitude with their sign kept, and an exact zero becomes positive. So a leg set
                ' to 0 above leaves this step at +FlowRateMinAllowed, never at zero.
                If Math.Abs(SolverLegObj(i).FlowLeg) < FlowRateMinAllowed Then
                    If SolverLegObj(i).FlowLeg >= 0.0 Then
                        SolverLegObj(i).FlowLeg = FlowRateMinAllowed
                    Else
                        SolverLegObj(i).FlowLeg = -FlowRateMinAllowed
                    End If
                End If

                If Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i)) > AbsFlowTolerance Then
                    AbsFlowConvergedFlag = False
                End If

                ' Relative change is measured against the previous flow. When that flow is zero,
                ' the plain change is compared with RelFlowTolerance instead, to avoid dividing by
                ' zero.
                If Math.Abs(OldFlow(i)) > 0.0 Then
                    If Math.Abs((SolverLegObj(i).FlowLeg - OldFlow(i)) / OldFlow(i)) > RelFlowTolerance Then
                        RelFlowConvergedFlag = False
                    End If
                Else
                    If Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i)) > RelFlowTolerance Then
                        RelFlowConvergedFlag = False
                    End If
                End If

                ' Uses >= with MaxResAbs starting at 0, so the first leg always claims the index.
                ' MaxResAbsIndex is therefore at least 1 whenever there are legs, which the
                ' history lookup into SolverLegObj relies on.
                If Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i)) >= MaxResAbs Then
                    MaxResAbs = Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i))
                    MaxResAbsIndex = i
                End If

                If Math.Abs(OldFlow(i)) > 0.0 Then
                    If Math.Abs((SolverLegObj(i).FlowLeg - OldFlow(i)) / OldFlow(i)) >= MaxResRel Then
                        MaxResRel = Math.Abs((SolverLegObj(i).FlowLeg - OldFlow(i)) / OldFlow(i))
                        MaxResRelIndex = i
                    End If
                Else
                    If Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i)) >= MaxResRel Then
                        MaxResRel = Math.Abs(SolverLegObj(i).FlowLeg - OldFlow(i))
                        MaxResRelIndex = i
                    End If
                End If

                'Check to see if an abort of the solution has been called for
                If CancelSolver() <> 0 Then
                    ' A cancel leaves here mid-loop. Legs after i keep last iteration's flow,
                    ' FlowConvergenceFlag stays False, and dependent flows, pipe transfer and
                    ' history are all skipped.
                    Exit Sub
                End If

                UpdateFormIterateTime()

            End With
        Next i

        'check how flow convergence is to be measured before the solution procedures are called.
        Select Case ComponentData.SolutionData.FlowType
            ' FlowConvergenceFlag was cleared on entry, so a FlowType outside these four cases
            ' never reports convergence.
            Case BalanceEnum.BalanceAbs
                FlowConvergenceFlag = AbsFlowConvergedFlag

            Case BalanceEnum.BalanceRel
                FlowConvergenceFlag = RelFlowConvergedFlag

            Case BalanceEnum.BalanceAbs_OR_Rel
                If AbsFlowConvergedFlag Or RelFlowConvergedFlag Then
                    FlowConvergenceFlag = True
                End If

            Case BalanceEnum.BalanceAbs_AND_Rel
                If AbsFlowConvergedFlag And RelFlowConvergedFlag Then
                    FlowConvergenceFlag = True
                End If
        End Select

        ' Whenever the compressible check switched models this iteration, another iteration is
        ' forced, whatever the tolerances say.
        If ChokedFlow = True Then
            FlowConvergenceFlag = False
        End If

        'Assign flows to dependent legs
        UpdateDependentFlows()

        'determine whether or not this is a dependent leg and the control flag has gone from valid to not (example: a dp controller turned itself off).
        UpdateDependentChokedFlows()

        TransferLegFlowToPipe(0)

        'determine whether or not this is a dependent leg and the control flag has gone from valid to not (example: a dp controller turned itself off.
        UpdateDependentChokedFlows()

        ' Scaling happens after the convergence test, so Flow_Tol_Factor_Abs changes only the
        ' displayed and recorded residual, never convergence.
        MaxResAbs = MaxResAbs * Flow_Tol_Factor_Abs

        'call a routine to keep abs and rel flow residual changes and historys is setup to keep individual leg flow changes by leg.

        CheckFlowSolutionProgress(MaxResAbs, MaxResRel, ShowFormIterateMessages)

        If ComponentData.SolutionData.ConcentrationBalance Then
            UpdateDynamicMixtureFlags()
        End If

        'if we allow the form to be updated and/or events to interrupt the logic then some things like disconnecting a known boundary
        'condition leg could cause problems.  Need to monitor things carefully.
        If UpdateIterations Then
            With FORMSolutionProgress
                ' The pressure, thermal and concentration values are read back from the form so
                ' those displays stay as they are. Those text boxes must already hold numeric text
                ' or CSingle throws.
                UpdateFormIterate(TotalPIterations, TotalTHIterations, TotalFlowIterations + FlowIterations, TotalCIterations,
                                  CSingle(.TXT_P_Out_Abs.Text), CSingle(.TXT_TH_Out_Abs.Text), MaxResAbs, CSingle(.TXT_Concentration_Out_Abs.Text),
                                  CSingle(.TXT_P_Out_Rel.Text), CSingle(.TXT_TH_Out_Rel.Text), MaxResRel, CSingle(.TXT_Concentration_Out_Rel.Text))
                If CancelSolver() = -1 Then
                    Exit Sub
                End If
            End With


            If ComponentData.SolutionData.KeepHistory = 1 Then
                HistoryNumber += 1
                ' History is a ring of 10000 records, index 0 unused, and the array must hold at
                ' least 10000 entries. After wrapping to 1, the previous-record copy below is
                ' skipped.
                If HistoryNumber > 10000 Then HistoryNumber = 1
                With History(HistoryNumber)
                    .HType = "F"
                    .Flow_Total = TotalFlowIterations + FlowIterations
                    .P_Total = TotalPIterations
                    .TH_Total = TotalTHIterations
                    .C_Total = TotalCIterations

                    ' Flow records carry forward the last pressure and thermal local counts so
                    ' each record is complete on its own.
                    If HistoryNumber > 1 Then
                        .P_Local = History(HistoryNumber - 1).P_Local
                        .TH_Local = History(HistoryNumber - 1).TH_Local
                    End If

                    .MaxResAbs = MaxResAbs
                    .MaxResRel = MaxResRel

                    ' -1 marks the junction fields as not applicable on a flow record. Pressure
                    ' records use -1 for the pipe fields instead.
                    .MaxJctAbs = -1
                    .MaxJctRel = -1

                    ' A leg is reported by the number of its first pipe.
                    .MaxPipeAbs = PipeObj(SolverLegObj(MaxResAbsIndex).PipeIndex(1)).Number
                    .MaxPipeRel = PipeObj(SolverLegObj(MaxResRelIndex).PipeIndex(1)).Number

                End With
            End If
        End If   ' End Update Flow Iterations
    End Sub

    Friend Sub UpdateFormIterate(ByRef P_Iter As Integer, ByRef TH_Iter As Integer, ByRef Q_Iter As Integer, ByRef C_Iter As Integer,
                                      ByVal Max_P_Out_Abs As Single, ByVal Max_TH_Out_Abs As Single, ByVal Max_Q_Out_Abs As Single, ByRef Max_C_Out_Abs As Single,
                                      ByVal Max_P_Out_Rel As Single, ByVal Max_TH_Out_Rel As Single, ByVal Max_Q_Out_Rel As Single, ByRef Max_C_Out_Rel As Single)

        Dim SolverRunTime As Single
        SolverRunTime = GetElapsedRunTimeSeconds(SolverTimeElapsed)
        ' Remembers the elapsed seconds at the last display refresh.
        LastDisplayTime = SolverRunTime

        Dim TextStr As String

        If Not (ComponentData.SolutionUtilitiesData Is Nothing) Then
            If Not (ComponentData.SolutionUtilitiesData.ParametricStudyManager Is Nothing) Then
                ComponentData.SolutionUtilitiesData.ParametricStudyManager.ParametricCancel()
            End If
        End If

        With FORMSolutionProgress

            TextStr = TimeDisplay(SolverRunTime)

            .TXT_Time.Text = TextStr

            If ComponentData.SolutionData.FlowBalance Then
                ' Example: 0.0015 displays as 1.500E-03.
                .TXT_Q_Out_Rel.Text = Format$(Max_Q_Out_Rel, "0.000E+00")
                .TXT_Q_Out_Abs.Text = Format$(Max_Q_Out_Abs, "0.000E+00")
                .TXT_Q_Iter.Text = ToSTR(Q_Iter)
            End If

            .TXT_P_Out_Rel.Text = Format$(Max_P_Out_Rel, "0.000E+00")
            .TXT_P_Out_Abs.Text = Format$(Max_P_Out_Abs, "0.000E+00")
            .TXT_P_Iter.Text = ToSTR(P_Iter)

            If ComponentData.SolutionData.EnergyBalance And IsHeatTransferModeled() Then
                .TXT_TH_Out_Rel.Text = Format$(Max_TH_Out_Rel, "0.000E+00")
                .TXT_TH_Out_Abs.Text = Format$(Max_TH_Out_Abs, "0.000E+00")
                .TXT_TH_Iter.Text = ToSTR(TH_Iter)
            End If

            If ComponentData.SolutionData.ConcentrationBalance Then
                .TXT_Concentration_Out_Rel.Text = Format$(Max_C_Out_Rel, "0.000E+00")
                .TXT_Concentration_Out_Abs.Text = Format$(Max_C_Out_Abs, "0.000E+00")
                .TXT_Concentration_Iter.Text = ToSTR(C_Iter)
            End If
        End With

        ' DoEvents lets the form repaint and handle a cancel click, so handlers can run in the
        ' middle of an iteration. It is skipped while graph annotations are being generated.
        If (Not AnyGraphAnnotationsGenerating()) Then Application.DoEvents()
    End Sub

    Private Sub UpdatePressures(ByVal FVctr As Double(), ByRef PConvergenceFlag As Boolean, ByVal PIterations As Integer,
                                ByVal FlowIterations As Integer, Optional ByVal UpdateIterations As Boolean = True)

        Static LastPressureUpdateTimeStep As Single
        Static LastPressureUpdateIteration As Integer

        Dim n As Integer
        Dim JctNum As Integer
        Dim MaxResAbs As Single
        Dim MaxResRel As Single

        Dim MaxResAbsIndex As Integer
        Dim MaxResRelIndex As Integer

        Dim AbsConvergedFlag As Boolean
        Dim RelConvergedFlag As Boolean

        Dim ExhaustiveRelTolerance As Single

        AbsConvergedFlag = True
        RelConvergedFlag = True

        PConvergenceFlag = False
        MaxResAbs = 0.0

        If ComponentData.SolutionData.UseExhaustivePressureTolerance Then
            ' Exhaustive mode tightens only the relative test, by 100 times, for example 1e-4 to
            ' 1e-6. The absolute tolerance is unchanged.
            ExhaustiveRelTolerance = RelPressureTolerance * 0.01
        Else
            ExhaustiveRelTolerance = RelPressureTolerance
        End If

        For n = 1 To NEQNS

            JctNum = JctNumOfEqn(n)
            ' Newton-style correction: FVctr is indexed by equation, and JctNumOfEqn maps it to a
            ' junction. For example, PressureRelax 0.8 and FVctr 5 lower the pressure by 4.
            JctObj(JctNum).OutputPressureStag = JctObj(JctNum).OutputPressureStag - (PressureRelax * FVctr(n))

            ' Checked before the clamp below, because NaN < PressureMinAllowed is False and the
            ' clamp would let NaN through. Junctions after n keep their old pressure and
            ' PConvergenceFlag stays False.
            If Double.IsInfinity(JctObj(JctNum).OutputPressureStag) Or Double.IsNaN(JctObj(JctNum).OutputPressureStag) Then
                SolverError = SolverErrorEnum.PRESSURE_CONVERGENCE_ERROR
                Exit Sub
            End If

            ' Residuals below still use the unclamped step, so a clamped junction can keep
            ' reporting a large change.
            If JctObj(JctNum).OutputPressureStag < ComponentData.SolutionData.PressureMinAllowed Then
                JctObj(JctNum).OutputPressureStag = ComponentData.SolutionData.PressureMinAllowed
            End If

            If Math.Abs(PressureRelax * FVctr(n)) > AbsPressureTolerance Then
                AbsConvergedFlag = False
            End If


            ' Unlike the flow test, the relative residual here is divided by the new, already
            ' clamped pressure.
            If Math.Abs(JctObj(JctNum).OutputPressureStag) > 0.0 Then
                If Math.Abs((PressureRelax * FVctr(n)) / JctObj(JctNum).OutputPressureStag) > ExhaustiveRelTolerance Then
                    RelConvergedFlag = False
                End If
            Else
                If Math.Abs((PressureRelax * FVctr(n))) > ExhaustiveRelTolerance Then
                    RelConvergedFlag = False
                End If
            End If

            'Make residuals positive, and only report the max
            'Find the location of the highest relative and absolute residuals
            If Math.Abs(PressureRelax * FVctr(n)) > MaxResAbs Then
                MaxResAbsIndex = JctNum
                MaxResAbs = Math.Abs(PressureRelax * FVctr(n))
            End If

            If Math.Abs(JctObj(JctNum).OutputPressureStag) > 0.0 Then
                If Math.Abs(PressureRelax * FVctr(n) / JctObj(JctNum).OutputPressureStag) > MaxResRel Then
                    MaxResRelIndex = JctNum
                    MaxResRel = Math.Abs(PressureRelax * FVctr(n) / JctObj(JctNum).OutputPressureStag)
                End If
            Else
                If Math.Abs(PressureRelax * FVctr(n)) > MaxResRel Then
                    MaxResRelIndex = JctNum
                    MaxResRel = Math.Abs(PressureRelax * FVctr(n))
                End If
            End If

        Next n

        Select Case ComponentData.SolutionData.PressureType
            Case BalanceEnum.BalanceAbs
                PConvergenceFlag = AbsConvergedFlag

            Case BalanceEnum.BalanceRel
                PConvergenceFlag = RelConvergedFlag

            Case BalanceEnum.BalanceAbs_OR_Rel
                If AbsConvergedFlag Or RelConvergedFlag Then
                    PConvergenceFlag = True
                End If

            Case BalanceEnum.BalanceAbs_AND_Rel
                If AbsConvergedFlag And RelConvergedFlag Then
                    PConvergenceFlag = True
                End If
        End Select

        ' As with flow, Pressure_Tol_Factor_Abs scales only the reported residual, after
        ' convergence is decided.
        MaxResAbs = MaxResAbs * Pressure_Tol_Factor_Abs

        ' Updates form to reflect material in the system.
        If UpdateIterations = True Then

            ' Update counters so the if statement triggers but not every loop.
            If PIterations > (LastPressureUpdateIteration + 50) Or (DateAndTime.Timer > (LastPressureUpdateTimeStep + 1)) Or PIterations = 1 Or PConvergenceFlag Then
                LastPressureUpdateTimeStep = CSng(DateAndTime.Timer)
                LastPressureUpdateIteration = PIterations

                ' grab the values from the form, so values not updated stay the same.
                Dim Max_Q_Out_Abs As Single
                Dim Max_Q_Out_Rel As Single
                Dim Max_TH_Out_Abs As Single
                Dim Max_TH_Out_Rel As Single
                Dim Max_C_Out_Abs As Single
                Dim Max_C_Out_Rel As Single
                With FORMSolutionProgress
                    Max_Q_Out_Abs = CSingle(.TXT_Q_Out_Abs.Text)
                    Max_Q_Out_Rel = CSingle(.TXT_Q_Out_Rel.Text)
                    Max_TH_Out_Abs = CSingle(.TXT_TH_Out_Abs.Text)
                    Max_TH_Out_Rel = CSingle(.TXT_TH_Out_Rel.Text)
                    Max_C_Out_Abs = CSingle(.TXT_Concentration_Out_Abs.Text)
                    Max_C_Out_Rel = CSingle(.TXT_Concentration_Out_Rel.Text)
                End With
                UpdateFormIterate(TotalPIterations + PIterations, TotalTHIterations, TotalFlowIterations + FlowIterations, TotalCIterations,
                                  MaxResAbs, Max_TH_Out_Abs, Max_Q_Out_Abs, Max_C_Out_Abs,
                                  MaxResRel, Max_TH_Out_Rel, Max_Q_Out_Rel, Max_C_Out_Rel)
                If CancelSolver() = -1 Then
                    Exit Sub
                End If

                Application.DoEvents()
            End If

            ' History is written on every call, independent of the display throttle above.
            If ComponentData.SolutionData.KeepHistory = 1 Then
                HistoryNumber += 1
                If HistoryNumber > 10000 Then HistoryNumber = 1
                With History(HistoryNumber)
                    .HType = "P"
                    .Flow_Total = TotalFlowIterations + FlowIterations
                    .TH_Total = TotalTHIterations
                    .C_Total = TotalCIterations

                    If HistoryNumber > 1 Then
                        .TH_Local = History(HistoryNumber - 1).TH_Local
                    End If
                    .P_Total = TotalPIterations + PIterations
                    .P_Local = PIterations
                    .TH_Local = TotalCIterations
                    .MaxResAbs = MaxResAbs
                    .MaxResRel = MaxResRel
                    If MaxResAbsIndex > 0 Then
                        .MaxJctAbs = JctObj(MaxResAbsIndex).Number
                    Else
                        .MaxJctAbs = 0
                    End If
                    If MaxResRelIndex > 0 Then
                        .MaxJctRel = JctObj(MaxResRelIndex).Number
                    Else
                        .MaxJctRel = 0
                    End If
                    .MaxPipeAbs = -1
                    .MaxPipeRel = -1
                End With
            End If

        End If

    End Sub

    Private Sub UpdatePumpDPArrays(Optional ReadingArchive As Boolean = False)

        'Important to zero the sumation array dp's and then add to it in arrow sections
        'Note: the pump dp added to the leg sum array must be loss-free (Type = LFLOSS_ENTRANCE)
        '  Therefore, The value is stored in the dp sum but not directly into dp array (only the sum determines the bernoulli loss).
        '
        Dim nJctIndex As Integer
        Dim i As Integer

        Dim LegNum As Integer

        ' PumpDPArray is accumulated below, so it must be zeroed first or last iteration's pump
        ' rise would be added again.
        ZeroPumpDPInLegs(-1)

        For i = 1 To ComponentData.NumberOfComponentTypes(17)

            With JctPump(i).JPump
                nJctIndex = .ParentJctIndex
                ' Flow pumps and pumps with PumpCtrlState of 4 or more add no pressure rise to the
                ' leg. Only their efficiency is updated, always with ReadingArchive False.
                If Not (JctIsFlowPump(nJctIndex) = True Or PumpCtrlState(nJctIndex) >= 4) Then
                    LegNum = JctObj(nJctIndex).JctInWhichLeg

                    ' A LegNum of 0 means the junction is in no solver leg. No rise is added, but
                    ' efficiency is still updated.
                    If LegNum > 0 Then
                        With SolverLegObj(LegNum)
                            ' Added rather than assigned, so several pumps in one leg sum their
                            ' rises.
                            .PumpDPArray = CompressorDP(nJctIndex, .FlowLeg) + .PumpDPArray
                        End With
                    End If

                    ' Category 5 takes efficiency from the compressor map; every other category
                    ' uses the general update.
                    If .PumpCategory = 5 Then
                        'Find the efficiency from the speed
                        Get_Efficiency_From_CompressorMap(nJctIndex, ReadingArchive)
                    Else
                        UpdateCompressorEfficiency(nJctIndex, ReadingArchive)
                    End If
                Else
                    'Determine efficiency and temperature rise if speed was updated this iteration

                    UpdateCompressorEfficiency(nJctIndex, False)
                End If

            End With
        Next i

    End Sub

    'LegIndex is an optional parameter to specify an index to a Leg within the SolverLegObj array to be cleared.
    'the value -1 indicates that all Legs in the array are to be cleared.
    'Calling this routine has a small but tangible impact on graphics update rates....so only call it when it is needed...
    Private Sub ZeroPumpDPInLegs(Optional ByRef LegIndex As Integer = -1)

        Dim i As Integer
        Dim StartNum As Integer
        Dim EndNum As Integer

        ' Any other LegIndex clears just that leg, and it must lie within 1 to NumSolverLegObjs.
        If LegIndex = -1 Then
            'Setup to zero-out all legs in solution
            StartNum = 1
            EndNum = NumSolverLegObjs
        Else
            'Setup to zero-out the solution leg that the calling routine wishes to target (via LegIndex parameter) 
            StartNum = LegIndex
            EndNum = LegIndex
        End If

        For i = StartNum To EndNum
            'ZERO THE NEXT ARRAY ELEMENT IN THE SolverLegObject ARRAY
            SolverLegObj(i).PumpDPArray = 0.0
            SolverLegObj(i).JetPumpDPArray = 0.0
        Next

    End Sub

    Private Sub UpdateTemperatures(ByRef TemperatureConvergenceFlag As Boolean, ByRef PIterations As Integer,
                                   ByRef THIterations As Integer, ByRef FlowIterations As Integer)

    End Sub

    Friend Sub UpdateViscConst(ByVal CheckFixedFlow As Boolean, Optional ByRef PumpJctIndex As Integer = 0, Optional ByVal PumpFlow As Double = -1,
                        Optional ByVal ForceFixedFlow As Boolean = False, Optional ByVal CurrentPumpSpeed As Single = -1, Optional ByVal CheckForErrors As Boolean = False)

    End Sub

    Friend Sub UpdateTimer()

        ' Same guard as UpdateFormIterate: no DoEvents while graph annotations are being
        ' generated.
        If Not AnyGraphAnnotationsGenerating() Then
            With FORMSolutionProgress
                .TXT_Time.Text = TimeDisplay(GetElapsedRunTimeSeconds(SolverTimeElapsed))
                Application.DoEvents()
            End With
        End If

    End Sub

    Public Sub UpdateVolBalJcts()

    End Sub

    Friend Function VaporDataExists(Optional ByRef FluidIndex As Integer = 1) As Boolean

        ' Fluid types not listed below, and VariableProperties values not handled for a type,
        ' return False.
        VaporDataExists = False
        With ComponentData.SystemData.ProjectFluid(FluidIndex)

            'Check to see if the user has input an raw data for vapor pressures data (in tables)
            'if so, then continue to solve a variable system.
            'We only look to see if ANY data exists in the database, existence of data for any one fluid does not check to see if
            'the requested fluid has saturation data--we assume that if one saturation datum is entered, all must be entered correctly.
            Select Case .FluidType
                Case VAPOR, WATER_FLUID, STEAM_FLUID
                    Select Case ComponentData.SystemData.VariableProperties
                        Case UseAbsoluteUnits
                            If UnitsExist(ComponentData.SystemData.VaporPressureUnits) Then
                                VaporDataExists = True
                            End If
                        Case LoopThroughAllPipes
                            ' True as soon as any pipe carrying this fluid has a positive first vp
                            ' entry.
                            For Index As Integer = 1 To MaxPipeIndex
                                If PipeObj(Index).FluidIndex = FluidIndex Then
                                    If PipeObj(Index).vp(1) > 0.0 Then
                                        VaporDataExists = True
                                        Exit For
                                    End If
                                End If
                            Next Index
                        Case UseFluidProperties, LoopthroughFluidLibAndUseFluidProperties
                            If UnitsExist(ComponentData.SystemData.ProjectFluid(FluidIndex).VaporPressureUnits) Then
                                VaporDataExists = True
                            End If
                    End Select
                Case ETHYLENE_GLYCOL, PROP_GLYCOL, CUSTOM
                    Select Case ComponentData.SystemData.VariableProperties
                        Case UseAbsoluteUnits
                            If UnitsExist(ComponentData.SystemData.VaporPressureUnits) Then
                                VaporDataExists = True
                            End If
                        Case UseFluidProperties, LoopthroughFluidLibAndUseFluidProperties
                            If UnitsExist(ComponentData.SystemData.ProjectFluid(FluidIndex).VaporPressureUnits) Then
                                ' These fluids also need a positive vapor pressure at the midpoint
                                ' of the temperature range. For example, MinTemp 20 and MaxTemp 80
                                ' are evaluated at 50.
                                If ComponentData.SystemData.ProjectFluid(FluidIndex).GetVaporPressureValue((.MaxTemp + .MinTemp) / 2.0) > 0.0 Then
                                    VaporDataExists = True
                                End If
                            End If
                    End Select
                Case M_CDM_FLUID
                    Select Case ComponentData.SystemData.VariableProperties
                        Case UseAbsoluteUnits
                            If UnitsExist(ComponentData.SystemData.VaporPressureUnits) Then
                                VaporDataExists = True
                            End If
                        Case UseFluidProperties, LoopthroughFluidLibAndUseFluidProperties
                            If UnitsExist(ComponentData.SystemData.ProjectFluid(FluidIndex).VaporPressureUnits) Then
                                VaporDataExists = True
                            End If
                    End Select
                ' These fluid types report vapor data without checking any units or tables.
                Case ARGON_FLUID, CO2_FLUID, D2_FLUID, H2_FLUID, HE_FLUID, N2_FLUID, O2_FLUID, REFPROP_FLUID
                    VaporDataExists = True
            End Select
        End With

    End Function
    Private Function VarDPSum(ByRef JctIndex As Integer, ByVal FlowVariable As Single) As Single

        Dim pnExpon As Integer

        VarDPSum = 0.0

        ' Fourth-degree polynomial in flow, c0 + c1*q + ... + c4*q^4, reading JctConstant columns
        ' 0 to 4. For example, constants 1,2,0,0,0 with q = 3 give 7.
        For pnExpon = 0 To 4
            ' add each element in the array to the dp sum taking the flow squared of the input value
            VarDPSum = VarDPSum + JctConstant(JctIndex, pnExpon) *
                FlowVariable ^ pnExpon
        Next pnExpon

    End Function

    Private Function VarKSum(ByRef JctIndex As Integer, ByRef FlowVariable As Single) As Single

        'The k sum is the sum of the resistence coefficients
        'CV = 2.6-1.47z+1.47z^0.5 (based on an empirical relationship)
        'All the constants are in one array and the 3rd constant alone is multiplied by the flow variable raised to the exponent held in the 4th constant.
        'Er, it's a little confusing because the complex instrumentation does it differently, see the complex instrumentation code for comarison.
        Dim pnExpon As Integer

        VarKSum = 0.0

        ' Quadratic part c0 + c1*q + c2*q^2.
        For pnExpon = 0 To 2
            VarKSum = VarKSum + JctConstant(JctIndex, pnExpon) * (FlowVariable) ^ (pnExpon)
        Next pnExpon

        ' The power term c3*q^c4 is skipped at zero flow, since 0 raised to a negative exponent is
        ' infinity. For example, constants 1,0,0,2,0.5 with q = 4 give 1 + 2*2 = 5.
        If FlowVariable <> 0 Then
            'The exponent of the flow variable is taken from JctConstant(JctIndex, 4)
            VarKSum = VarKSum + JctConstant(JctIndex, 3) * FlowVariable ^ JctConstant(JctIndex, 4)
        End If

    End Function

#End Region

End Module
