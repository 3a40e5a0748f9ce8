' Formats the result of a finished solver run for display and computes heat exchanger log mean
' temperature differences from the solved temperatures. DispGenSolution adds header, error, model
' option and iteration lines to the general output list on FORMOutput. It also queues solver
' status messages through MessageManager. It reads module-wide state that the solver fills in,
' such as SolverError, the iteration totals and Exec_Time, so it belongs after a solve. GetLMTDHex
' reads a heat exchanger junction's pipe output temperatures and secondary-side solver values and
' returns an LMTD, or zero when none applies.
Partial Module SolveMod

    '************************************************************************************************
    'Display errors/warnings for the steady state or transient solution (general output).
    'BatchExport is whether exporting results to Excel in Batch mode.
    '************************************************************************************************
    Private Sub DispGenSolution(Optional ByVal BatchExport As Boolean = False)

        ' Any exception is passed to WriteLog and not rethrown, so the output list can be left
        ' partly filled.
        Try

            Dim Message1 As String       'Error message Title.
            Dim Message2 As String       'Error message
            Dim Lst As ListBox                 'General solution listbox (working copy, "Lst" shortened name).

            ' The same list carries the arguments for each message call, and is replaced with an
            ' empty list when the next message takes none.
            Dim MsgArgument As New List(Of String)

            'Display general solution status and errors.
            Lst = FORMOutput.LST_GeneralOutput
            ' The header lines are written in interactive runs and in batch export, but not in a
            ' plain batch run.
            If Not BatchMode Or BatchExport Then
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Title") & ": " & OutputData.Title.Trim)
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Analysis run on") & ": " & StartDateAndTime)
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Application version") & ": " & VersionRunForArchive)
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Input File") & ": " & ProjectPathName)
                ' The scenario path is shown only when the project has more than one scenario,
                ' while the output file line uses the current scenario in every case.
                If ScenarioMgr.NumScenarios > 1 Then
                    Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Scenario") & ": " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath)
                End If
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Output File") & ": " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).TransientOutputFileNameFullPath)
            End If

            ' Infeasible sizing results, user cancellation and all other non-zero solver errors
            ' each queue different messages; only the error cases build the listbox warning text.
            Select Case SolverError
                Case SolverErrorEnum.CONTINUOUS_INFEASIBLE_ERROR, SolverErrorEnum.DISCRETE_INFEASIBLE_ERROR
                    Message1 = "*** " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING") & "*** "
                    MsgArgument.Add(GetErrorMessage(SolverError))
                    ' Queues the solver error text itself. The infeasible warning follows as a
                    ' separate message with no arguments.
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.SolverError, MsgArgument, , False)

                    Message2 = Message1 & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "These results do not represent a valid automated sizing solution. See Pipe or Junction Design Requirement tables for a list of violated design requirements. Use only for error resolution purposes.")
                    ' A fresh empty list is used so the infeasible sizing message is not given the
                    ' error text as an argument.
                    MsgArgument = New List(Of String)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.InvalidAutoSizingResult, MsgArgument)
                Case SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT
                    ' The cancel message takes three arguments, in this order: the time step
                    ' number, the stopping time and the time step unit name.
                    MsgArgument.Add(RunTerminatedTimeStep.ToString)
                    ' The stopping time is stored in seconds and is converted into the user's time
                    ' step units before formatting. For example, 0.0125 shown unchanged prints as
                    ' "1.25000E-02".
                    MsgArgument.Add(Format(RunTerminatedTime * Convert_From_seconds(TransientControl.TimeStepUnits), "0.00000E+00"))
                    MsgArgument.Add(TransientControl.TimeStepUnits)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.UserCancelledPartialOutput, MsgArgument)
                Case SolverErrorEnum.NO_ERRORS
                    'Do nothing. These are handled elsewhere
                Case Else
                    ' Every other error code is treated as a non-converged run, with the same
                    ' critical warning prefix as the infeasible case.
                    Message1 = "*** " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING") & "*** "
                    MsgArgument.Add(GetErrorMessage(SolverError))
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.SolverError, MsgArgument, , False)

                    Message2 = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING") & "*** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "These results do not represent a converged solution. Use only for error resolution purposes.")
                    MsgArgument = New List(Of String)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.NotConvergedResults, MsgArgument)
            End Select

            ' Message2 is only assigned in the two error branches, so a user cancel queues its
            ' message but adds no warning lines to the list.
            If (SolverError <> SolverErrorEnum.NO_ERRORS) AndAlso Message2 IsNot Nothing Then
                If Not BatchMode Or BatchExport Then
                    ' The list gets the prefixed error text, then the explanatory warning, then a
                    ' blank separator.
                    Lst.Items.Add(Message1 & GetErrorMessage(SolverError))
                    Lst.Items.Add(Message2)
                    Lst.Items.Add("")
                End If
            End If

            ' This call is given whatever MsgArgument holds after the Select above.
            If UserStopGA Then
                MessageManager.addMessage(MessageMgr.messageTypeEnum.UserEarlyTermination, MsgArgument)
            End If

            ' Only correlation 1 writes a line. Any other positive value adds nothing.
            If NusseltCorrelation > 0 Then
                Select Case NusseltCorrelation
                    Case 1
                        Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Kays and Crawford Nusselt number correlation was used"))
                End Select
            End If

            ' These model option lines and the blank line below sit outside the batch check, so
            ' they are added in every mode.
            If UseFilmReynolds Then
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Friction factor calculated using film temperature"))
            End If

            If UseAlternateSmoothFriction Then
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Alternate smooth pipe friction model used"))
            End If

            Lst.Items.Add(" ")

            Lst = Nothing

            If Not BatchMode Or BatchExport Then
                'Do not display in batch mode.
                'Display solution information (result info).
                Lst = FORMOutput.LST_GeneralOutput
                ' Runs under a minute show seconds only, for example 45.678 shows as "45.68
                ' seconds". Longer runs show TimeDisplay's text with the raw seconds in brackets.
                If Exec_Time < 60 Then
                    Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Execution Time") & "= " & Format(Exec_Time, "0.00 ") & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "seconds"))
                Else
                    Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Execution Time") & "= " & TimeDisplay(Exec_Time) & " (" & Format(Exec_Time, "0.00 ") & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "seconds") & ")")
                End If

                ' KeepHistory is compared with the integer 1, so other non-zero values do not
                ' print this note.
                If SolutionData.KeepHistory = 1 Then
                    Lst.Items.Add("".PadLeft(3) & "(" & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Iteration History was ON") & ")")
                End If

                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Total Number Of Pressure Iterations") & "= " & ToSTR(TotalPIterations))
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Total Number Of Flow Iterations") & "= " & ToSTR(TotalFlowIterations))
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Total Number Of Enthalpy Iterations") & "= " & ToSTR(TotalTHIterations))
                ' The concentration iteration count is only meaningful, and only shown, when
                ' concentration balancing is on.
                If SolutionData.ConcentrationBalance Then
                    Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Total Number Of Concentration Iterations") & "= " & ToSTR(TotalCIterations))
                End If

                If IsAutomatedSizingUsedAny() Then
                    Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Total Number Of Automated Sizing Calls") & "= " & ToSTR(TotalOptimizationCalls))
                End If

                ' MaxPipeIndex and MaxJctIndex are printed as the pipe and junction counts.
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Number Of Pipes") & "= " & ToSTR(MaxPipeIndex))
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Number Of Junctions") & "= " & ToSTR(MaxJctIndex))
                If IsAutomatedSizingUsedAny() Then
                    ' Only levels 0, 3, 4 and 5 have a label. Any other level adds no sizing line.
                    Select Case OptimizationData.OptimizeLevel
                        Case 0
                            Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Sizing Level") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "No Sizing"))
                        Case 3
                            Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Sizing Level") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Calculate Costs Only"))
                        Case 4
                            Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Sizing Level") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Continous Sizing"))
                        Case 5
                            Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Sizing Level") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Full Discrete Sizing"))
                    End Select
                End If
                ' The matrix method text is looked up first and then passed through the language
                ' table like the other labels.
                Lst.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Matrix Method") & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, GetMatrixMethodText(SolutionData.MatrixMethod)))
                Lst = Nothing
            End If

            ' This line appears only when workspace labels are not at their default location, and
            ' only in interactive runs or batch export.
            If (Not AllJctTypeObj.WSLabelDefaultLocation) And ((Not BatchMode) Or BatchExport) Then
                FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Workspace labels"))
            End If

        Catch ex As Exception
            WriteLog(ex)

        End Try

    End Sub

    '************************************************************************************************
    'Log mean temperature difference of a heat exchanger junction from the solved temperatures.
    'Returns zero when the junction is not a heat exchanger, is closed or has no valid LMTD.
    '************************************************************************************************
    Private Function GetLMTDHex(ByRef JctIndex As Integer) As Single

        ' Zero is the result for every excluded case: a junction that is not a heat exchanger, a
        ' closed or special-condition junction, the excluded exchanger types, and any degenerate
        ' temperature difference.
        Dim LMTD As Single = 0

        If JctObj(JctIndex).JctType = JunctionTypeEnum.HEAT_EXCH Then
            ' A SpecialCondition of 1 or any JctClosedBy text skips the calculation.
            If JctObj(JctIndex).SpecialCondition <> 1 AndAlso String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy) Then

                Dim HotIn, HotOut, ColdIn, ColdOut As Single
                ' The first two connected pipes are taken as the primary fluid's two sides. End1
                ' and End2 select which end of each pipe touches the junction, so the temperatures
                ' are read at the junction.
                Dim Pipe1 As Integer = JctObj(JctIndex).PipeIndex(1)
                Dim Pipe2 As Integer = JctObj(JctIndex).PipeIndex(2)
                Dim End1 As Integer = FindPipeEndpoint(Pipe1, JctIndex)
                Dim End2 As Integer = FindPipeEndpoint(Pipe2, JctIndex)
                Dim DT1, DT2 As Single

                With JctObj(JctIndex).JHeatExch
                    Select Case .HexType
                        ' These exchanger types return zero without reading any temperatures.
                        Case 0, 7, 8, 10, 11, 12
                            LMTD = 0
                        Case Else
                            ' A non-negative solver heat rate makes the pipe fluid the cold side
                            ' and the secondary fluid the hot side. A negative rate swaps them.
                            If .HeatRateSolver >= 0 Then
                                ' The sign of Pipe1's flow chooses which pipe is the primary
                                ' inlet. When it is negative, the inlet and outlet roles of both
                                ' the pipes and the secondary temperatures swap.
                                If PipeObj(Pipe1).OutputFlowPipe >= 0 Then
                                    ColdIn = CSng(PipeObj(Pipe1).OutputTemperatureStatic(End1))
                                    ColdOut = CSng(PipeObj(Pipe2).OutputTemperatureStatic(End2))
                                    HotIn = .SecondInletTempSolver
                                    ' The secondary end temperature comes from an energy balance,
                                    ' the inlet minus Q/C. For example, Q = 100, C = 10 and an
                                    ' inlet of 80 give 70. A capacity rate of zero or less leaves
                                    ' both secondary temperatures equal, which avoids dividing by
                                    ' zero.
                                    If .HexCSecond > 0 Then
                                        HotOut = -.HeatRateSolver / .HexCSecond + .SecondInletTempSolver
                                    Else
                                        HotOut = HotIn
                                    End If
                                Else
                                    ColdOut = CSng(PipeObj(Pipe1).OutputTemperatureStatic(End1))
                                    ColdIn = CSng(PipeObj(Pipe2).OutputTemperatureStatic(End2))
                                    HotOut = .SecondInletTempSolver
                                    If .HexCSecond > 0 Then
                                        HotIn = -.HeatRateSolver / .HexCSecond + .SecondInletTempSolver
                                    Else
                                        HotIn = HotOut
                                    End If
                                End If
                            Else
                                If PipeObj(Pipe1).OutputFlowPipe >= 0 Then
                                    HotIn = CSng(PipeObj(Pipe1).OutputTemperatureStatic(End1))
                                    HotOut = CSng(PipeObj(Pipe2).OutputTemperatureStatic(End2))
                                    ColdIn = .SecondInletTempSolver
                                    If .HexCSecond > 0 Then
                                        ColdOut = -.HeatRateSolver / .HexCSecond + .SecondInletTempSolver
                                    Else
                                        ColdOut = ColdIn
                                    End If
                                Else
                                    HotOut = CSng(PipeObj(Pipe1).OutputTemperatureStatic(End1))
                                    HotIn = CSng(PipeObj(Pipe2).OutputTemperatureStatic(End2))
                                    ColdOut = .SecondInletTempSolver
                                    If .HexCSecond > 0 Then
                                        ColdIn = -.HeatRateSolver / .HexCSecond + .SecondInletTempSolver
                                    Else
                                        ColdIn = ColdOut
                                    End If
                                End If
                            End If

                            ' Type 1 pairs inlet with inlet and outlet with outlet. Every other
                            ' remaining type uses the counterflow pairing.
                            Select Case .HexType
                                Case 1
                                    'Parallel flow.
                                    DT1 = HotIn - ColdIn
                                    DT2 = HotOut - ColdOut
                                Case Else
                                    'Counter flow.
                                    DT1 = HotIn - ColdOut
                                    DT2 = HotOut - ColdIn
                            End Select

                            ' The logarithm has no value when either difference is zero, so LMTD
                            ' is set to zero.
                            If DT1 = 0 Or DT2 = 0 Then
                                LMTD = 0
                            ElseIf DT1 = DT2 Then
                                ' When both differences are equal the formula becomes 0/0, and its
                                ' limit is the difference itself.
                                LMTD = Math.Abs(DT1)
                            ElseIf Not (Math.Sign(DT1) = Math.Sign(DT2)) Then
                                ' Differences of opposite sign would give the logarithm a negative
                                ' ratio, so zero is returned.
                                LMTD = 0
                            Else
                                ' For example, DT1 = 40 and DT2 = 10 give -30 / ln(0.25), which is
                                ' about 21.64. Math.Abs makes DT1 = -40 and DT2 = -10 give the
                                ' same positive value.
                                LMTD = CSng(Math.Abs((DT2 - DT1) / Math.Log(DT2 / DT1)))
                            End If
                    End Select
                End With

            End If
        End If

        ' The value is returned as a Single even though the logarithm step is computed in Double.
        Return LMTD

    End Function

End Module
