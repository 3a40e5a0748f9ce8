' Drives the iterative pressure-flow solution by nesting loops. The innermost loop repeatedly
' assembles and solves the linear pressure system. Around it, each flow pass updates flows,
' concentrations and enthalpies until all four convergence flags hold. A middle loop reruns
' everything once more when a lumped initialization method was substituted. The outer loop repeats
' the whole solve whenever special junctions report a changed state, rebuilding flow mapping and
' grouping first. Results and failures go back to the caller through module-level state,
' SolverError and the ByRef arguments, and graph runs restore the global iteration counters on
' exit so they add no counts.
Option Strict Off
Option Explicit On

Partial Module SolveMod
    ''' <summary>
    ''' RunSolverFlag selects the mode, and graph runs take a quieter path throughout. ErrorFlag is
    ''' set instead of showing a message box when running under graphing or optimization.
    ''' IterationInfo is appended to convergence failure messages. CurrentTimeStep lets transient
    ''' runs skip special-junction checks after their first step. SpecialJctsChanged is returned
    ''' True if any junction state changed and forced a re-solve.
    ''' </summary>
    Public Sub Solver(Optional ByRef RunSolverFlag As runsolverEnum = SolveMod.runsolverEnum.runsolverNewRun, Optional ByRef ErrorFlag As Boolean = False, Optional ByRef IterationInfo As String = "", Optional ByRef CurrentTimeStep As Integer = -1, Optional ByRef SpecialJctsChanged As Boolean = False) 'SOLVMODF.f -- Is The Main Driver For The Iterative Pressure-Flow Solver
        Dim Scale As Double()
        Dim Coef As Double(,)
        ' PTEST1 is set by UpdatePressures, PTEST2 by UpdateConcentrations and PRLIRT by
        ' UpdateEnthalpies, and a flow pass counts as converged only when all three and PASSS2 are
        ' True.
        Dim PTEST1, PRLIRT, PTEST2 As Boolean
        Dim PITER As Integer
        ' Snapshots of the global iteration totals, taken only for graph runs and written back at
        ' each graph exit so a graph run leaves the totals unchanged.
        Dim SavePITER, SaveTHIT, SaveFIT As Integer
        Dim SummedSystemFlowLeg As Boolean
        Dim MaxChange As Double
        Dim VolFlowsChanged As Boolean

        ' Starts clean; every error exit below overwrites this or relies on FatalSolverErrorExists
        ' for the cause.
        SolverError = SolverErrorEnum.NO_ERRORS
        If (NEQNS > 0) Then
            ' ReDim with upper bound NEQNS gives NEQNS+1 slots. When NEQNS is 0 the arrays stay
            ' unallocated, which is fine because the pressure block is skipped under the same
            ' test.
            ReDim Scale(NEQNS)
            ReDim Coef(NEQNS, NEQNS)
        End If
        ResetPipeOutputVariables()

        Dim ErrMsg As String
        Dim SpecialJcts, PASSS2 As Boolean
        Dim INEPF, INEPT, INEPP, SysPressStatus, md As Integer
        Dim p, ProtectionCheck As Boolean
        Dim NumStepRetries As Integer
        With SolutionData
            'Lumped parameter solution method routine
            If (.UseLumpedMethodToInitialize = True) And (.SolutionMethod <= 5) Then ' the lumped routine is run before solutions with other methods
                ' The requested method is remembered here and method 6 is forced for the first
                ' pass. Example: SolutionMethod 3 becomes 6, and after convergence the middle loop
                ' restores 3 and solves again.
                ActualMethodSelected = .SolutionMethod
                .SolutionMethod = 6
            Else
                ' -1 marks that no lumped pre-pass is pending, which makes the middle loop exit
                ' after a single pass.
                ActualMethodSelected = -1
            End If
        End With
        SOLVMOD2.UpdateDynamicMixtureFlags()
        SpecialJctsChanged = False
        If (RunSolverFlag = runsolverEnum.runsolverGraph) Then 'Save these counters (No added iterations to count for a Graph run)
            ' Taken before any iteration so the restore at END_GRAPH or at normal exit undoes
            ' every increment made during this call.
            SavePITER = TotalPIterations : SaveTHIT = TotalTHIterations : SaveFIT = TotalFlowIterations
        End If
        INEPF = TotalFlowIterations
        Dim ScaBTL, JJL As Integer
        Do
            Do
                ' Main Iteration Loop
                '[START] Flow Rate Loop
                PASSS2 = False
                ' Flow pass count restarts for every middle-loop pass, so the final convergence
                ' test after the loops sees only the last pass.
                INEPF = 0
                ' Retry budget for unmet local iteration tolerances, renewed for every middle-loop
                ' pass.
                NumStepRetries = 0
                ' And binds tighter than Or, so this exits when all four flags hold together or
                ' when the pass count exceeds maxIter, whichever comes first.
                Do Until PASSS2 And PTEST1 And PTEST2 And PRLIRT Or INEPF > maxIter
                    'Initialize Error Test
                    NumLocalIterationStored = 0
                    LocalIterationMsg = Nothing
                    LocalIterationObj = Nothing
                    LocalIterationCode = Nothing
                    LocalIterationValue = Nothing
                    LocalIterationTolerance = Nothing
                    ' PITER, INEPT and INEPP count the inner pressure, enthalpy and concentration
                    ' work of this single flow pass only.
                    INEPF = INEPF + 1
                    PITER = 0
                    INEPT = 0
                    INEPP = 0

                    'Relaxation of Loop Resistances
                    'RUpdate() : routine can generate a fatal solver error, and should be checked
                    RUpdate(False, MaxChange)
                    If FatalSolverErrorExists() Then GoTo FatalSolverError
                    ' Checked only on the first pass, because leg friction status is not expected
                    ' to change between passes within one call.
                    If (INEPF = 1) Then 'Do this check once per runsolver call
                        If FrictionlessVariableFlowLegsExist() Then
                            SolverError = SolverErrorEnum.ZERO_FRICTION_SEQUENCE
                            GoTo END_SUB
                        End If
                    End If
                    ' With no pressure equations, pressures count as converged. Enthalpy and
                    ' concentration flags start False so their updates must set them.
                    PTEST1 = True : PRLIRT = False : PTEST2 = False
                    If (NEQNS > 0) Then
                        PTEST1 = False

                        'Save the solution method that was chosen
                        md = SolutionData.MatrixMethod

                        'Determine which legs have critical flow through a
                        'Check-valve disk, a control or relief valve (opened)
                        'or a pump.  For these legs, the inlet pressure
                        'should be held constant until the flow rate becomes
                        'less than zero
                        SOLVMOD2.UpdateCriticalPressureStatusInLegs()

                        ' The pre-loop snapshot lets CheckPressures judge the full pressure change
                        ' across the loop once it ends.
                        If (SolutionData.UseExhaustivePressureTolerance) Then
                            SaveCurrentPressures(0)
                        End If

                        ' Each pass builds the residual vector and Jacobian from the current
                        ' pressures, solves for a correction and applies it. The loop stops once
                        ' UpdatePressures sets PTEST1 or PITER passes maxIter.
                        Do Until PTEST1 Or PITER > maxIter
                            PITER = PITER + 1
                            'Solve the system of equations
                            'Set the fvector
                            FVector(Scale)
                            'set the Jacobian's diagonal
                            JacobianDiag(Coef)
                            JacobianOffDiag(Coef)
                            p = True

                            'Select the back-solving routine to use
                            Select Case md
                                ' Matrix method 0 and any unrecognized value use standard
                                ' elimination, 1 uses pivoting and 2 uses LU decomposition.
                                Case 0 'Full matrix solver
                                    GaussElim_Mod.GaussElimStandard(Coef, Scale, NEQNS)
                                Case 2
                                    Call GaussElim_Mod.LUD(Coef, Scale, NEQNS)
                                Case 1
                                    Call GaussElim_Mod.GaussElimWithPivoting(Coef, Scale, NEQNS)
                                Case Else
                                    'Use default solver
                                    GaussElim_Mod.GaussElimStandard(Coef, Scale, NEQNS)
                            End Select

                            'Update the Pressures
                            If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                ' Graph runs pass False for the final argument; every other mode
                                ' passes True.
                                UpdatePressures(Scale, PTEST1, PITER, INEPF, True)
                            Else
                                UpdatePressures(Scale, PTEST1, PITER, INEPF, False)
                            End If
                            p = False

                            'Check for the crossing of the critical
                            'Pressure line for special junctions
                            SOLVMOD2.UpdateCriticalPressureStatusInLegs()

                            'Did an error occur in the solver routine that shouldn't be tolerated by trying other methods?
                            If FatalSolverErrorExists() Then
                                ' This three-way test recurs throughout. For graph runs,
                                ' optimization runs with access in use and prior calls, or an
                                ' active optimization status, the caller is told through
                                ' ErrorFlag. Otherwise only the elapsed time is recorded.
                                If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                    ErrorFlag = True
                                Else
                                    Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                                End If
                                GoTo END_SUB
                            End If
                        Loop
                        ' The exhaustive check may clear PTEST1 again, which is then caught by the
                        ' iteration limit test below.
                        If (SolutionData.UseExhaustivePressureTolerance) Then
                            'Ensure exhaustive pressure tolerance is met for all legs
                            CheckPressures(PTEST1, PITER, INEPT, INEPF, True, 0)
                        End If
                        ' Accumulated even when the loop hit its limit, so the totals include
                        ' failed attempts.
                        TotalPIterations = TotalPIterations + PITER

                        'Check if too many iterations
                        If PITER > maxIter Then
                            If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                ErrorFlag = True
                            Else
                                Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                                ' Format with "####" prints maxIter with no padding or separators.
                                ErrMsg = "Did Not converge On pressure solution In " & Format(maxIter, "####") & " iterations." & IterationInfo
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                ' Controlled discharge junctions are reset only on the interactive
                                ' failure path.
                                ResetControlledDischargePressureJcts()
                            End If
                            SolverError = SolverErrorEnum.PRESSURE_CONVERGENCE_ERROR
                            GoTo END_SUB
                        End If
                    End If

                    ' Without flow balance the flow step counts as converged, leaving pressures,
                    ' concentrations and enthalpies to decide convergence.
                    If (SolutionData.FlowBalance = False) Then
                        PASSS2 = True
                    Else   'Calculate flow rates for sprays and relief valves
                        ' Spray and relief flows are computed from the new pressures before
                        ' UpdateFlow uses them in the conservation equations.
                        UpdateSprayJcts()

                        If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            ' UpdateFlow sets PASSS2. Graph runs pass False for both flags and the
                            ' resume mode.
                            UpdateFlow(PASSS2, INEPF, True, True, runsolverEnum.runsolverNewRun)  'Uses fluid flow through the legs To complete the flow conservation equations
                        Else
                            UpdateFlow(PASSS2, INEPF, False, False, runsolverEnum.runsolverResume)  'Uses fluid flow through the legs To complete the flow conservation equations
                        End If

                        'Spray junctions have a flow conservation constraint
                        UpdateVolBalJcts() 'Updates volume balance junctions
                        ' A second spray update, only when spray junctions or relief valves exist,
                        ' picks up the flows just changed by the volume balance step.
                        If (ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aSprayJunction) + ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aReliefValve) > 0) Then UpdateSprayJcts()
                        If FatalSolverErrorExists() Then GoTo FatalSolverError 'Do we bail immediately?

                        'Redo flow grouping. This following call does Not change any flow variables
                        'only the leg flow group numbers
                        SOLVMOD2.ReCalcFlowGroups(SolverLegObject.leggroupEnum.leggroupDependent, SolverLegObject.leggroupEnum.leggroupInflow, SummedSystemFlowLeg)

                        If FatalSolverErrorExists() Then 'bail immediately
                            If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                ErrorFlag = True
                            Else
                                Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                            End If
                            GoTo FatalSolverError
                        End If
                        If (SolutionData.CheckRelaxResistance = True) Then
                            ' A large resistance change still forces another pass even when flows
                            ' balance. Example: MaxChange 0.02 against ResistanceTol 0.01 clears
                            ' PASSS2.
                            If (PASSS2 = True) And (MaxChange > SolutionData.ResistanceTol) Then PASSS2 = False
                        End If
                    End If
                    If (SolutionData.ConcentrationBalance = True) Then
                        ' Primed to 1 before the call, and the routine returns the count it
                        ' reached through the ByRef argument.
                        INEPP = 1 'Increment count that comes back from UpdateConcentrations
                        If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            SOLVMOD2.UpdateConcentrations(PTEST2, PITER, INEPT, INEPP, INEPF, True, False)
                        Else 'runsolverEnum.runsolverGraph
                            SOLVMOD2.UpdateConcentrations(PTEST2, PITER, INEPT, INEPP, INEPF, False, False)
                        End If
                        TotalCIterations = TotalCIterations + 1

                        If FatalSolverErrorExists() Then 'bail immediately
                            If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                ErrorFlag = True
                            Else
                                Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                            End If
                            GoTo FatalSolverError
                        End If
                    Else
                        ' Without concentration balance this flag is satisfied outright.
                        PTEST2 = True
                    End If

                    'Solving of Enthaplies!
                    If SolutionData.EnergyBalance And Not (SolutionData.SolutionMethod = 7) Then
                        'Enthalpy Iteration Loop
                        INEPT = 1 'Increment count that comes back from UpdateEnthalpies
                        If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            SOLVMOD2.UpdateEnthalpies(PRLIRT, PITER, INEPT, INEPP, INEPF, SolverLegObject.leggroupEnum.leggroupInflow, True, False, True)
                        Else 'runsolverEnum.runsolverGraph
                            SOLVMOD2.UpdateEnthalpies(PRLIRT, PITER, INEPT, INEPP, INEPF, SolverLegObject.leggroupEnum.leggroupInflow, False, False, True)
                        End If
                        TotalTHIterations = TotalTHIterations + 1
                        'Check for error condition
                        If FatalSolverErrorExists() Then 'bail immediately
                            If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                ErrorFlag = True
                            Else
                                Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                            End If
                            GoTo FatalSolverError
                        End If
                    Else
                        PRLIRT = True
                    End If

                    'After solving the enthalpies, check for pump horsepower
                    If ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aCompressor) + ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aPump) > 0 Then UpdatePumpDPArrays(False)

                    ' Forces at least two flow passes, and another whenever the enthalpy update
                    ' needed more than one internal iteration. INEPT stays 0 when energy balance
                    ' is off.
                    If (INEPF <= 1) Or (INEPT > 1) Then PASSS2 = False

                    If PTEST1 And PASSS2 And PRLIRT And PTEST2 Then
                        ' Converged but with local tolerances unmet, the pass is repeated by
                        ' clearing PASSS2, up to MaxLocalIterationRetries times. Example: a limit
                        ' of 2 allows two forced passes, and the third converged pass ends the
                        ' loop.
                        If (NumLocalIterationStored > 0) And ((NumStepRetries < SolutionData.MaxLocalIterationRetries)) Then
                            NumStepRetries = NumStepRetries + 1
                            PASSS2 = False
                            ' Retry messages go to the iteration form only outside graph runs, and
                            ' also outside access use normally or only at optimization level 2 or
                            ' below when a sizing mode is active.
                            If (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone) Then
                                If (FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                    Dim myMsg As String = "A local iteration parameter did Not meet required tolerance. Retry #" & ToSTR(NumStepRetries) & "."
                                    AddMessageToIterateForm(myMsg)
                                End If
                            Else
                                If (OptimizationData.OptimizeLevel <= 2) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                    Dim myMsg As String = "A local iteration parameter did Not meet required tolerance. Retry #" & ToSTR(NumStepRetries) & "."
                                    AddMessageToIterateForm(myMsg)
                                End If
                            End If
                        End If
                    End If
                    ' A failed automated sizing run ends the solve immediately except during graph
                    ' runs.
                    If IsAutomatedSizingUsedAny() Then
                        If (GAFailed = True) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                            GoTo END_SUB
                        End If
                    End If
                    'Set up Cancel Button
                    If RunSolverFlag = runsolverEnum.runsolverGraph Then
                        If FormCancelGlobal IsNot Nothing Then
                            ' DoEvents lets the cancel dialog process a click while the loop runs,
                            ' and is skipped while graph annotations are being generated.
                            If (Not Graphics.AnyGraphAnnotationsGenerating()) Then System.Windows.Forms.Application.DoEvents() 'We see that if NO annotations are being generated the dialog does Not get control until done otherwise 
                            If (FormCancelGlobal.DialogResult = System.Windows.Forms.DialogResult.Cancel) Then
                                ErrorFlag = True
                                ' Cancel leaves through END_GRAPH, which restores the counters and
                                ' skips the flow iteration tally of the fatal path.
                                GoTo END_GRAPH
                            End If
                        End If
                    End If

                    'Check timer
                    ProtectionCheck = RightsManagement_Mod.ReCheckProtectionOnTime()
                Loop

                'Store leg outflow information if necessary
                ScaBTL = NumLocalIterationStored
                If (SolutionData.FlowBalance) Then
                    SOLVMOD2.ReCalcFlowGroups(SolverLegObject.leggroupEnum.leggroupOutflow, SolverLegObject.leggroupEnum.leggroupOutflow, SummedSystemFlowLeg)
                    If FatalSolverErrorExists() Then GoTo FatalSolverError 'Do we bail immediately?
                    ' New records from outflow grouping, with retries left, force the secondary
                    ' energy pass even if grouping did not request it.
                    If (NumLocalIterationStored > ScaBTL) And (NumStepRetries < SolutionData.MaxLocalIterationRetries) Then SummedSystemFlowLeg = True

                    'Iterate flow To mach energy just to get numbers right
                    If SummedSystemFlowLeg Then
                        PRLIRT = False
                        PTEST2 = False
                        INEPT = 0
                        INEPP = 0
                        NumStepRetries = 0
                        JJL = 0

                        ' Runs until enthalpies and concentrations both converge, or until either
                        ' counter passes maxIter. With both balances off, one pass sets both flags
                        ' and ends it.
                        Do Until PRLIRT And PTEST2 Or INEPT > maxIter Or INEPP > maxIter
                            JJL = JJL + 1

                            'Store information if necessary
                            NumLocalIterationStored = ScaBTL
                            If (NumLocalIterationStored > 0) Then
                                ReDim Preserve LocalIterationMsg(NumLocalIterationStored)
                                ReDim Preserve LocalIterationObj(NumLocalIterationStored)
                                ReDim Preserve LocalIterationCode(NumLocalIterationStored)
                                ReDim Preserve LocalIterationValue(NumLocalIterationStored)
                                ReDim Preserve LocalIterationTolerance(NumLocalIterationStored)
                            Else
                                LocalIterationMsg = Nothing
                                LocalIterationObj = Nothing
                                LocalIterationCode = Nothing
                                LocalIterationValue = Nothing
                                LocalIterationTolerance = Nothing
                            End If

                            TotalFlowIterations = TotalFlowIterations + 1
                            ' When compressor or control valve volume flows change, the fixed-flow
                            ' legs become variable and known flows, flow groups and dependent
                            ' flows are rebuilt in that order.
                            SOLVMOD2.UpdateCompressorAndControlValveVolFlows(VolFlowsChanged)
                            If (VolFlowsChanged = True) Then
                                SetSummedLegTypesToVariable() 'Make A fixed flow into a variable
                                MapKnownFlows(False)
                                SOLVMOD2.MapFlowGroups()
                                UpdateDependentFlows()
                            End If
                            ' Outflow groups are recalculated from the second pass on, since the
                            ' first pass uses the grouping just done before the loop.
                            If (JJL > 1) Then 'Force second iteration
                                SOLVMOD2.ReCalcFlowGroups(SolverLegObject.leggroupEnum.leggroupOutflow, SolverLegObject.leggroupEnum.leggroupOutflow, SummedSystemFlowLeg)
                            End If

                            'Update the concentrations If necessary
                            If SolutionData.ConcentrationBalance Then
                                TotalCIterations = TotalCIterations + 1
                                If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                    SOLVMOD2.UpdateConcentrations(PTEST2, PITER, INEPT, INEPP, INEPF, True, False)
                                Else 'runsolverEnum.runsolverGraph
                                    SOLVMOD2.UpdateConcentrations(PTEST2, PITER, INEPT, INEPP, INEPF, False, False)
                                End If

                            Else
                                PTEST2 = True
                            End If

                            'Update the enthalpies If necessary
                            If SolutionData.EnergyBalance And Not (SolutionData.SolutionMethod = 7) Then
                                ' Incremented here rather than primed, so INEPT grows every pass
                                ' and bounds the loop through the maxIter test.
                                INEPT = INEPT + 1
                                If (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                    SOLVMOD2.UpdateEnthalpies(PRLIRT, PITER, INEPT, INEPP, INEPF, SolverLegObject.leggroupEnum.leggroupOutflow, True, False, True)
                                Else 'runsolverEnum.runsolverGraph
                                    SOLVMOD2.UpdateEnthalpies(PRLIRT, PITER, INEPT, INEPP, INEPF, SolverLegObject.leggroupEnum.leggroupOutflow, False, False, True)
                                End If

                            Else
                                PRLIRT = True
                            End If
                            If FatalSolverErrorExists() Then 'bail immediately
                                If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                                    ErrorFlag = True
                                Else
                                    Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                                End If
                                GoTo FatalSolverError
                            End If


                            If PRLIRT And PTEST2 Then
                                ' Compared against ScaBTL, not 0, so only records added during
                                ' this secondary stage trigger retries.
                                If (NumLocalIterationStored > ScaBTL) And ((NumStepRetries < SolutionData.MaxLocalIterationRetries)) Then
                                    NumStepRetries = NumStepRetries + 1
                                    PRLIRT = False
                                    If (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone) Then
                                        If (FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                            Dim myMsg As String = "A local iteration parameter did Not meet required tolerance. Retry #" & ToSTR(NumStepRetries) & "."
                                            AddMessageToIterateForm(myMsg)
                                        End If
                                    Else
                                        If (OptimizationData.OptimizeLevel <= 2) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                                            Dim myMsg As String = "A local iteration parameter did Not meet required tolerance. Retry #" & ToSTR(NumStepRetries) & "."
                                            AddMessageToIterateForm(myMsg)
                                        End If
                                    End If
                                End If
                            End If

                        Loop
                    End If
                End If
                ' Pressures of closed legs are filled in only after the flow solution has settled.
                UpdateClosedLegPressures()
                ' Flow passes of this middle-loop pass are added once here; the fatal path adds
                ' its own count at FatalSolverError.
                TotalFlowIterations = TotalFlowIterations + INEPF

                ' Without a pending lumped pre-pass the middle loop ends here. Otherwise the real
                ' method is restored and everything is solved again from the lumped result.
                If Not (SolutionData.UseLumpedMethodToInitialize And ActualMethodSelected > -1) Then
                    Exit Do
                Else ' Reset the original values In .SolutionMethod and UseLumpedMethodToInitialize so that this code Is Not always called
                    SolutionData.SolutionMethod = ActualMethodSelected
                    ' Clearing the saved method guarantees the repeated pass exits here next time.
                    ActualMethodSelected = -1
                    If (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone) Then
                        If (OptimizationData.OptimizeLevel <= 2) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            Dim myMsg As String = "Model converged Using Lumped Adiabatic method"
                            AddMessageToIterateForm(myMsg)
                        End If
                    Else
                        ' Transient runs after their first time step do not repeat this message.
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS AndAlso CurrentTimeStep > 0 Then
                            'Don't Add Message
                        ElseIf (FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse) And (RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                            Dim myMsg As String = "Model converged Using Lumped Adiabatic method"
                            AddMessageToIterateForm(myMsg)
                        End If
                    End If
                    ' we changed state so reset choke iterations So that the change is processed in one iteration
                    SOLVMOD2.ClearChokeUniqueLegs()
                    ' We must now re-process the system again...
                End If
            Loop

            'Check each special junction
            'to see if its solution assumption
            'is correct or needs to be changed
            SpecialJcts = True

            ' Normal and alternative sizing modes use the first branch; other sizing and
            ' optimization modes use the second, which also requires optimization level 2 or
            ' below.
            If ((FORMMDI.APS_ANS_SizingMode <= aps_ans_sizingmodeEnum.aps_ans_sizingmodeAlternative)) Then
                If (SpecialJctsInModel) And SOLVMOD2.ChokeStatusOK() Then
                    If (RunSolverFlag = runsolverEnum.RunSolverTransient) Or (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                    Else
                        Dim myMsg As String = "Checking For special junction states..."
                        AddMessageToIterateForm(myMsg)
                    End If
                    If ((RunSolverFlag = runsolverEnum.runsolverGraph And SystemCurveValveStateChangesAllowed) Or RunSolverFlag <> runsolverEnum.runsolverGraph) Then
                        ' Transient runs check junction states only at time step 0 or below; later
                        ' steps keep their states.
                        If Not (RunSolverFlag = runsolverEnum.RunSolverTransient And CurrentTimeStep > 0) Then
                            SpecialJcts = SpecialJctStatus(RunSolverFlag, CurrentTimeStep)
                        End If
                    End If
                End If
            Else 'Sizing and Optimization Checks
                If (SpecialJctsInModel) And (OptimizationData.OptimizeLevel <= 2) Then
                    If SOLVMOD2.ChokeStatusOK() Then
                        If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                        Else
                            Dim myMsg As String = "Checking For special junction states..."
                            AddMessageToIterateForm(myMsg)
                        End If
                        If (RunSolverFlag <> runsolverEnum.runsolverGraph Or SystemCurveValveStateChangesAllowed) Then SpecialJcts = SpecialJctStatus(RunSolverFlag, -1)
                    End If
                End If
            End If
            ' A changed junction state invalidates the model setup. Status, leg status, isolated
            ' loops and configuration are recomputed before solving again.
            If Not SpecialJcts Then
                SpecialJctsChanged = True
                'a state changed
                SetModelStatus(False, False, False)
                ' Only interactive steady-state runs take the fuller rebuild with all three status
                ' options and leg status True.
                If (RunSolverFlag <> runsolverEnum.runsolverGraph) And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) And (FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse) Then
                    SetModelStatus(True, True, True)
                    DetermineLegStatus(True)
                    DetermineIsolatedLoops()
                Else
                    SetModelStatus(True, False, True)
                    DetermineLegStatus(False)
                    DetermineIsolatedLoops()
                End If
                ChkConfig(False) 'determines that if the configuration of the system has changed

                'Ensure that a reference pressure exists
                ResetRefPressures()
                ' A return of 0 means no reference pressure could be established, which ends the
                ' solve with that error.
                SysPressStatus = ChkSysPress(True, False, False, True)
                If SysPressStatus = 0 Then
                    SolverError = SolverErrorEnum.NO_REF_PRESSURE_ERROR
                    GoTo END_SUB
                End If

                ResetControlledDischargePressureJcts()

                'Reset mapping of known flows
                For LegIndex As Integer = 1 To NumSolverLegObjs
                    ' Set-flow legs of every kind look up their known flow again, because leg
                    ' status may have changed.
                    With SolverLegObj(LegIndex)
                        If .LegType = SolverLegObject.legtypeEnum.legtypeSet Or .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then
                            .FlowLeg = FindKnownFlowInLeg(LegIndex)
                        End If
                    End With
                Next LegIndex

                'Reset Balanced Relief Control Valves to the average of open and close pressure psig
                For jctrnum As Integer = 1 To ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aReliefValve)
                    With JctReliefValve(jctrnum).JReliefValve
                        If .ValveType = 1 Then 'Relief Valves only
                            If .Balanced = True Then 'Balanced Relief Valves only
                                If .ValveState = 0 Then 'Opened valves only: 0=opened, 1=closed
                                    ' Opened balanced relief valves restart from the midpoint of
                                    ' blowdown and current back pressure. Example: PrBlowdown 100
                                    ' and OutputPressureStag 140 gives 120.
                                    JctReliefValve(jctrnum).OutputPressureStag = 0.5 * (.PrBlowdown + JctReliefValve(jctrnum).OutputPressureStag) 'Resets the reduce Back Pressure to the average of open and close
                                End If
                            End If
                        End If
                    End With
                Next jctrnum

                ' Choke state from the previous solution is discarded, since flows will be
                ' remapped.
                SOLVMOD2.ClearChokeStatus()

                ' Known flows are mapped before flow groups, and dependent flows are updated only
                ' when volume balance junctions or controlled pumps exist.
                MapKnownFlows(False)
                SOLVMOD2.MapFlowGroups()
                If ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aVolBalJct) > 0 Or (ControlledPumpsExist()) Then
                    UpdateDependentFlows()
                End If
                'Re-run solver
                SysPressStatus = ChkSysPress(False, False, False, False)
                ' A 0 status alone does not stop here; the solve ends only if a fatal error was
                ' also recorded.
                If (SysPressStatus = 0) AndAlso FatalSolverErrorExists() Then GoTo END_SUB 'Do we bail immediately

                'Redo flow grouping
                SOLVMOD2.CheckFlowGroupsForPressures()

                ' The concentration balance flag is switched on just for this call, so junction
                ' and pipe mixture values get filled, then switched off again so the solve keeps
                ' its original setting.
                If (NumberOfPureFluids > 1) And (SolutionData.ConcentrationBalance = False) Then
                    'Ensure that common junctions have mixture values
                    'such that the solution converges quicker
                    SolutionData.ConcentrationBalance = True
                    SOLVMOD2.CalcJctandPipeConcentrations(True, True)
                    SolutionData.ConcentrationBalance = False
                End If

                ' No message for transient or graph runs or when access is in use.
                If (RunSolverFlag = runsolverEnum.RunSolverTransient) Or (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                Else
                    Dim myMsg As String = "Re-running Solver because one or more special junction states changed..."
                    AddMessageToIterateForm(myMsg)
                End If
            End If
        Loop Until SpecialJcts

        'Set solutions for parts that are run
        'after the solver has completed
        SOLVMOD2.CalcInternalResultsForSimpliedMethods()

        'Update The Losses and the Produced Pressures and Deltaps for Compressors and Pumps. This is added here because the system
        'could change within some subs, and the used BEP DP's are more representive of the final solution.
        If ComponentData.NumberOfComponentTypes(liComponentTypeNumber.aCompressor) > 0 Then UpdateCompressorBEP(0)

        ' Done last so results of pipes with reverse flow are flipped only once, after all
        ' iterations.
        SOLVMOD2.ReverseResultsForBackflowPipes() 'if flow is opposite wrt the directional nature of the pipe, reverse results
        'End if the number of iterations exceeds the maximum
        If INEPF > maxIter Then
            If (RunSolverFlag = runsolverEnum.runsolverGraph) Or (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse And TotalOptimizationCalls > 0) Or (CurrentOptimizationStatus >= 1) Then
                ErrorFlag = True
            Else
                Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
                ErrMsg = "Did Not converge On Flow solution In " & Format(maxIter, "####") & " iterations." & IterationInfo
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            End If
            SolverError = SolverErrorEnum.FLOWRATE_CONVERGENCE_ERROR
        End If
        If RunSolverFlag = runsolverEnum.runsolverGraph Then
            ' Normal graph exit restores the counters here, because Exit Sub below skips
            ' END_GRAPH.
            TotalPIterations = SavePITER : TotalTHIterations = SaveTHIT : TotalFlowIterations = SaveFIT
        End If
        Exit Sub
' Fatal errors arrive here from inside the flow loop and count its passes before falling through
' to END_SUB.
FatalSolverError:
        TotalFlowIterations = TotalFlowIterations + INEPF
' Pressure, reference pressure and frictionless errors jump here directly without adding flow
' passes.
END_SUB:
        ' Non-graph runs end here. Graph runs fall through to restore the counters.
        If RunSolverFlag <> runsolverEnum.runsolverGraph Then Exit Sub
' Reached directly by graph cancellation and by fall-through from END_SUB during graph runs.
END_GRAPH:
        If RunSolverFlag = runsolverEnum.runsolverGraph Then
            TotalPIterations = SavePITER : TotalTHIterations = SaveTHIT : TotalFlowIterations = SaveFIT
        End If
    End Sub 'Public Sub Solver() ' SOLVMODF.F -- Iterative Pressure-Flow Solver
End Module 'SolveMod
