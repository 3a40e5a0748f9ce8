' Collects post-solve results and feeds linked heat exchanger data into the solver. GetGSCGoals
' turns each applied GSC goal into string values, filed under fixed parameter keys and indexed by
' GoalID, for comparison export. UpdateThermalLinkHex copies flow, inlet temperature, specific
' heat and, in estimated-U mode, a Reynolds-scaled convection coefficient from a slave heat
' exchanger's two pipes into the master exchanger's second-stream fields. CheckGSCResults and
' CheckTemperatureLimits read solver output arrays and post messages through MessageManager, so
' they only make sense after those arrays are filled. The remaining routines refresh pump and
' compressor data or print debug values, all working on the shared JctObj, PipeObj and GSCManager
' state.
#Region "Imports"

Imports System.Math
Imports CodeBase.SOLVMOD2
Imports CodeBase.CompareTools

#End Region

Partial Module SolveMod

#Region "Compare Export"
    ''' <summary>
    ''' Returns an empty dictionary when GSC is not in use or no goals are applied, and Nothing when
    ''' an exception occurs, so callers must tell these two cases apart. ExportLog gets at least one
    ''' line on every path.
    ''' </summary>
    Public Function GetGSCGoals(ByRef ExportLog As List(Of String)) As Dictionary(Of String, CompareTools.Compare_Export.Model.Parameter)
        ExportLog.Add("Starting GSC Goal Export.")
        Dim goalDict As New Dictionary(Of String, CompareTools.Compare_Export.Model.Parameter)
        Try
            If (FORMMDI.gscAccess <> GlobalDeclarations.gscAccessEnum.gscAccessUse) Then
                ExportLog.Add("GSC access disabled; no export performed.")
                Return goalDict
            End If

            ' OrElse short-circuits, so NumAppliedGoals is never called on a Nothing manager.
            If (GSCManager Is Nothing OrElse GSCManager.NumAppliedGoals(False) <= 0) Then
                ExportLog.Add("No applied GSC goals found.")
                Return goalDict
            End If

            ' Differential takes precedence over object type. Otherwise a non-negative ObjectType
            ' is labelled a point goal and a negative one a group goal, e.g. isDiff False with
            ' objType -2 gives "Group".
            Dim GoalTypeString As Func(Of Boolean, Integer, String) = Function(ByVal isDiff As Boolean, ByVal objType As Integer)
                                                                          If (isDiff) Then
                                                                              Return LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Differential")
                                                                          ElseIf (objType >= 0) Then
                                                                              Return LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Point")
                                                                          Else
                                                                              Return LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Group")
                                                                          End If
                                                                      End Function
            ' Location code 1 maps to Inlet and 2 to Outlet. Any other code, including 0, falls
            ' back to the text from GetSpecialOutputText for flag 3.
            Dim LocString As Func(Of Integer, String) = Function(ByVal loc As Integer)
                                                            If (loc = 1) Then
                                                                Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet")
                                                            ElseIf (loc = 2) Then
                                                                Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet")
                                                            Else
                                                                Return GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                                            End If
                                                        End Function
            ' Every column is registered as ValueTypeEnum.String, even where valueType says
            ' "Double", because the numbers are stored already formatted. Each assignment after a
            ' call indexes goalDict(sKeyValue) directly, so it relies on this call having created
            ' that key.
            Dim addStringGoalParam =
                Sub(ByVal keyValue As String, ByVal goalID As Integer, ByVal descString As String, ByVal valueType As String, ByVal UOMString As String)
                    compareUtils.AddToUnitsGoals(goalDict, keyValue, ValueTypeEnum.String, goalID, descString, valueType, UOMString)
                End Sub

            ' Goals are numbered from 1. Non-applied goals are skipped, so the GoalIDs present in
            ' each column's Data can have gaps.
            For gCntr As Integer = 1 To GSCManager.NumGoals
                Dim gObj As GSCGoal = GSCManager.GoalObj(gCntr)
                If (gObj.Apply = False) Then Continue For

                Dim iGoalID As Integer = gObj.GoalID

                Dim objectTypeString As String
                ' For group goals (ObjectType -2) the goal text is looked up with
                ' GroupMaxMinJctType in place of ObjectType.
                If (gObj.ObjectType = -2) Then 'Groups
                    objectTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetGSCGoalText(gObj.GroupMaxMinJctType, gObj.ParameterType))
                Else
                    objectTypeString = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetGSCGoalText(gObj.ObjectType, gObj.ParameterType))
                End If
                Dim sGoalTypeString As String = GoalTypeString(gObj.Differential, gObj.ObjectType)
                ' The unit type depends on object type, parameter and differential flag, and is
                ' shown in the goal's own units. One string serves both the user-value and
                ' actual-value columns.
                Dim UOMString As String = GetCustomDisplayUnit(GetGSCGoalUnitType(gObj.ObjectType, gObj.ParameterType, gObj.Differential), gObj.GoalValueUnits)

                Dim gVal As Double = gObj.GoalValue
                Dim gActVal As Double = gObj.GoalActualUser
                Dim GValString As String = FormattedNumber(gVal, gVal, gVal)
                Dim GActValSTRING As String = FormattedNumber(gActVal, gActVal, gActVal)

                Dim sGoalLoc1 As String = LocString(gObj.Object1Location)
                ' Computed for every goal but stored only for differential goals. Non-differential
                ' goals get the flag-3 special output text here.
                Dim sGoalLoc2 As String = If(Not gObj.Differential, GetSpecialOutputText(GetSpecialOutputFlags(3, False)), LocString(gObj.Object2Location))

                Dim sKeyValue As String
                'GSC Goal (User Value)
                sKeyValue = "gsc_goal_user_value"
                addStringGoalParam(sKeyValue, iGoalID, "GSC Goal (User Value)", "Double", UOMString)
                goalDict(sKeyValue).Data(iGoalID) = GValString
                'GSC Goal (Actual Value)
                sKeyValue = "gsc_goal_actual_value"
                addStringGoalParam(sKeyValue, iGoalID, "GSC Goal (Actual Value)", "Double", UOMString)
                goalDict(sKeyValue).Data(iGoalID) = GActValSTRING
                'GSC Goal Type
                sKeyValue = "gsc_goal_type"
                addStringGoalParam(sKeyValue, iGoalID, "GSC Goal Type", "String", "None")
                goalDict(sKeyValue).Data(iGoalID) = sGoalTypeString
                'GSC Goal Object #1 Location
                sKeyValue = "gsc_goal_obj1_location"
                addStringGoalParam(sKeyValue, iGoalID, "GSC Goal Object #1 Location", "String", "None")
                goalDict(sKeyValue).Data(iGoalID) = sGoalLoc1

                ' Only differential goals add the object #2 location and pair columns. The pair
                ' joins the two tags around the U+21C4 two-way arrow character, e.g. tags J1 and
                ' J5 give "J1 ⇄ J5".
                If (gObj.Differential) Then
                    'GSC Goal Object #2 Location
                    sKeyValue = "gsc_goal_obj2_location"
                    addStringGoalParam(sKeyValue, iGoalID, "GSC Goal Object #2 Location", "String", "None")
                    goalDict(sKeyValue).Data(iGoalID) = sGoalLoc2
                    'GSC Goal Pair
                    sKeyValue = "gsc_goal_pair"
                    addStringGoalParam(sKeyValue, iGoalID, "GSC Goal Pair", "String", "None")
                    goalDict(sKeyValue).Data(iGoalID) = gObj.Object1Tag & " " & ChrW(8644) & " " & gObj.Object2Tag
                End If

                ' A positive MaxMinObjIndex means the group goal has an object to report. A
                ' nonzero GroupMaxMinJctType means that index refers to JctObj; zero means it
                ' refers to PipeObj.
                If (gObj.ObjectType = -2 AndAlso gObj.MaxMinObjIndex > 0) Then
                    'GSC Group Goals Object Used
                    sKeyValue = "gsc_goal_group_used"
                    addStringGoalParam(sKeyValue, iGoalID, "GSC Group Goal – Object Used", "String", "None")

                    Dim sGoalGroupObj As String =
                        If(gObj.GroupMaxMinJctType <> 0,
                            JctObj(gObj.MaxMinObjIndex).NumberAndName(True, 2),
                            PipeObj(gObj.MaxMinObjIndex).NumberAndName(True, 2))
                    goalDict(sKeyValue).Data(iGoalID) = sGoalGroupObj
                End If
            Next

            ExportLog.Add("GSC Goal Export complete.")
            Return goalDict

        Catch ex As Exception
            ' On failure the message and stack trace are logged and Nothing is returned,
            ' discarding any goals gathered before the exception.
            ExportLog.Add("GSC Goal Export Failed: " & ex.Message)
            ExportLog.Add(ex.StackTrace)
            Return Nothing
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Needs at least two heat exchangers, because a thermal link pairs a master with a slave. With
    ''' JctIndex &gt; 0 only that junction is processed, and only if it is a heat exchanger;
    ''' otherwise every heat exchanger is processed through its ParentJctIndex. The slave's
    ''' PipeIndex(1) and PipeIndex(2) pipes supply the values written into the master's
    ''' second-stream fields.
    ''' </summary>
    Friend Sub UpdateThermalLinkHex(Optional ByRef JctIndex As Integer = 0)
        If (ComponentData.NumberOfComponentTypes(JctType.HeatExch) <= 1) Then Return
        If (JctIndex > 0) Then
            If (JctObj(JctIndex).JctType <> JctType.HeatExch) Then Return
        End If

        'JctIndex is Master and PipeIndex1 is Slave
        Dim MasterIndex, Hot1Index, Hot2Index As Integer
        Dim MasterInletFraction, SlaveInletFraction As Integer
        Dim StartIndex, StopIndex As Integer
        Dim MasterArray() As Integer
        Dim Ti, Pi As Double 'Slave inlet conditions as function of Master's location (inlet or outlet of slave pipe)
        Dim ReMaster, Re1, Re2 As Single
        Dim bh, ConvectCoeff, ReRatioExp As Single
        Dim Ti1, Ti2, Pi1, Pi2 As Double
        If (JctIndex > 0) Then
            StartIndex = 1
            StopIndex = StartIndex
            ' Sized to StopIndex + 1 so slot 0 stays unused, matching the 1-based loop below.
            ReDim MasterArray(StopIndex)
            MasterArray(1) = JctIndex
        Else
            StartIndex = 1
            StopIndex = ComponentData.NumberOfComponentTypes(JctType.HeatExch)
            ReDim MasterArray(StopIndex)
            For JctIHold = 1 To ComponentData.NumberOfComponentTypes(JctType.HeatExch)
                ' JctHeatExch is indexed by exchanger ordinal; ParentJctIndex maps each entry back
                ' to its junction index in JctObj.
                MasterArray(JctIHold) = JctHeatExch(JctIHold).JHeatExch.ParentJctIndex
            Next
        End If
        'First, select the master hex
        For cntr As Integer = StartIndex To StopIndex
            MasterIndex = MasterArray(cntr)
            With JctObj(MasterIndex).JHeatExch
                ' Masters with no link number, or with a nonzero SpecialCondition, are left
                ' untouched.
                If (.LinkThermalToHexNumber > 0 And JctObj(MasterIndex).SpecialCondition = 0) Then
                    ' The slave index is resolved from its tag number only when no index is
                    ' cached. Once positive it is reused on later calls without another lookup.
                    If (.LinkThermalToHexIndex <= 0) Then .LinkThermalToHexIndex = JctIndexFromTag(.LinkThermalToHexNumber)
                    If (.LinkThermalToHexIndex > 0 And JctObj(.LinkThermalToHexIndex).SpecialCondition = 0) Then 'slave hex
                        Hot1Index = JctObj(.LinkThermalToHexIndex).PipeIndex(1)
                        Hot2Index = JctObj(.LinkThermalToHexIndex).PipeIndex(2)
                        ' FindPipeEndpoint gives the end of each pipe that touches the slave
                        ' junction. That value selects the end in the per-end output arrays read
                        ' below.
                        MasterInletFraction = FindPipeEndpoint(Hot1Index, .LinkThermalToHexIndex)
                        SlaveInletFraction = FindPipeEndpoint(Hot2Index, .LinkThermalToHexIndex)
                        'Calculations are a function of "Link Thermal to Hex Inlet" or "Link Thermal to Hex Outlet" indicating which end of the slave hex (connected hot legs) is receiving the thermal link from the master hex.
                        .SecondFlowRateSolver = PipeObj(Hot1Index).OutputFlowPipe   'Set the flow
                        .SecondInletTempSolver = PipeObj(Hot1Index).OutputTemperatureStag(MasterInletFraction) 'Set the temperature - can use total temp since actual velocity will be 0 at heat exchanger node for incompressible flows
                        Ti1 = PipeObj(Hot1Index).OutputTemperatureStatic(MasterInletFraction)
                        Ti2 = PipeObj(Hot2Index).OutputTemperatureStatic(SlaveInletFraction)
                        Ti = CommonNumbers.Avg_D(Ti1, Ti2)
                        Pi1 = PipeObj(Hot1Index).OutputPressureStatic(MasterInletFraction)
                        Pi2 = PipeObj(Hot2Index).OutputPressureStatic(SlaveInletFraction)
                        Pi = CommonNumbers.Avg_D(Pi1, Pi2)
                        ' Specific heat is the mean of the two pipes' values at their own end
                        ' conditions, and HexCSecond is flow times that mean. For example, flow 2
                        ' with cp values 4.0 and 4.2 gives cp 4.1 and HexCSecond 8.2.
                        .SecondSpecificHeatSolver = (CP_Arrow(Hot1Index, Ti1, Pi1) + CP_Arrow(Hot2Index, Ti2, Pi2)) / 2    'Set specific heat at slave inlet conditions
                        .HexCSecond = (.SecondFlowRateSolver * .SecondSpecificHeatSolver)
                        .HexInletTemp = .SecondInletTempSolver  'Set the inlet temp
                    End If
                    'If modeling by Re correlation, adjust U coefficient, set hex inlet temp and hex cSecond.
                    If (.OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated AndAlso .LinkThermalToHexIndex > 0 AndAlso JctObj(.LinkThermalToHexIndex).SpecialCondition = 0) Then 'Estimated U calculation mode
                        With JctObj(.LinkThermalToHexIndex).JHeatExch
                            bh = .ConvectionCoeff_RefSolver
                            ReMaster = .ReynoldsNumber_Ref
                            ReRatioExp = .ReynoldsRatioExponent
                        End With
                        Re1 = Re_Arrow(Hot1Index, .SecondFlowRateSolver, Ti1, Pi1)
                        Re2 = Re_Arrow(Hot2Index, .SecondFlowRateSolver, Ti2, Pi2)
                        ' ConvectCoeff here holds the mean Reynolds number of the two slave pipes,
                        ' not a coefficient.
                        ConvectCoeff = (Re1 + Re2) / 2
                        ' Scales the slave's reference coefficient by the Reynolds ratio raised to
                        ' the exponent. For example, bh 100, mean Re 20000, ReMaster 10000 and
                        ' exponent 0.8 give 100 × 2^0.8 ≈ 174.1.
                        .SecondConvectionCoeffSolver = bh * (ConvectCoeff / ReMaster) ^ ReRatioExp  'Set the convection coefficient used in the heat transfer calculations
                    End If
                End If
            End With
        Next
    End Sub

    Private Function AssignMultiFluidIndices(Optional ByRef ShowFormIterateMessages As Boolean = False) As Boolean
        Dim ErrorCount As Integer
        Dim MessageText(1) As String
        Dim f As General_Info_Form = New General_Info_Form()
        AssignMultiFluidIndices = True
        ErrorCount = 0
