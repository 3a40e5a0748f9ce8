Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors.ViewInfo
Imports System.Math
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports CodeBase.Output_Mod
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports CodeBase.MathUtility
Imports System.Xml.Serialization
Imports MatLibArrow11

Partial Module SolveMod

    'For multiscenario output

    Private Sub DispDesignAlerts()
        'Display design alerts

        FORMOutput.LST_GeneralOutput.Visible = True
        FORMOutput.TREE_DesignAlerts.Visible = True
        Dim Msg As String
        If OutputData.MultiScenDisplay = 1 Then
            Dim ScenCount As Integer
            ' The scenario arrays are used from index 1 through MSOutputNumScenarios.
            For ScenCount = 1 To MSOutputNumScenarios
                Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
                Msg = "========== " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Scenario").ToUpper & ": " & ScenarioMgr.Scenario(MSOutputScenarioIndex(ScenCount)).FullPath & " =========="
                ' ParentNode stays Nothing, so each scenario header is a root node.
                Dim ScenarioParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = FORMOutput.TREE_DesignAlerts.AppendNode(New Object() {Msg}, ParentNode)

                If MSOutputMsgManager(ScenCount).NumDesignAlerts > 0 Then
                    MSOutputMsgManager(ScenCount).displayMsgs(FORMOutput.TREE_DesignAlerts, ScenarioParentNode, ScenarioMgr.Scenario(MSOutputScenarioIndex(ScenCount)).FullPath, True)
                Else
                    Dim msgText As String = "No Design Alerts Exist"
                    ' With no alert sets defined, the text says none are defined rather than that
                    ' none were triggered.
                    If DesignAlertMgr.NumDesignAlertSets = 0 Then
                        msgText = "No Design Alerts Defined"
                    End If
                    FORMOutput.TREE_DesignAlerts.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, msgText)}, ScenarioParentNode)
                    ' Tree expansion happens only in the branch with no alerts.
                    FORMOutput.TREE_DesignAlerts.ExpandAll()
                End If

                ' A blank root node separates consecutive scenarios.
                FORMOutput.TREE_DesignAlerts.AppendNode(New Object() {""}, ParentNode)
            Next
        Else
            FORMOutput.loadDesingAlertMessages()
        End If

    End Sub

    Private Sub CheckTankPipeElev()
    End Sub

    Private Sub DispGenFlow()

        ' Totals are shown only for steady runs.
        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then
            Exit Sub
        End If

        Dim i As Integer
        Dim F As Single
        Dim FlowUnit As String
        i = 1

        '----------------------------
        '   TOTAL FLOW INTO SYSTEM
        '----------------------------
        If IsJctOutputParameterUsed(OutputVariableEnum.outputvariableFLOW_JCT) = True Then
            ' The junction flow output unit is used when that output is enabled. Otherwise the
            ' preferred mass-flow unit is used.
            FlowUnit = GetOutputUnitsForType(objtypesEnum.objtypeJct, OutputVariableEnum.outputvariableFLOW_JCT)    'Use flow unit
            ' A second argument of 1 gives the inflow total and -1 gives the outflow total, as the
            ' labels show.
            F = Convert_from_lbm_s(FlowUnit) * TotalInFlow(ParameterData.FlowType, 1)

            FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Inflow") _
            & "= " & FormattedNumber(F, F, F, OutputData.Digits) _
            & " " & GetCustomDisplayUnit(MeasurementTypeEnum.massflowMeas, FlowUnit.Trim))

            F = Convert_from_lbm_s(FlowUnit) * TotalInFlow(ParameterData.FlowType, -1)

            FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Outflow") _
                & "= " & FormattedNumber(F, F, F, OutputData.Digits) _
                & " " & GetCustomDisplayUnit(MeasurementTypeEnum.massflowMeas, FlowUnit.Trim))
        Else
            FlowUnit = ParameterData.PreferredUnits(MeasurementTypeEnum.massflowMeas)
            F = Convert_from_lbm_s(FlowUnit) * TotalInFlow(ParameterData.FlowType, 1)

            FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Inflow") _
                & "= " & FormattedNumber(F, F, F, OutputData.Digits) _
                & " " & GetCustomDisplayUnit(MeasurementTypeEnum.massflowMeas, FlowUnit.Trim))

            F = Convert_from_lbm_s(FlowUnit) * TotalInFlow(ParameterData.FlowType, -1)

            FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Outflow") _
                & "= " & FormattedNumber(F, F, F, OutputData.Digits) _
                & " " & GetCustomDisplayUnit(MeasurementTypeEnum.massflowMeas, FlowUnit.Trim))

        End If
    End Sub

    Private Sub DispGenCavModel()
        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then
            Exit Sub
        End If

    End Sub

    Public Sub DispGenFlowBal()
        'To display general flow balances (junctions only)
        'Modified to include a specified time range
        Dim i, tstep As Integer
        Dim TimeIndex As Integer

        Dim FlowValue As Single

        Dim SignificantImbalance As Boolean
        Dim TimeValue As Single

        Dim JctInFlow() As Double
        Dim JctTransFlow(,) As Double
        Dim StartTStep, EndTStep, TimeStepInterval As Integer

        Dim FlowUnit As String

        'Flow Unit of Output
        FlowUnit = GetPreferredFlowUnits(ParameterData.FlowType)

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            'For junction
            ReDim JctInFlow(MaxJctIndex)   'Temporary array for junction inflow

            'Populates all JctInFlow() values
            GetJctOutputVars(JctInFlow, OutputVariableEnum.outputvariableFLOW_JCT, "", 0, False, -1, False, 3, True)
            For i = 1 To MaxJctIndex
                ' Entries above the value returned by GetSpecialOutputFlags(0, True) have their
                ' sign reversed. Entries at or below it keep their value, and the test at the flow
                ' check skips them.
                If JctInFlow(i) > GetSpecialOutputFlags(0, True) Then
                    JctInFlow(i) = -JctInFlow(i)
                End If
            Next

            'Single pass for steady-state solution
            StartTStep = 1
            EndTStep = 1
            TimeStepInterval = 1

        Else
            'Transient solution
            ReDim JctTransFlow(MaxJctIndex, TransientControl.TotalTimeSteps) 'Temporary array for junction inflow

            'Populates all JctTransFlow() values
            GetJctOutputVarsTimeRange(JctTransFlow, OutputVariableEnum.outputvariableFLOW_JCT, "", 0, False, -1, -1) 'All-time junction inflow

            For i = 1 To MaxJctIndex
                For TimeIndex = 0 To TransientControl.TotalTimeSteps
                    ' The array spans time indices 0 to TotalTimeSteps inclusive. Every stored
                    ' step is sign-adjusted, even those the report loop skips.
                    If JctTransFlow(i, TimeIndex) > GetSpecialOutputFlags(0, True) Then
                        JctTransFlow(i, TimeIndex) = -JctTransFlow(i, TimeIndex)
                    End If
                Next TimeIndex
            Next i

            'Initialize accordingly
            StartTStep = 0

            'User-defined
            EndTStep = TransientControl.TotalTimeSteps
            TimeStepInterval = TransientControl.Frequency

        End If

        ' TimeStepInterval must be positive, because a Step of zero never advances tstep.
        ' Transient runs report steps 0, Frequency, 2*Frequency and so on, up to TotalTimeSteps.
        For tstep = StartTStep To EndTStep Step TimeStepInterval

            For i = 1 To MaxJctIndex
                ' VB Or and And evaluate every operand, so ReliefValveType(i) is read for every
                ' junction. That array must therefore cover all indices up to MaxJctIndex.
                If JctObj(i).JctType = JunctionTypeEnum.JctTypeRoe Or _
                    JctObj(i).JctType = JunctionTypeEnum.DEAD_END Or _
                    JctObj(i).JctType = JunctionTypeEnum.JctTypeDemand Or _
                    (JctObj(i).JctType = JunctionTypeEnum.JctTypeCavity And JctObj(i).NumberOfPipes = 1) Or _
                    (JctObj(i).JctType = JunctionTypeEnum.JctTypeFlowControl And JctObj(i).NumberOfPipes = 1) Or _
                    JctObj(i).JctType = JunctionTypeEnum.PUMP Or _
                    JctObj(i).JctType = JunctionTypeEnum.CONTROL_VALVE Or _
                    JctObj(i).JctType = JunctionTypeEnum.JctTypePressureBreaker Or _
                    (JctObj(i).JctType = JunctionTypeEnum.RELIEF_VALVE And JctObj(i).NumberOfPipes = 1) Or _
                    (JctObj(i).JctType = JunctionTypeEnum.RELIEF_VALVE And ReliefValveType(i) = PrimitiveValveTypeEnum.ValveTypeVacuumBreaker) Or _
                    JctObj(i).JctType = JunctionTypeEnum.JctTypeBackPressureValve Or _
                    (JctObj(i).JctType = JunctionTypeEnum.JctTypeHydrant And JctObj(i).NumberOfPipes = 1) Or _
                    (JctObj(i).JctType = JunctionTypeEnum.JctTypeUserDefined And JctObj(i).NumberOfPipes = 1) Then
                    'Don't print the flow balance if there aren't possibilities
                    'for a mismatch to occur.  This is the case for roe junctions,
                    'dead ends, cavity junctions, some flow control junctions,
                    'centrifugal pump junctions, control valve junctions, pressure
                    'breaker junctions, and relief valve branches not connected
                    'to a pipe.
                    Continue For
                End If

                SignificantImbalance = False
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                    'Default analysis time if not transient case
                    FlowValue = JctInFlow(i)

                Else
                    'Transient analysis time depending on specified timestep desired
                    FlowValue = JctTransFlow(i, tstep)

                End If
                If JctObj(i).JctType = JunctionTypeEnum.JctTypeBoundary Then
                    ' For boundaries with flow units, the specified boundary flow is subtracted.
                    ' Only the difference between solved and specified flow counts as imbalance.
                    If CommonStrings.UnitsExist(JctObj(i).JBranch.BoundaryFlowUnits) Then 'Just solve for a pressure flow condition within the flow imbalance routines with no concern of a TT or BT boundary
                        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Or (JctObj(i).JBranch.TransientExists = False) Then
                            FlowValue = FlowValue - JctObj(i).JBranch.BoundaryFlowSolver
                        Else
                            ' This converts the step index to seconds. Example: step 40 with 0.05
                            ' s steps gives 2 s.
                            TimeValue = tstep * TransientControl.TimeStepSeconds
                            FlowValue = FlowValue - GetControlParameterValue(i, TimeValue, JctObj(i).JBranch.SteadyFlow, JctObj(i).JBranch.BoundaryFlowType)
                        End If
                    End If
                End If

                ' The tolerance tests use the flow before conversion, so AbsFlowTolerance must be
                ' in the same units that Convert_from_lbm_s converts from.
                If FlowValue > GetSpecialOutputFlags(0, True) Then
                    'Determine if mismatch is the result of roundoff error or
                    'something more serious
                    If ComponentData.SolutionData.FlowType = 0 Then
                        'Set tolerance based on absolute flow
                        If Abs(FlowValue) > (10 * AbsFlowTolerance) Then
                            'Mismatch is significant
                            SignificantImbalance = True
                        End If
                    Else
                        'Set tolerance based on flow relative to maximum flow
                        If Abs(FlowValue) > (10 * RelFlowTolerance * MaxFlowIntoJct(i, 1, -1)) Then
                            'Mismatch is significant
                            SignificantImbalance = True
                        End If
                    End If

                    'Convert flow value
                    FlowValue = FlowValue * Convert_from_lbm_s(FlowUnit)

                    If SignificantImbalance Then
                        Dim ExtraInfo As Boolean = False
                        Dim TempArray As New System.Collections.Generic.List(Of String)
                        ' Other flow models add neither the junction name nor the value to the
                        ' message.
                        Select Case ParameterData.FlowType
                            Case FlowModelEnum.FlowModelSingleComponent
                                TempArray.Add(JctObj(i).NumberAndName)
                                TempArray.Add(CommonStrings.ToSTR(FlowValue) & " " & GetCustomDisplayUnit(MeasurementTypeEnum.volflowMeas, FlowUnit.Trim))

                            Case FlowModelEnum.FlowModelFrozen
                                TempArray.Add(JctObj(i).NumberAndName)
                                TempArray.Add(CommonStrings.ToSTR(FlowValue) & " " & GetCustomDisplayUnit(MeasurementTypeEnum.massflowMeas, FlowUnit.Trim))

                        End Select

                        Dim TimeText As String
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            'Get Current time
                            ExtraInfo = True
                            TimeText = FORMOutput.CurrentTimeText(tstep)

                            TempArray.Add(TimeText)
                            If OutputData.TimeFormatIndex = 0 Then 'elapsed time
                                ' The time text is the last entry, after any name and flow
                                ' value.
                                TempArray(TempArray.Count - 1) = TempArray(TempArray.Count - 1) & " " & GetCustomDisplayUnit(measurementtypeenum.TimeMeas, OutputData.TimeFormat)
                            End If
                        End If
                        ' A message is added only for significant imbalances. Small mismatches are
                        ' dropped silently.
                        MessageManager.addMessage(MessageMgr.messageTypeEnum.JctFlowImbalance, TempArray, JctObj(i).Number, False)
                    End If

                End If
            Next i

        Next tstep

    End Sub

    Private Function FlowImbalance(ByRef JctIndex As Integer, ByRef FlowType As Integer, Optional ByRef IncludeInflows As Boolean = True) As Single
        'Tests to see if there is a flow imbalance at the specified junction.
        'If flow imbalance is not significant, value of zero is returned.
        'If significant, net flow is returned.  First positive inflows,negative outflows

        Dim PipeIndex As Integer
        Dim PipeNum As Integer
        Dim JctValveFlow As Single
        Dim AbsFlow As Single
        Dim RelFlow As Single
        Dim Temp_JctValveFlow As Single

        'Base the absolute and relative flow tolerances
        'on values that are applicable for the next
        'iteration, not the current iteration
        If FlowTolLoweredVal > 0 Then
            'Flow tolerance is currently being adjusted
            Temp_JctValveFlow = FlowTolLoweredVal
        Else
            Temp_JctValveFlow = RelFlowTolerance
        End If

        'NOTE: Assume a worst case of sign cancellation when
        'calculating the relative flow tolerance.  That is, just
        'add the magnitudes of all pipe flows into and out of
        'the junction.
        Dim NumPipes As Integer = JctObj(JctIndex).NumberOfPipes
        ' AbsFlow gains one absolute tolerance per pipe carrying nonzero flow. RelFlow adds
        ' tolerance times flow magnitude, with no sign cancellation. Example: a relative tolerance
        ' of 0.001 with pipe flows 10, -6 and -4 gives RelFlow 0.02.
        For PipeNum = 1 To NumPipes
            PipeIndex = JctObj(JctIndex).PipeIndex(PipeNum)
            If ComponentData.SolutionData.FlowType <> FlowModelEnum.FlowModelFrozen Then
                If PipeObj(PipeIndex).OutputFlowPipe <> 0 Then
                    AbsFlow = AbsFlow + AbsFlowTolerance
                End If
            End If
            If ComponentData.SolutionData.FlowType <> FlowModelEnum.FlowModelSingleComponent Then
                RelFlow = RelFlow + Temp_JctValveFlow * Abs(PipeObj(PipeIndex).OutputFlowPipe)
            End If
        Next PipeNum

        'Check to see if there is flow from a valve or roe junction
        JctValveFlow = 0
        Select Case JctObj(JctIndex).JctType
            Case JunctionEnum.JctTypeRoe
                JctValveFlow = JctObj(JctIndex).FlowJct
            Case JunctionEnum.JctTypeSpray
                JctValveFlow = JctObj(JctIndex).FlowJct
            Case JunctionEnum.JctTypePump
                JctValveFlow = JctObj(JctIndex).FlowJct
            Case JunctionEnum.JctTypeBackPressureValve
                JctValveFlow = JctObj(JctIndex).FlowJct
            Case JunctionEnum.JctTypePressureBreaker
                Dim DeltaP As Single = P_Exit(JctIndex) - JctObj(JctIndex).OutputPressureStag
                ' VB And does not short-circuit, so SprayJctIsOpen runs even when RSpray is zero.
                ' The RSpray guard still prevents the division, because Sqrt only runs inside the
                ' If. Example: DeltaP 400 with RSpray 4 gives 10; DeltaP -400 gives -10.
                If SprayJctIsOpen(JctIndex) And (JctObj(JctIndex).JSpray.RSpray <> 0) And (JctObj(JctIndex).JctEqnNumber > 0) Then
                    JctValveFlow = Sign(DeltaP) * Sqrt(Abs(DeltaP) / JctObj(JctIndex).JSpray.RSpray)
                End If
            Case JunctionEnum.JctTypeReliefValve
                'Only if Relief valve is a Flow switch where it can be open or close based on Downstream pressure
                If JctObj(JctIndex).JReliefValve.ValveType = PrimitiveValveTypeEnum.ValveTypeVacuumBreaker Then
                    If (ReliefValveJctIsOpen(JctIndex)) And (JctObj(JctIndex).JReliefValve.RSpray <> 0) And (JctObj(JctIndex).JctEqnNumber > 0) Then
                        ' The vacuum breaker contributes its spray flow with a negative sign.
                        JctValveFlow = -JctObj(JctIndex).JReliefValve.MDotSpray
                    End If
                End If
        End Select

        'Add absolute flow tolerance of valve branch unless only the
        'relative tolerance is used
        If ComponentData.SolutionData.FlowType <> FlowModelEnum.FlowModelFrozen Then
            If JctValveFlow <> 0 Then AbsFlow = AbsFlow + AbsFlowTolerance
        End If

        'Add relative flow tolerance of valve branch unless only the
        'absolute tolerance is used
        If ComponentData.SolutionData.FlowType <> FlowModelEnum.FlowModelSingleComponent Then
            RelFlow = RelFlow + Temp_JctValveFlow * Abs(JctValveFlow)
        End If

        'Adjust absolute and relative flow tolerances based on dynamic
        'flow relaxation
        If FlowRelaxLoweredVal > 0 Then
            'The flow relaxation factor is currently being adjusted
            RelFlow = RelFlow / FlowRelaxLoweredVal
            AbsFlow = AbsFlow / FlowRelaxLoweredVal
        Else
            RelFlow = RelFlow / FlowRelax
            AbsFlow = AbsFlow / FlowRelax
        End If

        ' The test always uses the mass net flow, whatever FlowType asks for. Valve or roe flow is
        ' subtracted so that flow leaving through the junction's own branch is not counted as a
        ' mismatch.
        Dim FlowMismatch As Single = Abs(NetFlowIntoJunction(JctIndex, JunctionFlowTypeEnum.Mass) - JctValveFlow)
        FlowImbalance = 0
        ' Only the test is chosen by the solution flow type. The returned value is the net flow in
        ' the units requested by FlowType.
        Select Case ComponentData.SolutionData.FlowType
            Case 0
                'Absolute flow tolerance
                If FlowMismatch > AbsFlow Then FlowImbalance = NetFlowIntoJunction(JctIndex, FlowType)
            Case 1
                'Relative flow tolerance
                If FlowMismatch > RelFlow Then FlowImbalance = NetFlowIntoJunction(JctIndex, FlowType)
            Case 2
                'Both tolerances must be exceeded
                If FlowMismatch > AbsFlow And FlowMismatch > RelFlow Then FlowImbalance = NetFlowIntoJunction(JctIndex, FlowType)
            Case 3
                'Either tolerance may be exceeded
                If FlowMismatch > AbsFlow Or FlowMismatch > RelFlow Then FlowImbalance = NetFlowIntoJunction(JctIndex, FlowType)
        End Select

        ' When no significant imbalance is found and inflows are excluded, a mass request returns
        ' the valve flow and a volume request returns zero.
        If FlowImbalance = 0 And IncludeInflows = False Then
            Select Case FlowType
                Case JunctionFlowTypeEnum.Volume
                Case JunctionFlowTypeEnum.Mass
                    FlowImbalance = JctValveFlow
            End Select
        End If

    End Function

End Module
