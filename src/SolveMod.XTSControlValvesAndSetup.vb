Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Linq
Imports Arrow.Commands

Partial Module SolveMod


#Region "Declarations"

#End Region

#Region "Transient"

    ''' <param name="TargetIndex">The junction index.</param>
    Private Sub TransientUpdateTank(ByRef TargetIndex As Integer,
                            ByRef CurrentTime As Single,
                            ByRef CurrentTimeStep As Integer,
                            ByRef NextTime As Single,
                            Optional ByRef OverallTankChange As Boolean = False,
                            Optional ByRef OverallStateChange As Boolean = False,
                            Optional ByRef SpecialConditionChange As Boolean = False,
                            Optional ByRef StopTimeStep As Integer = 0)

    End Sub


#End Region

#Region "Transient control valves"

    ''' <summary>Set all leg type to 'legtypeVariable' if the leg type is 'legtypePipeSumDependent', 'legtypeJctSumDependent' or 'legtypeCombSumDependent'.<para>This code should only be called by the steady solver.</para></summary>
    Private Sub ClearSumDependentLegTypes()
        Dim i As Integer
        ' The leg objects are used from index 1 to NumSolverLegObjs, and element 0 is not touched.
        For i = 1 To NumSolverLegObjs
            With SolverLegObj(i)
                Select Case .LegType
                    ' This is a range over the enum's numeric values. Every member declared
                    ' between legtypePipeSumDependent and legtypeCombSumDependent is reset too, so
                    ' reordering or inserting enum members changes which leg types are cleared.
                    Case SolverLegObject.legtypeEnum.legtypePipeSumDependent To SolverLegObject.legtypeEnum.legtypeCombSumDependent
                        .LegType = SolverLegObject.legtypeEnum.legtypeVariable
                End Select
            End With
        Next i
    End Sub
    
    ''' <summary>Control valve should not be closed if the downstream pressure is less than the controlled pressure.</summary>
    Private Function ControlValveXTSRegainControl(ByRef JctIndex As Integer, ByRef CurrentTime As Single) As Boolean

        Dim ControlParam As Single
        Dim LocalFlow As Single
        Dim LocalPressure, UpstreamPressure As Single
        Dim UpstreamPipeIndex, DownstreamPipeIndex As Integer
        Dim PressureLoss As Single

        ' Every early exit below returns False, meaning no regain of control.
        ControlValveXTSRegainControl = False

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            Exit Function
        End If

        ' No regain is tested at the transient start time.
        If CurrentTime = TransientControl.StartTimeSeconds Then
            Exit Function
        End If

        With JctObj(JctIndex)
            'Chk if this junction is a control valve
            If .JctType <> 9 Then
                Exit Function
            End If

            ' Relief valves, type 3, are never tested for regaining control.
            If .JControlValve.ValveType = 3 Then Exit Function 'Relief valve

            'Chk if control valve is actually closed; i.e., at least partially closed.
            If .GetJctState = jctstatusEnum.jctstatusOpen Then
                'Control valve is open, so no need to test.
                Exit Function
            End If

            With .JControlValve
                Select Case .ValveType
                    Case 0, 1
                        'pressure control valves
                        If (JctObj(JctIndex).SpecialConditionSolver = 2 Or JctObj(JctIndex).SpecialConditionSolver = 1) And (JctObj(JctIndex).SpecialCondition = 0 Or .TransientExists) Then
                            'User specified special condition or this junction with no boundary nodes.
                            UpstreamPipeIndex = JctObj(JctIndex).PipeIndex(1)
                            ' The upstream pressure is taken at end 2 of the upstream pipe, and
                            ' the local pressure at end 1 of the downstream pipe. This assumes
                            ' PipeIndex(1) is the inlet pipe and PipeIndex(2) is the outlet pipe.
                            UpstreamPressure = PipeObj(UpstreamPipeIndex).OutputPressureStag(2)
                            DownstreamPipeIndex = JctObj(JctIndex).PipeIndex(2)
                            LocalPressure = PipeObj(DownstreamPipeIndex).OutputPressureStag(1)
                            'Use the original pressure control variable in GetControlParameterValue() so that the correct (smoothing) curve is retrieved.
                            ControlParam = GetControlParameterValue(JctIndex, CurrentTime, .PressureControlSteady, -1, .ControlType, False, False, False, 1, 0)

                            ' Dynamic pressure is added only when the valve controls stagnation
                            ' pressure.
                            If .Stagnation = 1 Then
                                PressureLoss = DynPressureInPipe_Arrow(JctIndex, DownstreamPipeIndex, PipeObj(DownstreamPipeIndex).OutputFlowPipe, False, False)
                            Else
                                PressureLoss = 0
                            End If

                            ControlParam += PressureLoss 'UpdateJunction() expects a static (throttle) pressure.
                            ' Zero flow is not forward, so a valve with no flow is tested by the
                            ' reverse-flow rule.
                            If PipeObj(DownstreamPipeIndex).OutputFlowPipe > 0.0 Then
                                'In the forward flow direction
                                If .ValveType = 0 And LocalPressure >= ControlParam Then
                                    'Open valve to release backed-up line
                                    ControlValveXTSRegainControl = True
                                ElseIf .ValveType = 1 And UpstreamPressure <= ControlParam Then
                                    'Open valve to respond to line drop
                                    ControlValveXTSRegainControl = True
                                End If
                            Else
                                'In the reverse flow direction: opens to release backed-up line
                                If UpstreamPressure > ControlParam And LocalPressure < ControlParam Then ControlValveXTSRegainControl = True
                            End If

                            If ControlValveXTSRegainControl = True Then
                                ' Subtracting PressureLoss here stores the setpoint exactly as
                                ' GetControlParameterValue returned it, whatever Stagnation is.
                                .PressureControlSolver = ControlParam - PressureLoss
                                .PrSet = ControlParam - PressureLoss
                                ' On regaining control, the junction stagnation pressure is set to
                                ' the setpoint.
                                JctObj(JctIndex).OutputPressureStag = .PrSet
                            End If

                        End If

                    Case 2
                        'flow control valve
                        If JctObj(JctIndex).SpecialConditionSolver = 2 And (JctObj(JctIndex).SpecialCondition = 0 Or .TransientExists) Then
                            If JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                'Closed
                                LocalFlow = 0
                            Else
                                'Open or Specified Flow
                                UpstreamPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                LocalFlow = PipeObj(UpstreamPipeIndex).OutputFlowPipe
                            End If

                            ControlParam = GetControlParameterValue(JctIndex, CurrentTime, .FlowControlSteady, .ControlType, -1, False, False, False, 1, 0)
                            ' Control is regained only when the flow exceeds the setpoint. The
                            ' junction flow is then pinned to that setpoint.
                            If LocalFlow > ControlParam Then
                                ControlValveXTSRegainControl = True
                                JctObj(JctIndex).FlowJct = ControlParam
                            End If
                        End If

                End Select  'ValveTypeEnum
            End With
        End With

    End Function

#End Region

#Region "Tank update"

    Private Function FiniteTanksConverged() As Boolean


    End Function

    ''' <summary>Write headgrade and olumn of liquid/gas in tank.</summary>
    Private Sub TankUpdate(Optional ByVal LocalJctIndex As Integer = 0)

    End Sub