nexthmm:
    End Function

    Private Sub UpdatePumpData(ByRef ForceUpdate As Boolean)
        ' Visits each pump record from 1 to the pump count and passes ForceUpdate through to
        ' InitializeSolverVariables.
        For PumpI = 1 To ComponentData.NumberOfComponentTypes(JctType.Pump)
            With JctPump(PumpI).JPump   'these jct pump records match index by PumpType
                .InitializeSolverVariables(ForceUpdate)
            End With
        Next
    End Sub

    ''' <summary>
    ''' JctIndex 0 means scan junctions 1 to MaxJctIndex; any other value checks only that junction.
    ''' </summary>
    Private Sub UpdateCompressorBEP(Optional ByVal JctIndex As Integer = 0)
        Dim Num1, Num2 As Integer
        If (JctIndex = 0) Then
            Num1 = 1
            Num2 = MaxJctIndex
        Else
            Num1 = JctIndex
            Num2 = JctIndex
        End If
        For i = Num1 To Num2
            If (JctObj(i).JctType = JctType.Pump) Then
                With JctObj(i).JPump
                    If (.PumpType = PumpTypeEnum.PumpTypeCurve And .PowerType = 1) Then 'Compressor calculated BHP and BEP Efficiency before soling energy equations
                        ' Uses the static density at end 2 of the junction's first connected pipe.
                        .UpdateBEP(.CurrentConfig, 0.0#, PipeObj(JctObj(i).PipeIndex(1)).OutputRhoStatic(2), 100.0#)
                    End If
                End With
            End If
        Next
    End Sub

    Private Sub CheckGSCResults()
        Try
            If (FORMMDI.gscAccess <> GlobalDeclarations.gscAccessEnum.gscAccessUse) Then Return
            Dim ResultsString As String
            ' The warning flag is cleared first and set again only if some applied goal fails
            ' CheckGoalResult. If an exception occurs after the reset, the flag stays False and
            ' the exception is only logged.
            FORMOutput.GSCWarning = False
            Dim GoalToleranceNotMet As Boolean = False
            For i = 1 To GSCManager.NumGoals
                With GSCManager.GoalObj(i)
                    If (.Apply) Then
                        If (.CheckGoalResult(ResultsString) = False) Then
                            If (GoalToleranceNotMet = False) Then GoalToleranceNotMet = True
                        End If
                    End If
                End With
            Next
            If (GoalToleranceNotMet) Then
                FORMOutput.GSCWarning = True
                ' One message is posted no matter how many goals miss their tolerance.
                MessageManager.addMessage(MessageMgr.messageTypeEnum.RecSolutionTolerancesOrGSCParamsBeAdjusted, New List(Of String) From {"F2"})
            End If
        Catch ex As Exception
            WriteLog(ex)
        End Try
    End Sub

    Private Sub DbgPrintOutput()
        ' Prints only when EXE_Mode is False. It reads fixed junction and pipe indices, so those
        ' entries must exist in JctObj and PipeObj.
        If (EXE_Mode = False) Then
            Dim IndexX As Integer
            Debug.Print("Jct 699")
            Debug.Print("Po=" & JctObj(70).OutputPressureStag)
            IndexX = 82
            With PipeObj(IndexX)
                Debug.Print("Pipe " & .Number)
                Debug.Print("Po In=" & .OutputPressureStag(1))
                Debug.Print("Po Out=" & .OutputPressureStag(2))
                Debug.Print("Flow=" & .OutputFlowPipe)
            End With

            IndexX = 18
            With PipeObj(IndexX)
                Debug.Print("Pipe " & .Number)
                Debug.Print("Po In=" & .OutputPressureStag(1))
                Debug.Print("Po Out=" & .OutputPressureStag(2))
                Debug.Print("Flow=" & .OutputFlowPipe)
            End With

            IndexX = 23
            With PipeObj(IndexX)
                Debug.Print("Pipe " & .Number)
                Debug.Print("Po In=" & .OutputPressureStag(1))
                Debug.Print("Po Out=" & .OutputPressureStag(2))
                Debug.Print("Flow=" & .OutputFlowPipe)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Prints legs with LegType below 8 whose absolute flow is at most FlowVal. With the default 0
    ''' only zero-flow legs appear; with FlowVal 1.0, legs at -0.5 and 2.0 print only the first.
    ''' </summary>
    Friend Sub DbgPrintOpenLegsWithSmallFlow(Optional ByRef FlowVal As Single = 0.0)
        'flow val is any flow less than or equal g/min, say 1.0
        For index = 1 To NumSolverLegObjs    'total gaussian elimination junctions and openlegs
            If (SolverLegObj(index).LegType < 8) Then
                If (Math.Abs(SolverLegObj(index).FlowLeg) <= FlowVal) Then
                    Debug.Print("Leg " & ToSTR(index) & " flow = " & ToSTR(SolverLegObj(index).FlowLeg))
                End If
            End If
        Next
    End Sub

    Private Sub TankBalanceCalc(ByRef JctIndex As Integer, ByRef VolFlowIn As Single, ByRef LevelChange As Single, ByRef SpecialConditionChange As Boolean, Optional ByRef AllowSpecialConditionChange As Boolean = True)
    End Sub

    ''' <summary>
    ''' Returns False when there is no output, even if NEQNS is 0. Otherwise a model with no
    ''' equations (NEQNS = 0) counts as single-path.
    ''' </summary>
    Friend Function ModelIsSinglePath() As Boolean
        If (Not ComponentData.OutputData.IsThereOutput) Then Return False
        If (NEQNS = 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub UpdateSprayJcts()
        UpdateSprayJcts_Arrow()
    End Sub
    Private Sub CheckTemperatureLimits()
        Dim MaxExceeded, MinExceeded As Boolean
        Dim PipesAtMaxMessageText, PipesAtMinMessageText As List(Of String)
        PipesAtMaxMessageText = New List(Of String)
        PipesAtMinMessageText = New List(Of String)
        If (Not IsHeatTransferModeled()) Then Return
        ' Below -9999 is treated as "no limit". The check is skipped only when both limits are
        ' that low.
        If (ComponentData.SolutionData.MaxTemperatureLimit < -9999.0 And ComponentData.SolutionData.MinTemperatureLimit < -9999.0) Then Return
        For idx = 1 To MaxPipeIndex
            MaxExceeded = False
            MinExceeded = False
            With PipeObj(idx)
                'If all nodes computed, must check the total temperature
                If (PipeObj(idx).SolutionStatus = Pipe_Cls.solutionStatusEnum.allNodesComputed) Then
                    'check total temperature
                Else
                    Dim Frac1, Frac2 As Integer
                    Frac1 = 1
                    Frac2 = 2
                    ' Selects which ends are checked: status 10 leaves only end 2 (Frac1 = Frac2 =
                    ' 2), status 9 leaves only end 1, and any other status checks both ends.
                    If (PipeObj(idx).SolutionStatus = 10) Then       'Needs achorage on inlet face, only solve for outlet
                        Frac1 = 2
                    ElseIf (PipeObj(idx).SolutionStatus = 9) Then   'Needs anchorage on the outlet face, only solve for inlet
                        Frac2 = 1
                    End If
                    Dim LimitsResults As Boolean
                    For frac = Frac1 To Frac2
                        ' NearRealNumbers makes a value within tolerance of a limit count as
                        ' reaching it, so "at or above" and "at or below" both trigger. Pipe
                        ' temperature and static temperature are checked separately, and either
                        ' can flag the pipe.
                        LimitsResults = CommonNumbers.NearRealNumbers(.OutputPipeTemperature(frac), MaxTemperatureLimit)
                        If (LimitsResults Or .OutputPipeTemperature(frac) > MaxTemperatureLimit) Then MaxExceeded = True
                        LimitsResults = CommonNumbers.NearRealNumbers(.OutputPipeTemperature(frac), MinTemperatureLimit)
                        If (LimitsResults Or .OutputPipeTemperature(frac) < MinTemperatureLimit) Then MinExceeded = True
                        'If Thermal Energy Balance was not applied at the pipe frac (static temp not solved)
                        If (.OutputTemperatureStatic(frac) = 0.0#) Then             'Thermal balance was not enforced on this end, calculate static temp based on pipe's physical properites
                            .OutputTemperatureStatic(frac) = TemperatureStaticInPipe(idx, frac)
                        End If
                        LimitsResults = CommonNumbers.NearRealNumbers(.OutputTemperatureStatic(frac), MaxTemperatureLimit)
                        If (LimitsResults Or .OutputTemperatureStatic(frac) > MaxTemperatureLimit) Then MaxExceeded = True
                        LimitsResults = CommonNumbers.NearRealNumbers(.OutputTemperatureStatic(frac), MinTemperatureLimit)
                        If (LimitsResults Or .OutputTemperatureStatic(frac) < MinTemperatureLimit) Then MinExceeded = True
                    Next
                    If (MaxExceeded) Then
                        ' Each pipe is added at most once per list, however many ends or
                        ' temperature kinds exceed the limit.
                        PipesAtMaxMessageText.Add(CStr(.Number))
                    End If
                    If (MinExceeded) Then
                        PipesAtMinMessageText.Add(CStr(.Number))
                    End If
                End If
            End With
        Next
        If (PipesAtMaxMessageText.Count > 0) Then
            ' Sorts numerically through CInt rather than as text, so 12 and 3 become "P3, P12".
            ' The whole list is then joined into a single message argument.
            PipesAtMaxMessageText.Sort(Function(p1, p2) CInt(p1).CompareTo(CInt(p2)))
            For ii = 0 To PipesAtMaxMessageText.Count - 1
                PipesAtMaxMessageText(ii) = "P" & PipesAtMaxMessageText(ii)
            Next
            Dim temp As New List(Of String) From {String.Join(", ", PipesAtMaxMessageText)}
            MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeTempAtOrAboveUserMaxTemp, temp)
        End If
        If (PipesAtMinMessageText.Count > 0) Then
            ' Same numeric sort, "P" prefix and single joined argument as the maximum list, posted
            ' under the minimum-temperature message type.
            PipesAtMinMessageText.Sort(Function(p1, p2) CInt(p1).CompareTo(CInt(p2)))
            For ii = 0 To PipesAtMinMessageText.Count - 1
                PipesAtMinMessageText(ii) = "P" & PipesAtMinMessageText(ii)
            Next
            Dim temp As New List(Of String) From {String.Join(", ", PipesAtMinMessageText)}
            MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeTempAtOrBeloweUserMinTemp, temp)
        End If
    End Sub

End Module
