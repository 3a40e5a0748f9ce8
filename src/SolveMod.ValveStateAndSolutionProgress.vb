' Reports valve problems as solver messages, adjusts flow relaxation when iterations stop making
' progress, restores or saves recent junction and pipe output, and checks that every solver leg
' can reach a defined pressure. These routines share module-level state: JctObj, PipeObj,
' SolverLegObj, FlowRelax, RelFlowTolerance and the counter NumIterationsSinceFlowChangeLowered.
' Each call to CheckFlowSolutionProgress counts as one iteration toward the relaxation and
' non-progress limits. ChkSysPress returns False when any leg is left without a pressure. Outside
' batch mode it then opens a dialog that lists the junctions where a pressure must be supplied.
#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
Imports System.Numerics
#End Region

Partial Module SolveMod

#Region "Variables"

#End Region


	''' <summary>
	''' Walks junctions in row order and adds one message per problem junction. Closed-valve
	''' junctions raise a message when closed. Failed control valves raise a failure message that
	''' depends on valve type. Control valves that added pressure raise a message chosen by valve
	''' type and solver failure state. Each message gets a fresh BadList whose first entry is the
	''' junction's number and name.
	''' </summary>
	Private Sub CheckSpecialValveState()
		''' <summary>
		''' Purpose: Loop through flow control jcts and throw error message if any are closed
		''' </summary>

		Dim JctRow, JctIndex, PipeIndex As Integer
		Dim BadList As List(Of String)
		Dim MaxJunctions As Integer = MaxJctIndex

		For JctRow = 1 To MaxJunctions
			' Rows run from 1 to MaxJctIndex and are mapped to junction indexes, so messages
			' follow row order rather than index order.
			JctIndex = JctIndexFromRow(JctRow)
			If JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeClosedValve Then
				' A closed valve that carries the temporary-closed special condition is skipped,
				' so only valves that are closed without that condition produce ChkValveClosed.
				If (JctObj(JctIndex).GetJctState() = jctstatusEnum.jctstatusClosed) And Not (JctObj(JctIndex).SpecialCondition = JunctionCommon.specialconditionEnum.specialconOTempClosedValve) Then
					BadList = New List(Of String)
					BadList.Add(JctObj(JctIndex).NumberAndName(False, 1, True))
					MessageManager.addMessage(MessageMgr.messageTypeEnum.ChkValveClosed, BadList, JctObj(JctIndex).Number, False)
				End If
			ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeControlValve Then
				If JctObj(JctIndex).JControlValve.ValveFailed Then
					Dim aCV = JctObj(JctIndex).JControlValve
					' Only transient runs compare the user's inlet and outlet failure actions with
					' the ones the solver applied. A mismatch adds a separate
					' JctDefaultActionsUsed message before the failure message.
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
						If aCV.UseDefaultFailureAction = False Then
							If aCV.FailureActionInlet <> aCV.FailureActionInletSolver Or aCV.FailureActionOutlet <> aCV.FailureActionOutletSolver Then
								BadList = New List(Of String)
								BadList.Add(JctObj(JctIndex).NumberAndName(False, 1, True))
								MessageManager.addMessage(MessageMgr.messageTypeEnum.JctDefaultActionsUsed, BadList, JctObj(JctIndex).Number, False)
							End If
						End If
					End If
					aCV = Nothing
					Dim sFailTime As String = ""
					Dim bAddFailTime As Boolean = False
					BadList = New List(Of String)
					BadList.Add(JctObj(JctIndex).NumberAndName(False, 1, True))
					Dim FailMsg As MessageMgr.messageTypeEnum
					' Only the three valve types listed here assign FailMsg. In each case the
					' failure message carries only the junction name, plus the failure time in
					' transient runs.
					Select Case JctObj(JctIndex).JControlValve.ValveType
						Case ControlValve.valvetypeEnum.ReducingValve
							FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressure
						Case ControlValve.valvetypeEnum.SustainingValve
							FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressure
						Case ControlValve.valvetypeEnum.FlowControlValve
							FailMsg = MessageMgr.messageTypeEnum.FCVCouldntControlFlow 'flow control valve failed
					End Select
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
						' The stored failure time is snapped to the nearest output time step and
						' formatted as text. bAddFailTime then tells addMessage that the last list
						' entry is a time.
						sFailTime = FORMOutput.CurrentTimeText(Output_Mod.GetNearestTimeStep(JctObj(JctIndex).JControlValve.ValveFailureTime, True), True)
						bAddFailTime = True
						BadList.Add(sFailTime)
					End If
					MessageManager.addMessage(FailMsg, BadList, JctObj(JctIndex).Number, bAddFailTime)

				ElseIf JctObj(JctIndex).JControlValve.ValveAddedPressure Then  'Control valve has added pressure
					' The upstream pipe's output flow decides whether the full-open comparison is
					' computed. The comparison runs only for positive flow in a steady run, so
					' FullOpenDP keeps its 0 initial value otherwise.
					PipeIndex = JctObj(JctIndex).PipeIndex(ConstantsRevMod.pipelegnumEnum.pipelegupstream)
					Dim PipeFlow As Single = PipeObj(PipeIndex).OutputFlowPipe
					Dim FullOpenDP As Double = 0.0#
					Dim CurrentFlow As Double
					Dim FullOpenDPMinusCurrentPD As Double
					Dim EngineeringUnits As String
					If PipeFlow > 0.0# And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
						Dim DP(1) As Double
						Dim abeg(1) As Integer
						abeg(1) = JctIndex
						' Asks for the output value of the single junction placed in abeg(1), in
						' psid, and reads it back from DP(1) into CurrentFlow.
						Call GetValveSumOutputVars(1, abeg, DP, 4, "psid", 1, True, -1, False)
						CurrentFlow = DP(1)
						Dim KCorrectID As Single
						KCorrectID = GetKCorrectForNonnewtonian(JctIndex, JctObj(JctIndex).PipeIndex(1), 0, -1, -1.2201901E+20F, False)
						' FullOpenDP is the valve's pressure drop when fully open at the current
						' pipe flow, using the non-Newtonian correction from the previous line.
						FullOpenDP = JctObj(JctIndex).JControlValve.GetFullOpenDP(PipeFlow, KCorrectID)
						' The difference is taken while both values are still in psid, and only
						' then are all three converted. For example, 12 psid full-open and 5 psid
						' current give 7 psid before conversion to the preferred pressure unit.
						FullOpenDPMinusCurrentPD = FullOpenDP - CurrentFlow
						CurrentFlow = ConvertPressure(CurrentFlow, "psid", ParameterData.PreferredUnits(11), -1)
						FullOpenDP = ConvertPressure(FullOpenDP, "psid", ParameterData.PreferredUnits(11), -1)
						FullOpenDPMinusCurrentPD = ConvertPressure(FullOpenDPMinusCurrentPD, "psid", ParameterData.PreferredUnits(11), -1)
					End If

					Dim sFailTime As String = ""
					Dim bAddFailTime As Boolean = False
					Dim JNumber As Integer = JctObj(JctIndex).Number
					BadList = New List(Of String)
					BadList.Add(JctObj(JctIndex).NumberAndName(False, 1, True))
					Dim FailMsg As MessageMgr.messageTypeEnum
					Select Case JctObj(JctIndex).JControlValve.ValveType
						Case ControlValve.valvetypeEnum.ReducingValve
							' The plain "pressure added" state gets the FullOpenDp variant when
							' FullOpenDP is positive, which only happens on the steady,
							' positive-flow path. That variant appends four more entries in a
							' fixed order: name, difference with units, full-open value and
							' current value.
							Select Case JctObj(JctIndex).JControlValve.SolverFailureState
								Case ControlValve.solverfailurestateEnum.CouldntControlPressurePressureAdded
									FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressurePressureAdded
									If FullOpenDP > 0.0# Then
										FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressurePressureAddedFullOpenDp
										BadList.Add(JctObj(JctIndex).NumberAndName(True, 1, False))
										BadList.Add(CommonNumbers.FormattedNumber(FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, OutputData.Digits) & " " & ParameterData.PreferredUnits(11))
										BadList.Add(CommonNumbers.FormattedNumber(FullOpenDP, FullOpenDP, FullOpenDP, OutputData.Digits))
										BadList.Add(CommonNumbers.FormattedNumber(CurrentFlow, CurrentFlow, CurrentFlow, OutputData.Digits))
									End If
								Case ControlValve.solverfailurestateEnum.CouldntControlPressureReverseFlow
									FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressureReverseFlow
								Case ControlValve.solverfailurestateEnum.CouldntControlPressureReverseFlowPressureAdded
									FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressureReverseFlowPressureAdded
								Case ControlValve.solverfailurestateEnum.CouldntControlPressureFlowChoked
									FailMsg = MessageMgr.messageTypeEnum.PRVCouldntControlPressureFlowChoked
							End Select
						Case ControlValve.valvetypeEnum.SustainingValve
							Select Case JctObj(JctIndex).JControlValve.SolverFailureState
								' Same choice as the reducing-valve branch, but driven by the SCV
								' failure states. The flow-choked state is shared with the
								' reducing valve.
								Case ControlValve.solverfailurestateEnum.SCVCouldntControlPressureAddCase
									FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressurePressureAdded
									If FullOpenDP > 0.0# Then
										FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressurePressureAddedFullOpenDp
										BadList.Add(JctObj(JctIndex).NumberAndName(True, 1, False))
										BadList.Add(CommonNumbers.FormattedNumber(FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, OutputData.Digits) & " " & ParameterData.PreferredUnits(11))
										BadList.Add(CommonNumbers.FormattedNumber(FullOpenDP, FullOpenDP, FullOpenDP, OutputData.Digits))
										BadList.Add(CommonNumbers.FormattedNumber(CurrentFlow, CurrentFlow, CurrentFlow, OutputData.Digits))
									End If
								Case ControlValve.solverfailurestateEnum.SCVCouldntControlPressureReverseFlowCase
									FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressureReverseFlow
								Case ControlValve.solverfailurestateEnum.SCVCouldntControlPressureReverseFlowAddCase
									FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressureReverseFlowPressureAdded
								Case ControlValve.solverfailurestateEnum.CouldntControlPressureFlowChoked
									FailMsg = MessageMgr.messageTypeEnum.PSVCouldntControlPressureFlowChoked
							End Select
						Case ControlValve.valvetypeEnum.FlowControlValve
							' Flow control valves do not look at SolverFailureState. They choose
							' only between the plain message and the FullOpenDp variant.
							FailMsg = MessageMgr.messageTypeEnum.FCVCouldntControlFlowPressureAdded
							If FullOpenDP > 0.0# Then
								FailMsg = MessageMgr.messageTypeEnum.FCVCouldntControlFlowPressureAddedFullOpenDp
								BadList.Add(JctObj(JctIndex).NumberAndName(True, 1, False))
								BadList.Add(CommonNumbers.FormattedNumber(FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, FullOpenDPMinusCurrentPD, OutputData.Digits) & " " & ParameterData.PreferredUnits(11))
								BadList.Add(CommonNumbers.FormattedNumber(FullOpenDP, FullOpenDP, FullOpenDP, OutputData.Digits))
								BadList.Add(CommonNumbers.FormattedNumber(CurrentFlow, CurrentFlow, CurrentFlow, OutputData.Digits))
							End If

					End Select
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
						' In transient runs the failure time is appended after any FullOpenDp
						' entries, so it is always the last list entry.
						sFailTime = FORMOutput.CurrentTimeText(Output_Mod.GetNearestTimeStep(JctObj(JctIndex).JControlValve.ValveFailureTime, True), True)
						bAddFailTime = True
						BadList.Add(sFailTime)
					End If
					MessageManager.addMessage(FailMsg, BadList, JNumber, bAddFailTime)
				End If
			End If
		Next JctRow

	End Sub


	''' <summary>
	''' Called once per iteration with the largest absolute and relative flow changes. It tracks the
	''' lowest changes seen so far. When no new low appears for more than
	''' MaxIterBetweenFlowChangeLowering calls, it either steps automatic relaxation down or flags a
	''' non-progress error.
	''' </summary>
	Private Sub CheckFlowSolutionProgress(ByRef MaxAbsFlowrateChange As Single, ByRef MaxRelFlowrateChange As Single,
									ByRef ShowFormIterateMessages As Boolean)

		Dim vartype As String
		Dim EngineeringUnits As String

		' The counter grows on every call and drops back to 0 only when a change reaches a new low
		' or relaxation is lowered.
		NumIterationsSinceFlowChangeLowered += 1

		' An absolute change is ignored as progress when the tolerance type is relative-only, and
		' a relative change is ignored when it is absolute-only. This keeps an unused measure from
		' resetting the counter.
		If (MaxAbsFlowrateChange < LowestAbsFlowChange) And (SolutionData.FlowType <> SolveInfoClass.FlowToleranceType.RelativeFlowOnly) Then
			NumIterationsSinceFlowChangeLowered = 0
			LowestAbsFlowChange = MaxAbsFlowrateChange
		End If

		If (MaxRelFlowrateChange < LowestRelFlowChange) And (SolutionData.FlowType <> SolveInfoClass.FlowToleranceType.AbsoluteFlowOnly) Then
			NumIterationsSinceFlowChangeLowered = 0
			LowestRelFlowChange = MaxRelFlowrateChange
		End If

		' For example, with MaxIterBetweenFlowChangeLowering = 50, the 51st call without a new
		' low triggers this block. The count starts over when relaxation is lowered.
		If NumIterationsSinceFlowChangeLowered > SolutionData.MaxIterBetweenFlowChangeLowering Then

			' Relaxation is stepped down when automatic relaxation is selected, or when fixed
			' relaxation has auto-relax enabled. Otherwise the Else branch can only raise the
			' non-progress error.
			If (SolutionData.RelaxationType = SolveInfoClass.RelaxationTypeEnum.AutomaticRelaxation) Or (SolutionData.UseAutoRelaxWhenFixed) Then


				'autorelax was being used that is on, try reducing relaxation
				Dim RelaxString As String
				Dim BlankSpace As String

				' Relaxation moves down one rung per trigger: 0.1, 0.05, 0.01, 0.005, 0.001. The
				' extra 0.00001 keeps a value already on a rung from matching it again. For
				' example, 0.5 becomes 0.1, and on the next trigger 0.1 fails the first test and
				' becomes 0.05.
				If (FlowRelax > 0.10001) Then                           'Use a tolerance of 0.00001 for rounding
					FlowRelax = 0.1
					RelaxString = "Flow rate relaxation lowered to 0.1"
					FlowRelaxLoweredVal = FlowRelax
				ElseIf FlowRelax > 0.05001 Then
					FlowRelax = 0.05
					RelaxString = "Flow rate relaxation lowered to 0.05"
					FlowRelaxLoweredVal = FlowRelax
				ElseIf FlowRelax > 0.01001 Then
					FlowRelax = 0.01
					RelaxString = "Flow rate relaxation lowered to 0.01"
					FlowRelaxLoweredVal = FlowRelax
				ElseIf FlowRelax > 0.00501 Then
					FlowRelax = 0.005
					RelaxString = "Flow rate relaxation lowered to 0.005"
					FlowRelaxLoweredVal = FlowRelax
				ElseIf FlowRelax > 0.00101 Then
					FlowRelax = 0.001
					RelaxString = "Flow rate relaxation lowered to 0.001"
					FlowRelaxLoweredVal = FlowRelax
				Else

					' This branch is reached once relaxation is at or below 0.001. RelaxString
					' stays empty here, so the counter is not reset and keeps growing toward
					' SolverNonProgressIterations.
					If IsAutomatedSizingUsedAny() Then
						If OptimizationData.Method = Optimization_Mod.MethodEnum.GAOptimization Or Optimization_Mod.IsGAContinuousTypeMethod() And CurrentOptimizationStatus = 2 Then GAFailed = True
						If (NumIterationsSinceFlowChangeLowered > SolutionData.SolverNonProgressIterations) And (CurrentOptimizationStatus >= 1) Then
							SolverError = SolverErrorEnum.NONPROGRESS_ERROR
							Call SetRelaxationParams(True)
						End If
					End If
				End If

				' Lowering relaxation starts a new waiting period, so the next step down needs
				' another full run of calls without progress.
				If Not String.IsNullOrEmpty(RelaxString) Then NumIterationsSinceFlowChangeLowered = 0

				If ShowFormIterateMessages Then
					If Not String.IsNullOrEmpty(RelaxString) Then
						FORMSolutionProgress.LBL_Relaxation.Text = "Automatic: " & RelaxString
						' DoEvents lets the progress form repaint the new label while the solver
						' loop is still running.
						System.Windows.Forms.Application.DoEvents()
					End If
				End If

				With SolutionData
					If .FlowType <> SolveInfoClass.FlowToleranceType.AbsoluteFlowOnly Then
						' The relative tolerance is capped at one hundredth of the relaxation. For
						' example, FlowRelax 0.05 gives a cap of 0.0005. A tolerance of 0.001
						' exceeds 0.0005 plus 0.00001 and is lowered to 0.0005.
						If RelFlowTolerance > (FlowRelax / 100) + 0.00001 Then 'Use a tolerance of 0.00001 to check for max tolerance error
							RelFlowTolerance = FlowRelax / CommonNumbers.CSingle(100, False, False)
							If ShowFormIterateMessages Then
								RelaxString = "Relative flow tolerance lowered to " & Format(RelFlowTolerance, "0.0#####E+00") & " because relaxation was reduced automatically."
								Solver3.AddMessageToIterateForm(RelaxString)
								FlowTolLoweredVal = RelFlowTolerance
							End If

							' Fifteen spaces indent the second label line under the value on the
							' first line.
							BlankSpace = "".PadLeft(15)
							' The label and units follow the fixed flow type: volumetric uses
							' PreferredUnits(4) and mass uses PreferredUnits(5).
							If ParameterData.FlowType = ParameterDataClass.FlowTypeEnum.FixedVolFlow Then
								vartype = "Vol. Flow Rate: "
								EngineeringUnits = ParameterData.PreferredUnits(4)
							Else
								vartype = "Mass Flow Rate: "
								EngineeringUnits = ParameterData.PreferredUnits(5)
							End If


							'1. How to set up level1 display tolerance based on solution type
							If ShowFormIterateMessages Then
								With FORMSolutionProgress.LBL_Flow
									' The absolute-only case is not listed because the enclosing
									' test already excludes it.
									Select Case SolutionData.FlowType
										Case SolveInfoClass.FlowToleranceType.RelativeFlowOnly
											.Text = vartype & Format((RelFlowTolerance), "0.0#####E+00") & " Relative Change"
											.Text = .Text & vbCrLf & BlankSpace & "Not used" & " (Absolute Change " & EngineeringUnits & ")"
										Case SolveInfoClass.FlowToleranceType.Either
											.Text = vartype & Format((SolutionData.AbsFlow), "0.0#####E+00") & " " & SolutionData.FlowUnits & " Absolute Change"
											.Text = .Text & vbCrLf & BlankSpace & "OR " & Format(RelFlowTolerance, "0.0#####E+00") & " Relative Change"
										Case SolveInfoClass.FlowToleranceType.Both
											.Text = vartype & Format((SolutionData.AbsFlow), "0.0#####E+00") & " " & SolutionData.FlowUnits & " Absolute Change"
											.Text = .Text & vbCrLf & BlankSpace & "AND " & Format(RelFlowTolerance, "0.0#####E+00") & " Relative Change"
									End Select
								End With
							End If
						End If
					End If

				End With

			Else    'autorelax was being used and is off, give not converge message because reducing relaxation won't help

				' Without automatic relaxation there is nothing to lower, so after
				' SolverNonProgressIterations calls without a new low the solver gets
				' NONPROGRESS_ERROR. This happens only when CurrentOptimizationStatus is at least
				' 1.
				If (NumIterationsSinceFlowChangeLowered > SolutionData.SolverNonProgressIterations) And (CurrentOptimizationStatus >= 1) Then
					SolverError = SolverErrorEnum.NONPROGRESS_ERROR
				End If
			End If

		End If

	End Sub


	''' <summary>
	''' Calls the matching Load method on every junction and pipe. It is the counterpart of
	''' SaveRecentOutputToTempVars, which covers the same index ranges. Afterwards it rebuilds each
	''' solver leg's FlowLeg from the restored pipe flows.
	''' </summary>
	Private Sub LoadRecentOutputFromTempVars()
		Dim JctIndex, PipeIndex, LegIndex As Integer

		For JctIndex = 1 To MaxJctIndex
			JctObj(JctIndex).LoadRecentOutputFromTempVars()
		Next JctIndex

		For PipeIndex = 1 To MaxPipeIndex
			PipeObj(PipeIndex).LoadRecentOutputFromTempVars()
		Next PipeIndex

		For LegIndex = 1 To NumSolverLegObjs        'Initialize Flowleg for time vary solution
			SolverLegObj(LegIndex).FlowLeg = 1.0
		Next LegIndex


		' FlowLeg takes the upstream pipe's output flow, with its sign flipped when that pipe's
		' signed index is negative. For example, a signed index of -3 and a flow of 10 give -10.
		For LegIndex = 1 To NumSolverLegObjs        'Initialize Flowleg for time vary solution
			With SolverLegObj(LegIndex)
				.FlowLeg = Math.Sign(.PipeIndexSigned(ConstantsRevMod.pipelegnumEnum.pipelegupstream)) * PipeObj(.PipeIndex(ConstantsRevMod.pipelegnumEnum.pipelegupstream)).OutputFlowPipe
			End With
		Next LegIndex

	End Sub


	''' <summary>
	''' Calls SaveRecentOutputToTempVars on every junction from 1 to MaxJctIndex and every pipe from
	''' 1 to MaxPipeIndex, so LoadRecentOutputFromTempVars can restore the same set.
	''' </summary>
	Private Sub SaveRecentOutputToTempVars()

		Dim JctIndex, PipeIndex As Integer
		For JctIndex = 1 To MaxJctIndex
			JctObj(JctIndex).SaveRecentOutputToTempVars()
		Next JctIndex

		For PipeIndex = 1 To MaxPipeIndex
			PipeObj(PipeIndex).SaveRecentOutputToTempVars()
		Next PipeIndex

	End Sub


	''' <summary>
	''' Marks which solver legs get a defined pressure, first from junctions that set pressure, then
	''' by spreading through connected legs until nothing changes. If legs remain undefined, it
	''' collects the junctions at their ends with a side label, returns False and, outside batch
	''' mode, sets ErrorFlag and shows them in a dialog.
	''' </summary>
	Private Function ChkSysPress(Optional ByRef ShowFormIterateMessages As Boolean = False, Optional ByRef ErrorFlag As Boolean = False,
							Optional ByRef IsSystemCurve As Boolean = False, Optional ByVal IsAfterSpecialJctChange As Boolean = False) As Boolean

		''' Purpose: Make sure each system has a defined pressure

		Dim DefSysPressNotFilled() As Integer
		Dim NumRestartsOnTopOutPipes As Integer
		Dim LegIndex, JctIndex, PipeIndex, LegAtJctIndex, SubIndex1, SubIndex2 As Integer
		Dim PtNot, JunctionNumber, Temp2, UnknownPress As Integer
		Dim MsgString As String
		Dim StatusMessage(), JctCondition As Integer
		' The index into this array is the value stored in StatusMessage for a junction. Entry 0
		' is unused.
		Dim JctCondString(4) As String     'upstream,  downstream, both sides, all sides

		JctCondString(1) = "Upstream"
		JctCondString(2) = "Downstream"
		JctCondString(3) = "Both Sides"
		JctCondString(4) = "All Sides"  'connected to 2 or more pipes to which control valve is connected and the valve can set legs on every one of these connected pipes

		ChkSysPress = True

		' Each entry is 0 (False) while a leg's pressure is unknown and -1 (True) once it is
		' defined. The loops below compare against both False and True.
		ReDim DefSysPressNotFilled(NumSolverLegObjs)
		For JctIndex = 1 To MaxJctIndex
			If JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeControlValve Then
				' A reducing valve defines its downstream leg and a sustaining valve its upstream
				' leg. The pipe's PipeInWhichLeg maps the pipe to that leg.
				If JctIsPRV(JctIndex) Then
					DefSysPressNotFilled(PipeObj(JctObj(JctIndex).PipeIndex(pipelegnumEnum.pipelegdown)).PipeInWhichLeg) = -1
				ElseIf JctIsPSV(JctIndex) Then
					DefSysPressNotFilled(PipeObj(JctObj(JctIndex).PipeIndex(pipelegnumEnum.pipelegupstream)).PipeInWhichLeg) = -1
				End If
			ElseIf Pump_Mod.PumpCtrlState(JctIndex) >= Pump_Mod.PumpCtrlStates.PressureStates Then   'pump is pressure controlling in some way
				If JctObj(JctIndex).JPump.IsControlDischargePressurePump = True Then    'jct is discharge control pump
					' A discharge-controlling pump defines its downstream leg unless it is
					' submerged, in which case it defines the upstream leg.
					If IsSubmergedPump(JctIndex) = False Then
						DefSysPressNotFilled(PipeObj(JctObj(JctIndex).PipeIndex(pipelegnumEnum.pipelegdown)).PipeInWhichLeg) = -1
					Else
						DefSysPressNotFilled(PipeObj(JctObj(JctIndex).PipeIndex(pipelegnumEnum.pipelegupstream)).PipeInWhichLeg) = -1
					End If
				ElseIf JctObj(JctIndex).JPump.IsControlSuctionPressurePump = True Then       'jct is suction control pump
					DefSysPressNotFilled(PipeObj(JctObj(JctIndex).PipeIndex(pipelegnumEnum.pipelegupstream)).PipeInWhichLeg) = -1
				End If
			Else
				' Any other junction that can set leg pressure defines every leg that touches it.
				If JctCanSetLegPressure(0, JctIndex) = True Then
					For SubIndex1 = 1 To JctObj(JctIndex).NumLegsAtJct 'set all legs at jct to -1
						LegIndex = JctObj(JctIndex).LegsAtJct(SubIndex1)
						DefSysPressNotFilled(LegIndex) = -1
					Next SubIndex1
				End If
			End If
		Next JctIndex

		'Find all other legs that are connected to ones found in previous loop - if it is in flow, it already has a
		'defined pressure (since we set legs upstream of control valves to match the SPs, and if not in flow, it
		'can use that pressure

		Temp2 = -1
		' Repeats full passes over the legs until a pass changes nothing. Temp2 is set to -1
		' whenever a leg becomes defined, so a pressure can spread across any number of junctions.
		Do While Temp2 <> 0
			Temp2 = 0
			For LegIndex = 1 To NumSolverLegObjs
				If DefSysPressNotFilled(LegIndex) = False Then        'check legs with unknown pressure
					For SubIndex1 = 1 To 2            'check both ends of the leg
						JctIndex = SolverLegObj(LegIndex).JctIndexAtEndPoint(SubIndex1)
						UnknownPress = False
						' Pressure does not pass through a junction whose own pressure is unknown.
						' That covers control valves other than PDCV that are not inadequate, flow
						' pumps or pumps in flow states, exit-type junctions, and closed
						' back-pressure or constant-setpoint relief valves.
						If JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeControlValve And Not JctIsPDCV(JctIndex) And JctObj(JctIndex).GetJctState() <> jctstatusEnum.jctstatusInadequate Then
							UnknownPress = True     'if connected to SCV or FCV
						ElseIf JctIsFlowPump(JctIndex) Or Pump_Mod.PumpCtrlState(JctIndex) >= Pump_Mod.PumpCtrlStates.FlowStates Then    'we don't know system pressure for flow control pumps threw this section
							UnknownPress = True     'if connected to flow pump
						ElseIf Is_Exit_Type(JctIndex) Then     'we don't know the ambient pressure for the system if jct is connected to jtExitPressure
							UnknownPress = True
						ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeReliefValve Then   'check relief valves 
							Select Case JctObj(JctIndex).JReliefValve.ValveType
								Case ValveType.BackPressureRelief, ValveType.ConstantSetpointRelief
									If ReliefValveJctIsOpen(JctIndex) = False Then
										UnknownPress = True
									End If
							End Select
						End If    'we may not know this pressure

						If UnknownPress = False Then
							'This pressure can be found - set all the legs at this jct to defined
							For SubIndex2 = 1 To JctObj(JctIndex).NumLegsAtJct
								LegAtJctIndex = JctObj(JctIndex).LegsAtJct(SubIndex2)
								' A leg becomes defined through a different leg at the same
								' junction that is already defined, but only if that neighbour's
								' LegType is below 8.
								If LegAtJctIndex <> LegIndex Then
									If DefSysPressNotFilled(LegAtJctIndex) = True Then
										If SolverLegObj(LegAtJctIndex).LegType < 8 Then
											DefSysPressNotFilled(LegIndex) = True
											Temp2 = -1
											Exit For
										End If
									End If
								End If
								' When the junction has a positive topping index on its downstream
								' side, or the leg itself is closed, the leg counts as defined
								' without needing a defined neighbour.
								If GetToppingArrIndex(JctIndex, ConstantsRevMod.pipelegnumEnum.pipelegdown) > 0 Then
									DefSysPressNotFilled(LegIndex) = True
									Temp2 = -1
									Exit For
								End If
								If SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then 'if leg is closed, don't use pressures from other legs connected to this leg
									DefSysPressNotFilled(LegIndex) = True
									Temp2 = -1
									Exit For
								End If
							Next SubIndex2
						End If

						' Once one end has defined the leg, the other end is not checked.
						If DefSysPressNotFilled(LegIndex) = True Then
							Exit For
						End If

					Next SubIndex1
				End If
			Next LegIndex
		Loop

		'Are there any undefined systems

		PtNot = 0
		For LegIndex = 1 To NumSolverLegObjs
			' Legs with LegType of 8 or more are never counted as undefined.
			If DefSysPressNotFilled(LegIndex) = False And SolverLegObj(LegIndex).LegType < 8 Then PtNot = PtNot + 1
		Next LegIndex

		If PtNot > 0 Then

			ChkSysPress = False
			Dim PipeNum() As Integer
			ReDim PipeNum(MaxJctIndex)
			' StatusMessage is indexed by junction and holds the JctCondString index for each
			' listed junction. PipeNum collects junction numbers, with at most one per junction,
			' so MaxJctIndex slots are enough.
			ReDim StatusMessage(MaxJctIndex)
			NumRestartsOnTopOutPipes = 0
			For LegIndex = 1 To NumSolverLegObjs
				If DefSysPressNotFilled(LegIndex) = False Then     'check unconnected legs first
					If SolverLegObj(LegIndex).LegType < 8 Then     'check unconnected legs first
						For SubIndex1 = 1 To 2              'check both ends of the leg
							JunctionNumber = 0
							JctIndex = SolverLegObj(LegIndex).JctIndexAtEndPoint(SubIndex1)
							If SubIndex1 = 1 Then
								PipeIndex = SolverLegObj(LegIndex).PipeIndex(ConstantsRevMod.pipelegnumEnum.pipelegupstream)
							Else
								PipeIndex = SolverLegObj(LegIndex).LastPipeIndex(False)
							End If
							' At the ends of undefined legs, only junctions that could supply a
							' pressure are listed, together with the side where it is missing. A
							' known flow junction that is not a reference pressure uses its
							' Position to choose the side.
							If JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeFlowPressureKnown And JctObj(JctIndex).IsReferencePressure = False Then
								JunctionNumber = -1
								If JctObj(JctIndex).JFlowKnown.Position = 0 Then
									JctCondition = pipelegnumEnum.pipelegdown
								Else
									JctCondition = pipelegnumEnum.pipelegupstream
								End If
							ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeControlValve Then
								' The side depends on whether this pipe is in flow at the
								' junction. Reducing valves and discharge-control pumps are listed
								' only on the in-flow side, sustaining valves and suction-control
								' pumps only on the other side. FCVs, flow pumps and back-pressure
								' relief valves are listed on either side.
								If JctIsPRV(JctIndex) And IsPipeInFlow(JctIndex, PipeIndex) = True Then
									JunctionNumber = -1
									JctCondition = pipelegnumEnum.pipelegupstream
								ElseIf JctIsPSV(JctIndex) And IsPipeInFlow(JctIndex, PipeIndex) = False Then
									JunctionNumber = -1
									JctCondition = pipelegnumEnum.pipelegdown
								ElseIf JctIsFCV(JctIndex) Then
									If IsPipeInFlow(JctIndex, PipeIndex) Then
										JunctionNumber = -1
										JctCondition = pipelegnumEnum.pipelegupstream
									Else
										JunctionNumber = -1
										JctCondition = pipelegnumEnum.pipelegdown
									End If
								End If
							ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypePump Then
								If JctIsFlowPump(JctIndex) Then
									If IsPipeInFlow(JctIndex, PipeIndex) Then
										JunctionNumber = -1
										JctCondition = pipelegnumEnum.pipelegupstream
									Else
										JunctionNumber = -1
										JctCondition = pipelegnumEnum.pipelegdown
									End If
								ElseIf JctIsControlDischargePressurePump(JctIndex) And IsPipeInFlow(JctIndex, PipeIndex) Then
									JunctionNumber = -1
									JctCondition = pipelegnumEnum.pipelegupstream
								ElseIf JctIsControlSuctionPressurePump(JctIndex) And IsPipeInFlow(JctIndex, PipeIndex) = False Then
									JunctionNumber = -1
									JctCondition = pipelegnumEnum.pipelegdown
								End If
							ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeEnum.jcttypeReliefValve Then
								Select Case JctObj(JctIndex).JReliefValve.ValveType
									Case ValveType.BackPressureRelief
										If IsPipeInFlow(JctIndex, PipeIndex) Then
											JunctionNumber = -1
											JctCondition = pipelegnumEnum.pipelegupstream
										Else
											JunctionNumber = -1
											JctCondition = pipelegnumEnum.pipelegdown
										End If
								End Select
							End If

							If JunctionNumber = -1 Then
								' A second hit on a junction already listed changes its label to 3
								' ("Both Sides") instead of adding it again.
								If StatusMessage(JctIndex) > 0 Then
									StatusMessage(JctIndex) = 3
								Else
									NumRestartsOnTopOutPipes = NumRestartsOnTopOutPipes + 1
									PipeNum(NumRestartsOnTopOutPipes) = JctObj(JctIndex).Number
									StatusMessage(JctIndex) = JctCondition
								End If
							End If
						Next SubIndex1
					End If
				End If
			Next LegIndex

			' When no pressure-supplying junction was found, every end junction of the undefined
			' legs is listed instead. The first sighting sets a side and later sightings increment
			' the value.
			If NumRestartsOnTopOutPipes = 0 Then
				For LegIndex = 1 To NumSolverLegObjs        'Loop 3: determine which restart junctions are high points
					If DefSysPressNotFilled(LegIndex) = False Then     'check legs with hp
						If SolverLegObj(LegIndex).LegType < 8 Then     'check unconnected legs first
							For SubIndex1 = 1 To 2             'check both ends of the leg
								JctIndex = SolverLegObj(LegIndex).JctIndexAtEndPoint(SubIndex1)
								If StatusMessage(JctIndex) = 0 Then
									NumRestartsOnTopOutPipes += 1
									PipeNum(NumRestartsOnTopOutPipes) = JctObj(JctIndex).Number
									StatusMessage(JctIndex) = pipelegnumEnum.pipelegupstream
								Else
									StatusMessage(JctIndex) += 1
								End If
							Next SubIndex1
						End If
					End If
				Next LegIndex

				For JctIndex = 1 To MaxJctIndex
					' After the fallback listing, every junction whose status is not 3 is set to
					' 4, so listed junctions show either "Both Sides" or "All Sides".
					If StatusMessage(JctIndex) <> 3 And StatusMessage(JctIndex) <> 4 Then StatusMessage(JctIndex) = 4
				Next JctIndex

			End If

			' Puts the collected junction numbers in order before they fill the grid. Array slots
			' past the count stay 0 from the ReDim.
			CommonSort.Sort_Integer_Array(PipeNum, NumRestartsOnTopOutPipes)

			' In batch mode no dialog is shown and ErrorFlag is left unchanged, but the function
			' still returns False.
			If BatchMode = False Then

				Dim PressureRequiredOnJunctionForm As RefPressureNeeded_Form = New RefPressureNeeded_Form
				With PressureRequiredOnJunctionForm.GRD_PressuresNotDefined
					' Row 0 holds the three column headers, and each listed junction takes one row
					' after it.
					.Rows = NumRestartsOnTopOutPipes + 1
					.Cols = 3
					.Row = 0
					.Col = 0
					.Text = "Jct"
					.Col = 1
					.Text = "Name"
					.Col = 2
					.Text = "Pressure Not" & vbNewLine & "Defined"

					For PtNot = 1 To NumRestartsOnTopOutPipes
						' The stored junction number is mapped back to an index to read the name
						' and the side label.
						JctIndex = Workspace_Mod.JctIndexFromTag(PipeNum(PtNot))
						MsgString = ToSTR(PipeNum(PtNot)) & vbTab & JctObj(JctIndex).Name & vbTab & JctCondString(StatusMessage(JctIndex))

						.Row = PtNot
						.Col = 0
						.Text = ToSTR(PipeNum(PtNot))
						.Col = 1
						.Text = " " & JctObj(JctIndex).Name
						.Col = 2
						.Text = " " & JctCondString(StatusMessage(JctIndex))

					Next PtNot


					.FixedAlignment(0) = AlignmentSettings.flexAlignLeftBottom
					.FixedAlignment(1) = AlignmentSettings.flexAlignLeftBottom
					.FixedAlignment(2) = AlignmentSettings.flexAlignLeftBottom
				End With

				If ShowFormIterateMessages Then
					' The progress form is closed before the dialog when iteration messages are
					' on, so the visibility check below then decides the owner.
					FORMSolutionProgress.Close()                'close form if open
				End If

				ErrorFlag = True

				PressureRequiredOnJunctionForm.IsSystemCurve = IsSystemCurve
				PressureRequiredOnJunctionForm.IsAfterSpecialJctChange = IsAfterSpecialJctChange

				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				'reset cursor to allow buttons to work on refpressureneeded_form (set to hourglass on solutionprogress_form.showdialog) 
				If FORMSolutionProgress Is Nothing Then
					PressureRequiredOnJunctionForm.ShowDialog()
				Else
					' The dialog is owned by the progress form only while that form is visible,
					' which keeps it on top of the progress form.
					If FORMSolutionProgress.Visible Then
						PressureRequiredOnJunctionForm.ShowDialog(FORMSolutionProgress)
					Else
						PressureRequiredOnJunctionForm.ShowDialog()
					End If
				End If
				' The dialog is disposed right after it closes, because a new one is created on
				' every failing call.
				PressureRequiredOnJunctionForm.Dispose()

			End If

		End If

	End Function

End Module