#End Region

#Region "General"

    ''' <summary>Set system data that are needed no matter how the problem starts.</summary>
    Private Sub SetupSystemData(Optional ByVal SetATKFFlag As Boolean = True)

        ' DemoType 2 forces standard gravity before G is computed.
        If DemoType = 2 Then SystemData.Gravity = 1
        ' Gravity is a multiple of standard gravity in ft/s², so a Gravity of 0.5 gives G of about
        ' 16.087.
        G = CSng(32.17404 * SystemData.Gravity)

        ' The ambient pressure table is converted to solver units before any solve reads it.
        If SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.UseTable Then SystemData.AmbientPressureTable.SetupArraysInSolverUnits(-1, -1, -1, False, -1)

        Select Case SystemData.VariableProperties
            Case 0, 2
                ' NSL scale data are set up only for the first project fluid, and only when
                ' VariableProperties is 0 or 2.
                If SystemData.ViscosityData.chb = 6 Then SystemData.ProjectFluid(1).NSLScaleData.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
        End Select

        ' This flag is cleared on every call.
        ATKFMethodUndefined = False

    End Sub

    ''' <summary>Add all system and pipe minor loss coefficients to connecting pipes at their source junction.</summary>
    Private Sub UpdateSolverLossFactors

        Dim PipeIndex As Integer
        Dim K As Single 'Minor loss coefficient
        Dim J0 As Integer
        Dim UpdateJctOL As Boolean 'dont change value!
        Dim UpdateOL As Boolean

        'Update spray junctions so that their loss coefficient is set to the special value set in ComponentData.vb when they are used as a special condition.
        UpdateSprayJcts()

        ' J0 is never assigned, so it is 0 in the call below.
        UpdateJctOL = False 'JCTIndex = 0 bitsort
        ' This runs after UpdateSprayJcts so that the special spray loss value is already in
        ' place.
        SetJctLossData(J0, UpdateJctOL, False)
        For PipeIndex = 1 To MaxPipeIndex
            With PipeObj(PipeIndex)
                ' UpdateOL is reset for each pipe so that no pipe starts with a value a previous
                ' call may have left.
                UpdateOL = False
                K = .AddLossK(UpdateOL) 'Returns K and bitsort updates pipe OL data if UpdateOL is true
            End With
        Next PipeIndex

    End Sub

#End Region

    ''' <summary>Check the specified pump curve for all pumps.</summary>
    ''' <returns>True if all curves that are checked appear to be OK. Otherwise false.</returns>
    Private Function ChkPumpCurves() As Boolean

        Dim JctIndex As Integer
        Dim ErrorMessage As String = ""

        ' The result starts True. Any pump whose curve check fails makes it False.
        ChkPumpCurves = True

        For JctIndex = 1 To MaxJctIndex
            If JctObj(JctIndex).JctType = ComponentType.ID.Pump Then
                'Set the correct data pointers to use the same code for both
                'standalone and concurrent runs.

                If JctObj(JctIndex).JPump.PumpCategory = 4 Then

                Else
                    If Not Pump_Mod.PumpCurveOK(JctIndex, Nothing, 0, False) Then
                        ChkPumpCurves = False
                        With JctObj(JctIndex).JPump
                            ErrorMessage = ErrorMessage & "Junction " & JctObj(JctIndex).NumberAndName(False, 1, False)
                            ' Speed and impeller details are listed only when the pump has more
                            ' than one configuration.
                            If JctObj(JctIndex).JPump.NumConfigs > 1 Then
                                ErrorMessage &= " - Configuration: RPM= " & ToSTR(.PumpConfig(.CurrentConfig).RPM) & _
                                      ", Impeller= " & ToSTR(.PumpConfig(.CurrentConfig).ImpellerDia) & _
                                      " " & .PumpConfig(.CurrentConfig).ImpellerDiaUnits

                            End If
                            ErrorMessage &= ControlChars.CrLf
                        End With

                        If Not BatchMode Then ChkPumpCurves = False
                    End If

                End If
            End If

        Next JctIndex

        ' The message appears only when at least one pump failed. It lists one line per failing
        ' junction.
        If Not String.IsNullOrEmpty(ErrorMessage) Then
            ErrorMessage &= ControlChars.CrLf
            ErrorMessage &= "The above compressor(s)/fan(s) appears to have an invalid curve fit. The curve fit constants do not close off the first quadrant."
            ErrorMessage &= " Please consult the User Guide or Help System for more information."
            ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, FORMSolutionProgress, HelpSource.HelpEnum.Poor_Pump_Curve_Fits, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' In batch mode no question is asked, so a failed check stays False. In interactive
            ' mode, only a Yes answer turns the result back to True.
            If Not BatchMode Then
                ErrorMessage = "Do you still want to run this model?"
                Dim result As DialogResult = ShowMessage(ErrorMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, FORMSolutionProgress, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                If result = DialogResult.Yes Then
                    ChkPumpCurves = True
                End If
            End If
        End If

    End Function

    ''' <summary>Convert head to pressure.</summary>
    ''' <param name="PipeIndex">Pipe index to write gc*gc in QD(NCP + 16, IPointer) if pressure change from fluid heat gain is specified, ie if the pressure coefficient is greater than zero.</param>
    ''' <param name="GPipe">Elevation change in pipe in ft</param>
    ''' <remarks>This function is called by SSPC() and ChkIdealAtRoot().</remarks>
    Friend Function PToH(ByRef PipeIndex As Integer, ByVal GPipe As Single) As Single

    End Function

    ''' <summary>Check if any of the pumps are of type ssFixedFlow.</summary>
    ''' <returns>True if exists; otherwise false.</returns>
    ''' <remarks>
    ''' A workaround to the potential problem of a closing due to low flow with a fixed flow pump. See CheckIfPumpFixedFlowAndAdjust().
    ''' </remarks>
    Private Function FixedFlowPumpsExist() As Boolean

        Dim JctIndex As Integer
        Dim Pp As Pump

        FixedFlowPumpsExist = False

        ' The loop counts over pump components only and reads JctPump, not JctObj. It stops at the
        ' first fixed-flow pump.
        For JctIndex = 1 To ComponentData.NumberOfComponentTypes(ComponentType.ID.Pump)
            Pp = JctPump(JctIndex).JPump
            If Pp.IsFixedFlowPump Then
                FixedFlowPumpsExist = True
                Exit For
            End If
        Next JctIndex

    End Function

    ''' <summary>Write detailed optimized parameter info to the form.</summary>
    ''' <param name="List1">Text box to write the output to.</param>
    ''' <remarks>Called from Sub DispDetailedExitInfo() which is called by the concurrent and standalone dynamic solvers.</remarks>
    Friend Sub DispDetailedOptInfo(ByRef List1 As System.Windows.Forms.ListBox)

        'Remember to set a new datasource before adding to the list box.
        If TypeOf List1 Is RENVEVIAListBox Then List1.DataSource = Nothing

        With List1.Items
            Dim I As Integer
            ' The GSC listing takes priority over the automated sizing listing, and only one of
            ' them is written.
            If FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse Then
                If Optimization_Mod.OptimizationData.Method <> 5 Then
                    .Add("")
                    .Add("GSC Search Details - Gradient Control Parameters")
                    .Add("")
                    For I = 1 To Optimization_Mod.OptimizationData.NumDOTCtrlData
                        With Optimization_Mod.OptimizationData.DOTCtrlData(I)
                            List1.Items.Add(.ParamName & "=" & ToSTR(.ParamVal))
                        End With
                    Next I
                End If
                If Optimization_Mod.OptimizationData.Method <> 5 Then
                    .Add("")
                    .Add("Actual Parameters Used for GSC Search")
                    .Add("")
                    ' Exactly 20 IPRM and 20 RPRM entries are listed, indices 1 to 20.
                    For I = 1 To 20
                        .Add("IPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.IPRMSaveContinuous(I)))
                    Next I
                    For I = 1 To 20
                        .Add("RPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.RPRMSaveContinuous(I)))
                    Next I
                End If
            ElseIf IsAutomatedSizingUsedAny() Then
                If Optimization_Mod.OptimizationData.Method <> 5 Then
                    .Add("")
                    .Add("Optimization Details - Gradient Control Parameters")
                    .Add("")
                    For I = 1 To Optimization_Mod.OptimizationData.NumDOTCtrlData
                        With Optimization_Mod.OptimizationData.DOTCtrlData(I)
                            List1.Items.Add(.ParamName & "=" & ToSTR(.ParamVal))
                        End With
                    Next I
                End If
                ' The genetic algorithm section appears only for Method values above 5. Method 5
                ' skips the gradient and continuous sections.
                If Optimization_Mod.OptimizationData.Method > 5 Then
                    .Add("")
                    .Add("Optimization Details - Genetic Algorithm  Control Parameters")
                    .Add("")
                    .Add("Actual Population Size Used = " & ToSTR(Optimization_Mod.GetGAPopulation))
                    For I = 1 To Optimization_Mod.OptimizationData.NumGACtrlData
                        With Optimization_Mod.OptimizationData.GACtrlData(I)
                            List1.Items.Add(.ParamName & "=" & ToSTR(.ParamVal))
                        End With
                    Next I
                End If
                If Optimization_Mod.OptimizationData.Method <> 5 Then
                    .Add("")
                    .Add("Actual Parameters Used for Continuous Optimization")
                    .Add("")
                    For I = 1 To 20
                        .Add("IPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.IPRMSaveContinuous(I)))
                    Next I
                    For I = 1 To 20
                        .Add("RPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.RPRMSaveContinuous(I)))
                    Next I
                End If
                ' The discrete parameters are listed only when OptimizeLevel is 5, independent of
                ' Method.
                If Optimization_Mod.OptimizationData.OptimizeLevel = 5 Then
                    .Add("")
                    .Add("Actual Parameters Used for Discrete Optimization")
                    .Add("")
                    For I = 1 To 20
                        .Add("IPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.IPRMSaveDiscrete(I)))
                    Next I
                    For I = 1 To 20
                        .Add("RPRM(" & ToSTR(I) & ")=" & ToSTR(Optimization_Mod.RPRMSaveDiscrete(I)))
                    Next I
                End If
            End If
        End With
    End Sub

    ''' <summary>If the junction is open return true. Closed and off return false.</summary>
    Friend Function SprayJctIsOpen(ByVal JctIndex As Integer, Optional ByVal IgnoreJctClosedBy As Boolean = False) As Boolean

        ' The junction counts as open unless one of the checks below closes it.
        SprayJctIsOpen = True
        With JctObj(JctIndex)
            ' Special condition 1 means closed.
            If .SpecialConditionSolver = 1 Then
                Return False
            ElseIf Not String.IsNullOrEmpty(.JctClosedBy) And Not IgnoreJctClosedBy Then
                Return False
            ' Only type 16 junctions with special condition 7 test FlowState. FlowState 1 is
            ' treated as closed.
            ElseIf .JctType = 16 AndAlso .SpecialConditionSolver = 7 Then
                If .JSpray.FlowState = 1 Then
                    Return False
                End If
            End If
        End With

    End Function

    ''' <summary>Check if the pressure has been adjusted enough to get flows of zero through a control valve that is shutting down. Not applicable to a start.</summary>
    ''' <remarks>It is possible that too high a flow is getting through this zero-allowable flow valve while others open to compensate.</remarks>
    Private Sub ChkControlValveRange()

        Dim JctIndex As Integer
        Dim I As Integer
        Dim ValveOpeningExceeded As Single
        Dim Pipes(1) As Integer
        Dim Values(1) As Double

        For I = 1 To MaxJctIndex
            ' Junctions are visited in row order through JctIndexFromRow, so messages appear in
            ' that order.
            JctIndex = JctIndexFromRow(I)
            With JctObj(JctIndex)
                If .JctType <> ComponentType.ID.ControlValve Then
                    Continue For
                End If

                ' This is reset for each valve, so one valve's failure does not flag the next.
                Dim valveWithinFlowRange As Boolean = True
                Dim ValveTimeZeroString As String

                'This condition should never exist in a steady state run.
                'Skip this valve before checking the analysis type so that if the user changes the analysis type from dynamic to steady, no
                'valve adjust flag appears. Again, this should never happen; however, unvalidated models could produce this condition.
                If .ModelStatus = 2 Or .ModelStatus = 6 Then Continue For

                Dim valveSpecifiedTimeStartIndex As Integer = -1
                Dim valveSpecifiedTimeEndIndex As Integer = -1

                Select Case FORMMDI.AnalysisType
                    Case analysisTypeEnum.analysisTypeSteady
                        'Check the maximum flow value to see if it is within range. Only do this if the valve is not closed by another control valve.

                        If .JctClosedBy = "" Then
                            With .JControlValve
                                Pipes(1) = JctIndex
                                'GetValveSumOutputVars() accounts for golden rules, if any.
                                GetValveSumOutputVars(1, Pipes, Values, ComponentType.ID.ControlValve, "max", 1, False, -1, False)
                                ValveOpeningExceeded = CSng(Values(1))
                                Select Case ValveOpeningExceeded
                                    ' Values at or below the value returned by
                                    ' GetSpecialOutputFlags are not range-checked at all.
                                    Case Is > GetSpecialOutputFlags(0, True)
                                        ' An opening is valid from 0 to 1. A value outside that
                                        ' range is reported as a percentage, so 1.25 becomes 125.
                                        If ValveOpeningExceeded < 0 Or ValveOpeningExceeded > 1 Then
                                            valveWithinFlowRange = False
                                            ValveOpeningExceeded = ValveOpeningExceeded * 100
                                        End If
                                End Select

                            End With
                        End If

                    Case analysisTypeEnum.analysisTypeTransientXTS
                        Pipes(1) = JctIndex
                        'GetValveSumOutputVars() accounts for golden rules, if any.
                        Dim maxValues(1, TransientControl.TotalTimeSteps) As Double
                        GetValveSumOutputVarsTimeRange(1, Pipes, maxValues, ComponentType.ID.ControlValve, "max", 1, False, valveSpecifiedTimeStartIndex, valveSpecifiedTimeEndIndex)
                        Dim specialValveOutputMax As Double
                        Dim specialValveOutputMin As Double
                        Dim specialValveOutputMaxTimeSeconds As String
                        Dim specialValveOutputMinTimeSeconds As String
                        GetMaxMin2D(maxValues, objtypesEnum.objtypeValveSummary, 1, specialValveOutputMax, specialValveOutputMin, specialValveOutputMaxTimeSeconds, specialValveOutputMinTimeSeconds, -1, -1)

                        ' A maximum opening above 1 takes priority over the minimum and is
                        ' reported as a percentage, for example 1.1 becomes 110.
                        If specialValveOutputMax > 1 Then
                            valveWithinFlowRange = False
                            ValveTimeZeroString = specialValveOutputMaxTimeSeconds
                            ValveOpeningExceeded = specialValveOutputMax * 100
                        Else
                            ' A negative minimum is also reported as a percentage.
                            ' It is reported only when it lies above the special flag
                            ' value.
                            If specialValveOutputMin < 0 And specialValveOutputMin > GetSpecialOutputFlags(0, True) Then
                                'The second condition adds a significant number of false error messages.
                                valveWithinFlowRange = False
                                ValveTimeZeroString = specialValveOutputMinTimeSeconds
                                ValveOpeningExceeded = specialValveOutputMin * 100
                            End If
                        End If

                End Select

                If Not valveWithinFlowRange Then
                    Dim useTimeMessage As Boolean = False
                    ' The message parts are, in order: the junction name, the formatted value,
                    ' then the time for transient runs.
                    Dim messageText As New List(Of String) From {.NumberAndName(False, 1, False)}

                    messageText.Add(FormattedNumber(ValveOpeningExceeded, ValveOpeningExceeded, ValveOpeningExceeded, OutputData.Digits))

                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                        useTimeMessage = True
                        messageText.Add(AddParen(ValveTimeZeroString & " seconds", False))
                    End If

                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CtrValveOutsideValidRange,
                                              messageText,
                                              JctObj(JctIndex).Number,
                                              useTimeMessage)

                End If

            End With
        Next I

    End Sub

End Module
