' Fills TempArray with one valve-summary output quantity per row, chosen by OutType and expressed
' in the requested Units unless ConvertUnits is False. The analysis type and Index first fix
' TimeStep, whether file values are read, and the row range. A single Select Case on OutType then
' runs one loop over that range, and each pass first calls GetValveSumJctIndexOrValueFromOutFile.
' A positive ValveJctIndex sends the row to values derived from the shared JctObj and PipeObj
' arrays; otherwise the returned OutputVarVal is used. Values not above GetSpecialOutputFlags(0,
' True) are treated as flags and stored without conversion, and rows that cannot be computed get
' the specialFlagNAInAllValuesCalc flag.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module SolveMod

	''' <summary>
	''' Writes TempArray(StartIndex..EndIndex) in place, so TempArray and RowValveIndex must be
	''' indexable over that range. The sign of RowValveIndex(row) is read as a branch selector for
	''' three-way valves and for special conditions 3 and 4. NumDataObjs only bounds the range when
	''' Index is neither positive nor -1. ConvertUnits is ByRef but is only read here. TimeStep and
	''' UseOutputFile are ByVal, so the adjustments below stay local to this call.
	''' </summary>
	Friend Sub GetValveSumOutputVars(ByRef NumDataObjs As Integer, ByRef RowValveIndex() As Integer, ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False)
		' Multiplier from the base unit of the chosen output into Units. It is set once before
		' each case's loop, and re-set per row on some mass flow paths. It is applied only to
		' values above the flag threshold.
		Dim ConvertFactor As Single
		Dim ValveJctIndex As Integer
		Dim PipeIndex As Integer
		Dim VPAmbient As Single
		Dim JctDataReq As Integer
		Dim Cv_Flow_Eff As Single
		Dim kv As Single
		Dim Kv_Flow_Eff As Single
		Dim OutputVarVal As Double
		Dim D1 As Double
		Dim D1Table As Double
		Dim XtpValue As Double
		Dim StartIndex As Integer
		Dim EndIndex As Integer
		Dim TempPress As Double
		Dim JctPress As Single
		Dim JctIndex As Integer
		' Declared once for the whole call rather than once per row. Branches that take a
		' full-open or table value set it to False explicitly before it is tested.
		Dim AutoCVFactorNegitive As Boolean = False
		Dim CV As Single
		Dim ReVs As Double
		Dim PressIn As Double
		Dim PressOut As Double
		Dim DeltaPress As Double
		Dim PressRatio As Double
		Dim GammaVal As Double
		Dim FkXt As Double
		Dim XLimited As Double
		Dim YFactor As Double
		Dim TempValveIndex As Integer

		' Working copy of UseOutputFile. For analysis types other than the two tested below, it is
		' switched on whenever a time step of 0 or more is chosen, so the helper is asked for file
		' values at that step.
		Dim UseOutFileVersion As Boolean = UseOutputFile

		' Steady and analysisTypeTransientWH runs override the caller's TimeStep. A whole-table
		' request (Index = -1) that uses the output file reads step 0, and every other request
		' uses -1. For example Index = 3 gives TimeStep = -1 even if the caller passed 10.
		If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
			If Index = -1 Then
				If UseOutputFile = True Then
					TimeStep = 0
				Else
					TimeStep = -1
				End If
			Else
				TimeStep = -1
			End If
		Else
			' For the other analysis types, a caller that wants file values but passes no step
			' gets the step currently shown by FORMOutput. Any step of 0 or more then forces file
			' reading. For example, TimeStep = 7 with UseOutputFile = False still sets
			' UseOutFileVersion to True.
			If TimeStep = -1 And UseOutFileVersion = True Then
				TimeStep = FORMOutput.CurrentStep
			End If
			If TimeStep >= 0 Then
				UseOutFileVersion = True
			End If
		End If

		' Index > 0 asks for a single row, so only TempArray(Index) is written; with Index = 4 the
		' loop runs once with TempValveIndex = 4. Index = -1 walks every row of MSValveSumOutput.
		' Zero or any other negative value walks 1 through NumDataObjs.
		If Index > 0 Then
			StartIndex = Index
			EndIndex = Index
		ElseIf Index = -1 Then
			StartIndex = 1
			EndIndex = MSValveSumOutput.NumItems
		Else
			StartIndex = 1
			EndIndex = NumDataObjs
		End If

		' A factor of 1 leaves values in base units. The cases that compute a factor only do so
		' when ConvertUnits is True, so this default stands for them otherwise.
		If Not ConvertUnits Then
			ConvertFactor = 1
		End If

		' Every case follows one pattern: a unit factor, then one pass over the rows. Within each
		' pass the special-condition and closed checks come first, so blocked rows never reach the
		' property lookups below them.
		Select Case OutType
			' Mass flow in lbm/s. The factor is taken here, and taken again per row after any
			' fluid-state update further down.
			Case PFDBasicCompVar.outValveSumDin_MassFlow
				If ConvertUnits = True Then
					ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
				End If
				For TempValveIndex = StartIndex To EndIndex
					' Either ValveJctIndex comes back positive and the row is computed from live
					' junction data, or OutputVarVal holds this row's value for the chosen step
					' and is used instead.
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						' For mass flow, rows blocked by special condition 1 or closed by any
						' object report zero flow rather than the NA flag. Conditions 3 and 4
						' block only rows whose RowValveIndex is positive or negative
						' respectively. As a result, a three-way valve can report zero on one
						' branch and flow on the other.
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = 0
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = 0
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = 0
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'aerco relief valve
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
								' For database sources 2 and 3 with concentration balance on, the
								' mixture concentrations are set for the pipe on the first
								' connection before the factor is recomputed. Source 6 updates STP
								' conditions instead. Taking the factor before the update would
								' convert with whatever state an earlier row left.
								If (SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3) And SolutionData.ConcentrationBalance = True Then
									AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
									If ConvertUnits = True Then ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
								ElseIf SystemData.DatabaseSource = 6 And SolutionData.ConcentrationBalance = True Then
									UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
									If ConvertUnits = True Then ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
								End If
								TempArray(TempValveIndex) = ConvertFactor * JctObj(ValveJctIndex).JReliefValve.MDotSpray
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						Else
							' Flow is read from the pipe on the valve's first connection. For a
							' three-way valve, a positive RowValveIndex picks the pipe on
							' connection 2 and any other value picks the pipe on connection 3.
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
								PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								Else
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
							End If
							' Same per-pipe fluid-state update and factor recomputation as in the
							' relief branch, now applied to the pipe chosen above.
							If (SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3) And SolutionData.ConcentrationBalance = True Then
								AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
								If ConvertUnits = True Then ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
							ElseIf SystemData.DatabaseSource = 6 And SolutionData.ConcentrationBalance = True Then
								UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
								If ConvertUnits = True Then ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
							End If
							' OutputFlowPipe is taken with its sign, so reverse flow in that pipe
							' gives a negative mass flow for the valve.
							TempArray(TempValveIndex) = ConvertFactor * PipeObj(PipeIndex).OutputFlowPipe
						End If
					Else
						' File values above the flag threshold are scaled. For standard or normal
						' flow units, the mass factor is replaced by the one
						' GetStdOrNormConvFactor returns for this row and step. Flag values are
						' copied unchanged.
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							If ConvertUnits = True AndAlso IsStdNormFlow(Units) Then
								ConvertFactor = GetStdOrNormConvFactor(objtypesEnum.objtypeValveSummary, Index, TempValveIndex, Units, TimeStep)
							End If
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If
				Next
			' The psid factor is used only for file values. Live values go through ConvertPressure
			' with an empty from-unit and -1 as the ambient argument.
			Case PFDBasicCompVar.outValveSumDP
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_psid(Units)
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							' Unlike mass flow, blocked or closed rows get the NA flag rather than
							' zero here.
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf ReliefValveType(ValveJctIndex) = 3 Then  'AERCO relief valve
								If ReliefValveJctIsOpen(ValveJctIndex) = True Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
									JctIndex = FindPipeEndpoint(PipeIndex, ValveJctIndex)
									TempPress = PipeObj(PipeIndex).OutputPressureStag(JctIndex) - P_Exit(ValveJctIndex)
									TempArray(TempValveIndex) = ConvertPressure(CSng(TempPress), "", Units, -1)
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							Else
								' Ordinary valves use the solver's DP_Jct directly. For a
								' three-way valve, the branch pipe comes from the sign of
								' RowValveIndex. If that pipe's PipeIndexSigned is positive, the
								' drop is its end-2 stagnation pressure minus the junction's;
								' otherwise it is the junction's minus the pipe's end-1 pressure.
								If .JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
									TempPress = DP_Jct(ValveJctIndex)
								Else
									If RowValveIndex(TempValveIndex) > 0 Then
										PipeIndex = .PipeIndex(2)
										If .PipeIndexSigned(2) > 0 Then 'valve is on output node
											TempPress = PipeObj(PipeIndex).OutputPressureStag(2) - .OutputPressureStag
										Else 'valve is on input node
											TempPress = .OutputPressureStag - PipeObj(PipeIndex).OutputPressureStag(1)
										End If
									Else
										PipeIndex = .PipeIndex(3)
										If .PipeIndexSigned(3) > 0 Then 'valve is on output node
											TempPress = PipeObj(PipeIndex).OutputPressureStag(2) - .OutputPressureStag
										Else 'valve is on input node
											TempPress = .OutputPressureStag - PipeObj(PipeIndex).OutputPressureStag(1)
										End If
									End If
									' Reversing the sign when the branch pipe flows backwards
									' keeps the drop measured along the actual flow. For example,
									' a computed 5 with OutputFlowPipe = -3 becomes -5.
									If PipeObj(PipeIndex).OutputFlowPipe < 0.0 Then TempPress = -TempPress
								End If
								' Only values above the flag threshold are converted. Anything
								' else is replaced by the NA flag rather than being stored raw.
								If TempPress > GetSpecialOutputFlags(0, True) Then
									If ConvertUnits = True Then
										TempArray(TempValveIndex) = ConvertPressure(CSng(TempPress), "", Units, -1)
									Else
										TempArray(TempValveIndex) = TempPress
									End If
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							End If
						End With
					Else 'ValveJctIndex > 0
						' File pressure drops use the psid factor as a plain multiplier instead of
						' calling ConvertPressure.
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next

			' Two outputs share this loop. JctDataReq is 1 for outValveSumDin_PressureIn and 2 for
			' outValveSumPress_In, and serves as the JctElevation index when a gauge unit needs
			' ambient pressure.
			Case PFDBasicCompVar.outValveSumDin_PressureIn, PFDBasicCompVar.outValveSumPress_In
				Dim JctInletWhere As Integer
				Dim JctDataIndex As Integer
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
							If OutType = PFDBasicCompVar.outValveSumDin_PressureIn Then
								JctDataReq = 1
							Else
								JctDataReq = 2
							End If
							If OutType = PFDBasicCompVar.outValveSumDin_PressureIn Then
								' Three-way valves read the static pressure at end 2 of a chosen
								' pipe. For outValveSumDin_PressureIn, the first pipe is used when
								' its PipeIndexSigned is positive; otherwise the branch pipe is
								' picked by the sign of RowValveIndex.
								If JctObj(ValveJctIndex).PipeIndexSigned(1) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
								ElseIf RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								ElseIf RowValveIndex(TempValveIndex) < 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
								JctPress = PipeObj(PipeIndex).OutputPressureStatic(2)
							Else
								' For outValveSumPress_In the test on the first pipe is reversed.
								' The first pipe is used when its PipeIndexSigned is negative, and
								' otherwise the branch pipe is chosen by RowValveIndex.
								If JctObj(ValveJctIndex).PipeIndexSigned(1) < 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
								ElseIf RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								ElseIf RowValveIndex(TempValveIndex) < 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
								JctPress = PipeObj(PipeIndex).OutputPressureStatic(2)
							End If
							If ConvertUnits = True Then
								' Gauge units need ambient pressure, taken at the junction
								' elevation for the requested side; absolute units pass 0. The
								' solver pressure is converted from psia.
								If Not IsPressAbsolute(Units) Then
									VPAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ValveJctIndex).JctElevation(JctDataReq), 0)
								Else
									VPAmbient = 0
								End If
								TempArray(TempValveIndex) = ConvertPressure(JctPress, "psia", Units, VPAmbient)
							Else
								TempArray(TempValveIndex) = JctPress
							End If
						Else
							If OutType = PFDBasicCompVar.outValveSumDin_PressureIn Then
								' Other valve types read InOutJctPress for side 1 or side 2, with
								' the matching elevation index.
								JctPress = InOutJctPress(ValveJctIndex, 1)
								JctDataReq = 1
							Else
								JctPress = InOutJctPress(ValveJctIndex, 2)
								JctDataReq = 2
							End If
							' A pressure at or below the flag threshold is not converted.
							' Junctions with ModelStatus of 8 or more get the closed-junction NA
							' flag, and others get the general NA flag.
							If JctPress > GetSpecialOutputFlags(0, True) Then
								If ConvertUnits = True Then
									If Not IsPressAbsolute(Units) Then
										VPAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ValveJctIndex).JctElevation(JctDataReq), 0)
									Else
										VPAmbient = 0
									End If
									TempArray(TempValveIndex) = ConvertPressure(JctPress, "psia", Units, VPAmbient)
								Else
									TempArray(TempValveIndex) = JctPress
								End If
							ElseIf JctObj(ValveJctIndex).ModelStatus >= 8 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInClosedJct, False)
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						End If
					Else 'ValveJctIndex > 0
						' On the file path, gauge units trigger a second file lookup whose result
						' lands in VPAmbient and is passed to ConvertPressure as the ambient
						' argument. Absolute units pass 0, and flag values are stored as read.
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							If ConvertUnits = True Then
								If Not IsPressAbsolute(Units) Then
									' outValveSumDin_PressureIn leads to a read of outJctPress_In,
									' and outValveSumPress_In leads to a read of outJctPress_Out.
									Select Case OutType
										Case PFDBasicCompVar.outValveSumDin_PressureIn
											JctInletWhere = 1
										Case PFDBasicCompVar.outValveSumPress_In
											JctInletWhere = 2
									End Select
									' For a whole-table request, the junction row is found in
									' MSJctOutput from the valve row's tag and scenario. Otherwise
									' RowValveIndex supplies it directly.
									If Index = -1 Then
										JctDataIndex = MSJctOutput.GetRowFromTag(MSValveSumOutput.ObjTag(TempValveIndex), MSValveSumOutput.ScenIndex(TempValveIndex))
									Else
										JctDataIndex = RowValveIndex(TempValveIndex)
									End If
									If JctInletWhere = 1 Then
										GetJctIndexOrValueFromOutFile(Index, JctDataIndex, PFDBasicCompVar.outJctPress_In, TimeStep, UseOutFileVersion, ValveJctIndex, VPAmbient)
									Else
										GetJctIndexOrValueFromOutFile(Index, JctDataIndex, PFDBasicCompVar.outJctPress_Out, TimeStep, UseOutFileVersion, ValveJctIndex, VPAmbient)
									End If
								Else
									VPAmbient = 0
								End If
								TempArray(TempValveIndex) = ConvertPressure(CSng(OutputVarVal), "psia", Units, VPAmbient)
							Else
								TempArray(TempValveIndex) = OutputVarVal
							End If
						Else 'OutputVar
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next

			' Reports an effective Cv. Blocked or closed rows give 0 rather than the NA flag. Any
			' negative Cv, or a raised AutoCVFactorNegitive, becomes the NA flag.
			Case PFDBasicCompVar.outValveSumCV
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = 0.0#
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = 0.0#
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = 0.0#
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then 'control valve
							' A closed control valve gets -1, which the test below turns into the
							' NA flag. With the K loss type, a full-open status uses FullyOpenCV,
							' the table option uses the control-valve table, and otherwise
							' Cv_From_K_Arrow derives Cv from the loss.
							If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
								Cv_Flow_Eff = -1
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
								If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
									AutoCVFactorNegitive = False
								ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then 'Not using K but using the control valve table.
									Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
									AutoCVFactorNegitive = False
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								End If
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
								If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
									AutoCVFactorNegitive = False
								ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then 'Not using K but using the control valve table.
									kv = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
									Cv_Flow_Eff = Units_Mod.Kv_To_Cv(kv)
									AutoCVFactorNegitive = False
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								End If
							Else
								' Any other control-valve loss type derives Cv through
								' Cv_From_K_Arrow.
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
							End If
							If Cv_Flow_Eff < 0 Or AutoCVFactorNegitive = True Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								TempArray(TempValveIndex) = Cv_Flow_Eff
							End If
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								'go thru relief valve type to get CV number (do not adjust for auto CV option.
								'Adjust only for units needed.
								If JctObj(ValveJctIndex).JReliefValve.LossType = 0 Then
									' An open relief valve of type 3 takes its entered loss value
									' times the multiplier. LossType 0 is read as a Cv, and
									' LossType 7 as a Kv that is converted; other loss types go
									' through Cv_From_K_Arrow. For example, a LossValue of 20 with
									' multiplier 1.5 gives Cv 30.
									Cv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
								ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = 7 Then
									kv = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
									Cv_Flow_Eff = Units_Mod.Kv_To_Cv(kv)
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								End If
								If Cv_Flow_Eff < 0 Or AutoCVFactorNegitive = True Then
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									TempArray(TempValveIndex) = Cv_Flow_Eff
								End If
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						Else
							' The remaining valves derive Cv from their loss. A three-way valve
							' instead reports the solver's Cv1Solver or Cv2Solver, chosen by the
							' sign of RowValveIndex.
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then 'other components with a get cv by loss type
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
								Else
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
								End If
							End If
							' A closed junction state reports 0, matching the blocked-row rule at
							' the top of this case.
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = 0.0#
							ElseIf Cv_Flow_Eff < 0 Or AutoCVFactorNegitive = True Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								TempArray(TempValveIndex) = Cv_Flow_Eff
							End If
						End If
					Else 'ValveJctIndex > 0
						' File values for Cv are stored as read, with no unit factor and no flag
						' test.
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next

			' Reports the loss factor K. Unlike the Cv case, closed rows, including a closed model
			' status, get the NA flag rather than 0.
			Case PFDBasicCompVar.outValveSumK
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" _
							 Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								' For an open relief valve of type 3, only LossType 1 yields a
								' value: LossValue times the multiplier. Both other branches give
								' the NA flag.
								If JctObj(ValveJctIndex).JReliefValve.LossType = 1 Then
									Kv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
								ElseIf JctObj(ValveJctIndex).JReliefValve.RSpray < 0 Then
									Kv_Flow_Eff = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									Kv_Flow_Eff = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
								TempArray(TempValveIndex) = Kv_Flow_Eff
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						ElseIf JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						Else
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
								' FinalKFactor passes through CommonStrings.ToSTR and then
								' CommonNumbers.CDouble. The stored number is therefore whatever
								' its text form parses back to.
								TempArray(TempValveIndex) = CommonNumbers.CDouble(CommonStrings.ToSTR(FinalKFactor(ValveJctIndex, False)), False, False)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								Else
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
							End If
							' A negative K from this path is reported as the NA flag.
							If TempArray(TempValveIndex) < 0.0# Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						End If
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next

			' Open percentage comes back as a fraction and is scaled. When UnitsExist accepts
			' Units, the factor comes from Convert_From_decimal; otherwise 100 turns it into
			' percent. For example, 0.42 becomes 42 with the fallback factor and an
			' AutoDetectMultiplier of 1.
			Case PFDBasicCompVar.outValveSumOpenPct
				If ConvertUnits = True Then
					If UnitsExist(Units) Then
						ConvertFactor = Convert_From_decimal(Units)
					Else
						ConvertFactor = 100
					End If
				Else
					ConvertFactor = 1
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						' Blocking here is narrower than in other cases. Special condition 1
						' blocks only valve types that support open percent and have fewer than
						' two open-percent points. A closing object blocks only when
						' IsObjClosedByItself reports the junction was not closed by itself. A
						' closed model status blocks in every case.
						If (JctObj(ValveJctIndex).SpecialConditionSolver = 1 AndAlso JctObj(ValveJctIndex).SpecificJunctionType.ValveTypeSupportsOpenPct AndAlso JctObj(ValveJctIndex).SpecificJunctionType.OpenPctInfo.NumDataPoints < 2) _
							 Or (JctObj(ValveJctIndex).JctClosedBy <> "" AndAlso Not IsObjClosedByItself(objtypesEnum.objtypeJct, JctObj(ValveJctIndex).Number, JctObj(ValveJctIndex).JctClosedBy)) _
							 Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						Else
							Select Case JctObj(ValveJctIndex).JctType
								Case JunctionTypeEnum.VALVE
									Select Case JctObj(ValveJctIndex).JValve.LossType
										' With the K method, the Cv from the loss is mapped back
										' to open percent through the valve's own curve. A
										' negative Cv means no valid opening and gives the NA
										' flag.
										Case FunctionalLocationEnum.GlobeLoss_K 'K method
											Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
											If Cv_Flow_Eff < 0.0# Then
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.GetOpenPctFromCV(Cv_Flow_Eff, False)
											End If
										' With the Kv method, the derived Cv is turned into Kv
										' first, so GetOpenPctFromCV receives a Kv for this loss
										' type.
										Case FunctionalLocationEnum.ManufData_Kv 'kv method
											Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
											kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
											If kv < 0.0# Then
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.GetOpenPctFromCV(kv, False)
											End If
										Case Else
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									End Select
									' Only values above the flag threshold are scaled. Each is
									' divided by AutoDetectMultiplier after the unit factor is
									' applied.
									If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
										TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex) / AutoDetectMultiplier '& must be divided by AutoDetectedMultiplier
									End If
								Case JunctionTypeEnum.CONTROL_VALVE
									Select Case JctObj(ValveJctIndex).JControlValve.LossType
										Case FunctionalLocationEnum.GlobeLoss_K 'K method
											' For a control valve with the K method, Cv comes from
											' FullyOpenCV when fully open. It comes from the
											' control-valve table when the table has two or more
											' points, UnitsExist accepts its first Y entry, and
											' the table option is on. Otherwise it is -1. Here a
											' Cv of exactly 0 also yields the NA flag.
											If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
												Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
											ElseIf JctObj(ValveJctIndex).JControlValve.OpenPctInfo.NumDataPoints >= 2 And UnitsExist(CStr(JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YDataExists(1))) AndAlso JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
												'use the control valve table
												Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
											Else
												Cv_Flow_Eff = -1
											End If
											If Cv_Flow_Eff <= 0.0# Then
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.GetOpenPctFromCV(Cv_Flow_Eff)
											End If
										Case FunctionalLocationEnum.ManufData_Kv 'kv method
											' The Kv method mirrors this with a Kv taken from
											' FullyOpenCV or from the table, and that Kv itself is
											' handed to GetOpenPctFromCV.
											If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
												Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
												kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
											ElseIf JctObj(ValveJctIndex).JControlValve.OpenPctInfo.NumDataPoints >= 2 And UnitsExist(CStr(JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YDataExists(1))) AndAlso JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
												'use the control valve table
												kv = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
												Cv_Flow_Eff = Units_Mod.Kv_To_Cv(kv)
											Else
												kv = -1
											End If
											If kv <= 0.0# Then
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.GetOpenPctFromCV(kv)
											End If
										Case Else
											' Other control-valve loss types derive Cv through
											' Cv_From_K_Arrow and also refuse a raised
											' AutoCVFactorNegitive.
											Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
											If Cv_Flow_Eff < 0 Or AutoCVFactorNegitive = True Then
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.GetOpenPctFromCV(Cv_Flow_Eff)
											End If
									End Select
									If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
										TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex) / AutoDetectMultiplier '& must be divided by AutoDetectedMultiplier
									End If
								Case JunctionTypeEnum.THREE_WAY_VALVE
									' Three-way valves read the solver's per-branch Cv or Kv. They
									' pass 1 or 3 to GetOpenPctFromCV so the lookup uses that
									' branch.
									If RowValveIndex(TempValveIndex) > 0 Then
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
										If JctObj(ValveJctIndex).JThreeWayValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
											Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
											TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetOpenPctFromCV(Cv_Flow_Eff, 1)
										Else 'kv method
											kv = JctObj(ValveJctIndex).JThreeWayValve.Kv1Solver
											TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetOpenPctFromCV(kv, 1)
										End If
									Else
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
										If JctObj(ValveJctIndex).JThreeWayValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
											Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
											TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetOpenPctFromCV(Cv_Flow_Eff, 3)
										Else 'kv method
											kv = JctObj(ValveJctIndex).JThreeWayValve.Kv2Solver
											TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetOpenPctFromCV(kv, 3)
										End If
									End If
									If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
										TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex) / AutoDetectMultiplier '& must be divided by AutoDetectedMultiplier
									End If
								Case Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End Select
						End If
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next
			Case PFDBasicCompVar.outValveSumArea
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_Feet_Squared(Units)
				End If
				' Area is found by mapping Cv back through the valve's open-percent table. The
				' table's second Y unit converts the result to square feet, and ConvertFactor then
				' converts it into Units.
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" _
							 Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						Else
							Select Case JctObj(ValveJctIndex).JctType
								Case JunctionTypeEnum.VALVE
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
									If Cv_Flow_Eff < 0.0# Then
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									Else
										' A plain valve needs at least two table points and a
										' known unit on the second Y column; with the Kv loss type
										' the Cv is turned into Kv for the lookup. An area A in
										' table units becomes A times the to-square-feet factor
										' times ConvertFactor.
										If JctObj(ValveJctIndex).JValve.OpenPctInfo.NumDataPoints >= 2 And UnitsExist(JctObj(ValveJctIndex).JValve.OpenPctInfo.YUnits(2)) Then
											If JctObj(ValveJctIndex).JValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
												kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.GetAreaFromCV(kv)
											Else
												TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.GetAreaFromCV(Cv_Flow_Eff)
											End If
											If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
												TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex) * Units_Mod.Convert_To_Feet_Squared(JctObj(ValveJctIndex).JValve.OpenPctInfo.YUnits(2))
											End If
										Else
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										End If
									End If
								Case JunctionTypeEnum.CONTROL_VALVE
									' Control valves take the value straight from the
									' control-valve table. An area is reported only when the table
									' has two or more points with a known second Y unit, the loss
									' type is K or Kv, and the table option is on.
									Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
									If Cv_Flow_Eff < 0.0# Then
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									Else
										If JctObj(ValveJctIndex).JControlValve.OpenPctInfo.NumDataPoints >= 2 And UnitsExist(JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YUnits(2)) = True AndAlso (JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Or JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv) AndAlso JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
											TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.GetAreaFromCV(Cv_Flow_Eff)
											If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
												TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex) * Units_Mod.Convert_To_Feet_Squared(JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YUnits(2))
											End If
										Else
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										End If
									End If
								Case JunctionTypeEnum.THREE_WAY_VALVE
									' Three-way valves look up area with the per-branch solver Cv.
									' They pass the column pair 1,2 for a positive RowValveIndex
									' and 3,4 otherwise, and both branches convert with the
									' table's second Y unit.
									If RowValveIndex(TempValveIndex) > 0 Then
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
										Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
										TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetAreaFromCV(Cv_Flow_Eff, 1, 2)
									Else
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
										Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
										TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.GetAreaFromCV(Cv_Flow_Eff, 3, 4)
									End If
									If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
										TempArray(TempValveIndex) = TempArray(TempValveIndex) * Units_Mod.Convert_To_Feet_Squared(JctObj(ValveJctIndex).JThreeWayValve.OpenPctInfo.YUnits(2))
										TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex)
									End If
								Case Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End Select
						End If
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next
			' Reference area is the orifice area equivalent to the valve's final K on the selected
			' pipe. FindOrificeEquivArea computes it with the constant 0.6. A K that is not
			' positive gives the NA flag.
			Case PFDBasicCompVar.outValveSumRefArea
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_Feet_Squared(Units)
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						Else
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
								PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
								Kv_Flow_Eff = FinalKFactor(ValveJctIndex, False)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								Else
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
							End If
							If Kv_Flow_Eff > 0 Then
								TempArray(TempValveIndex) = FindOrificeEquivArea(ValveJctIndex, Kv_Flow_Eff, PipeIndex, 0.6F)
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
							If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
								TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex)
							End If
						End If
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next
			' Diameter is the equivalent orifice area from the reference-area case, turned into
			' the bore of a circle with that area.
			Case PFDBasicCompVar.outValveSumDia
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_Feet(Units)
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						Else
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
								PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
								Kv_Flow_Eff = FinalKFactor(ValveJctIndex, False)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
								Else
									PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
								End If
							End If
							TempArray(TempValveIndex) = Orifice_Area_From_K_IdelChik(Kv_Flow_Eff, PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced))
							' Only a positive K yields an equivalent orifice area; otherwise the
							' NA flag is stored and the diameter step is skipped.
							If Kv_Flow_Eff > 0 Then
								TempArray(TempValveIndex) = FindOrificeEquivArea(ValveJctIndex, Kv_Flow_Eff, PipeIndex, 0.6F)
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
							If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
								' 1.2732395259258147 is 4/π, so the square root gives the diameter
								' of a circle with that area. For example, 0.7853982 ft² becomes
								' √1.0 = 1 ft before ConvertFactor is applied.
								TempArray(TempValveIndex) = ConvertFactor * CommonNumbers.Sqrt(1.2732395259258147 * TempArray(TempValveIndex))
							End If
						End If
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next
			' Cumulative volume exists only for transients. Steady runs get the NA flag, and step
			' 0 reports 0, before any junction or file value is consulted.
			Case PFDBasicCompVar.outValveSumVolFlowCum
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_Feet_Cubed(Units)
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					'from UDI
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
						TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
					ElseIf TimeStep = 0 Then
						TempArray(TempValveIndex) = 0.0#
					ElseIf ValveJctIndex > 0 Then
						' Each valve type keeps its own accumulated volume, and a three-way valve
						' keeps one total per branch, chosen by the sign of RowValveIndex.
						' ConvertFactor converts the total from cubic feet.
						Select Case JctObj(ValveJctIndex).JctType
							Case JunctionTypeEnum.VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.OutputVolFlowAcc
							Case JunctionTypeEnum.CONTROL_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.OutputVolFlowAcc
							Case JunctionTypeEnum.CHECK_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JCheckValve.OutputVolFlowAcc
							Case JunctionTypeEnum.RELIEF_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JReliefValve.OutputVolFlowAcc
							Case JunctionTypeEnum.THREE_WAY_VALVE
								If RowValveIndex(TempValveIndex) > 0 Then
									TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.OutputVolFlowAcc1
								Else
									TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.OutputVolFlowAcc2
								End If
						End Select
						If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex)
						End If
					Else
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If
				Next
			' Same rules as cumulative volume, but with accumulated mass, which Convert_From_lbm
			' converts from lbm.
			Case PFDBasicCompVar.outValveSumMassFlowCum
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_lbm(Units)
				End If
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					'from UDI
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
						TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
					ElseIf TimeStep = 0 Then
						TempArray(TempValveIndex) = 0.0#
					ElseIf ValveJctIndex > 0 Then
						Select Case JctObj(ValveJctIndex).JctType
							Case JunctionTypeEnum.VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JValve.OutputMassFlowAcc
							Case JunctionTypeEnum.CONTROL_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JControlValve.OutputMassFlowAcc
							Case JunctionTypeEnum.CHECK_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JCheckValve.OutputMassFlowAcc
							Case JunctionTypeEnum.RELIEF_VALVE
								TempArray(TempValveIndex) = JctObj(ValveJctIndex).JReliefValve.OutputMassFlowAcc
							Case JunctionTypeEnum.THREE_WAY_VALVE
								If RowValveIndex(TempValveIndex) > 0 Then
									TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.OutputMassFlowAcc1
								Else
									TempArray(TempValveIndex) = JctObj(ValveJctIndex).JThreeWayValve.OutputMassFlowAcc2
								End If
						End Select
						If TempArray(TempValveIndex) > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * TempArray(TempValveIndex)
						End If
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If
				Next

			' Pressure drop between the static pressures of the pipes on either side, rather than
			' the junction's own DP. Flow direction is read from the first pipe. Positive flow
			' subtracts the downstream pressure from the upstream one, and negative flow reverses
			' the subtraction.
			Case PFDBasicCompVar.outValveSumDP_Pipes
				If ConvertUnits = True Then
					ConvertFactor = Convert_From_psid(Units)
				End If
				Dim UseFRComp As Boolean
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then
									If .NumberOfPipes = 2 Then
										' For a two-pipe relief valve of ValveType 3, the
										' downstream side is its solver back pressure instead of
										' the second pipe. For example, a pipe-1 outlet at 100 and
										' a BackPressureSolver of 85 give 15 with positive flow
										' and -15 with reverse flow.
										UseFRComp = (JctObj(ValveJctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE AndAlso JctObj(ValveJctIndex).JReliefValve.ValveType = 3)   'aerco relief valve uses back pressure for component with two pipes
										If UseFRComp = True Then
											If PipeObj(.PipeIndex(1)).OutputFlowPipe > 0.0# Then
												TempPress = PipeObj(.PipeIndex(1)).OutputPressureStatic(2) - JctObj(ValveJctIndex).JReliefValve.BackPressureSolver
											Else
												TempPress = JctObj(ValveJctIndex).JReliefValve.BackPressureSolver - PipeObj(.PipeIndex(1)).OutputPressureStatic(2)
											End If
										Else
											' Other two-pipe valves compare end 2 of pipe 1 with
											' end 1 of pipe 2. For example, 100 and 92 give 8, or
											' -8 when pipe 1 flows backwards.
											If PipeObj(.PipeIndex(1)).OutputFlowPipe > 0.0# Then
												TempPress = PipeObj(.PipeIndex(1)).OutputPressureStatic(2) - PipeObj(.PipeIndex(2)).OutputPressureStatic(1)
											Else
												TempPress = PipeObj(.PipeIndex(2)).OutputPressureStatic(1) - PipeObj(.PipeIndex(1)).OutputPressureStatic(2)
											End If
										End If
									Else
										' A valve without two pipes compares end 2 of pipe 1 with
										' the junction's stagnation pressure.
										If PipeObj(.PipeIndex(1)).OutputFlowPipe > 0.0# Then
											TempPress = PipeObj(.PipeIndex(1)).OutputPressureStatic(2) - .OutputPressureStag
										Else
											TempPress = .OutputPressureStag - PipeObj(.PipeIndex(1)).OutputPressureStatic(2)
										End If
									End If
								Else
									' Three-way valves compare end 2 of the first pipe with end 1
									' of the branch pipe chosen by RowValveIndex. The first pipe's
									' flow sign sets the direction.
									If RowValveIndex(TempValveIndex) > 0 Then
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(2)
									Else
										PipeIndex = JctObj(ValveJctIndex).PipeIndex(3)
									End If
									If PipeObj(.PipeIndex(1)).OutputFlowPipe > 0.0# Then
										TempPress = PipeObj(.PipeIndex(1)).OutputPressureStatic(2) - PipeObj(PipeIndex).OutputPressureStatic(1)
									Else
										TempPress = PipeObj(PipeIndex).OutputPressureStatic(1) - PipeObj(.PipeIndex(1)).OutputPressureStatic(2)
									End If
								End If
								' As in the junction DP case, values above the flag threshold are
								' converted with ConvertPressure, and anything else becomes the NA
								' flag.
								If TempPress > GetSpecialOutputFlags(0, True) Then
									If ConvertUnits = True Then
										TempArray(TempValveIndex) = ConvertPressure(CSng(TempPress), "", Units, -1)
									Else
										TempArray(TempValveIndex) = TempPress
									End If
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							End If
						End With
					Else 'ValveJctIndex > 0
						If OutputVarVal > GetSpecialOutputFlags(0, True) Then
							TempArray(TempValveIndex) = ConvertFactor * OutputVarVal
						Else
							TempArray(TempValveIndex) = OutputVarVal
						End If
					End If 'ValveJctIndex > 0
				Next
			' Reports the FP value stored on the type-specific data of a valve, control valve,
			' check valve or relief valve.
			Case PFDBasicCompVar.outValveSumFlowThruJct
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										TempArray(TempValveIndex) = .JValve.FP
									Case JunctionTypeEnum.CONTROL_VALVE
										TempArray(TempValveIndex) = .JControlValve.FP
									Case JunctionTypeEnum.CHECK_VALVE
										TempArray(TempValveIndex) = .JCheckValve.FP
									Case JunctionTypeEnum.RELIEF_VALVE
										TempArray(TempValveIndex) = .JReliefValve.FP
								End Select
							End If
						End With
					Else
						' File values for this and the following cases are stored as read, with no
						' unit factor.
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Reports FR. Valves, check valves and relief valves return their stored FR, three-way
			' valves get the NA flag, and control valves compute it here.
			Case PFDBasicCompVar.outValveSumFPstar
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										TempArray(TempValveIndex) = .JValve.FR
									Case JunctionTypeEnum.CONTROL_VALVE
										If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Or JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
											' For a fully open control valve with K or Kv loss, FR
											' is computed from FullyOpenCV. D1 is the bore in
											' inches, taken from IDSolver when positive, else from
											' the reduced inner diameter of pipe 1 or pipe 2.
											' Dividing by 0.08333333 turns feet into inches, so
											' 0.5 ft gives 6 in.
											If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
												CV = 1
												If .JControlValve.IDSolver > 0 Then
													D1 = .JControlValve.IDSolver / 0.08333333
												ElseIf .PipeIndex(1) > 0 Then
													D1 = PipeObj(.PipeIndex(1)).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333
												ElseIf .PipeIndex(2) > 0 Then
													D1 = PipeObj(.PipeIndex(2)).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333
												End If
												Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
												PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
												' The valve Reynolds number uses pipe 1's flow and
												' the chosen Cv. CV = 1 is passed as the last
												' argument to GetFR_FromCvXtAndValveRe.
												ReVs = ReynoldsValve(ValveJctIndex, PipeObj(PipeIndex).OutputFlowPipe, Cv_Flow_Eff)
												TempArray(TempValveIndex) = GetFR_FromCvXtAndValveRe(Cv_Flow_Eff, ReVs, D1, CV)
											' With the table option, FR uses the table's Cv and
											' the same diameter rule. This applies only when the
											' table has two or more points and YDataExists(3) is
											' true; otherwise the row gets the NA flag.
											ElseIf .JControlValve.CvKvFromTable = 1 Then
												If .JControlValve.OpenPctInfo.NumDataPoints >= 2 And .JControlValve.OpenPctInfo.YDataExists(3) Then
													'replace control valve Cv with Cv from table
													CV = 1
													If .JControlValve.IDSolver > 0 Then
														D1Table = .JControlValve.IDSolver / 0.08333333
													ElseIf .PipeIndex(1) > 0 Then
														D1Table = PipeObj(.PipeIndex(1)).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333
													ElseIf .PipeIndex(2) > 0 Then
														D1Table = PipeObj(.PipeIndex(2)).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333
													End If
													Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex) 'go get the Cv from the Cv/Kv From Table data
													PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
													ReVs = ReynoldsValve(ValveJctIndex, PipeObj(PipeIndex).OutputFlowPipe, Cv_Flow_Eff)
													TempArray(TempValveIndex) = GetFR_FromCvXtAndValveRe(Cv_Flow_Eff, ReVs, D1Table, CV)
												Else
													TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
												End If
											Else 'can not get CV min
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											End If
										Else 'can not get min Cv
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										End If
									Case JunctionTypeEnum.CHECK_VALVE
										TempArray(TempValveIndex) = .JCheckValve.FR
									Case JunctionTypeEnum.RELIEF_VALVE
										TempArray(TempValveIndex) = .JReliefValve.FR
									Case JunctionTypeEnum.THREE_WAY_VALVE
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End Select
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Valve Reynolds number. Valves, check valves and relief valves report their stored
			' ReV, and three-way valves get the NA flag.
			Case PFDBasicCompVar.outValveSumRev_Vel
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										TempArray(TempValveIndex) = .JValve.ReV
									Case JunctionTypeEnum.CONTROL_VALVE
										If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Or JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
											' Control valves get a fresh ReynoldsValve result from
											' pipe 1's flow and either FullyOpenCV or the table
											' Cv. The conditions match those of the FR case.
											If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
												Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
												PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
												TempArray(TempValveIndex) = ReynoldsValve(ValveJctIndex, PipeObj(PipeIndex).OutputFlowPipe, Cv_Flow_Eff)
											ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
												If JctObj(ValveJctIndex).JControlValve.OpenPctInfo.NumDataPoints >= 2 And JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YDataExists(3) Then
													Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
													PipeIndex = JctObj(ValveJctIndex).PipeIndex(1)
													TempArray(TempValveIndex) = ReynoldsValve(ValveJctIndex, PipeObj(PipeIndex).OutputFlowPipe, Cv_Flow_Eff)
												Else
													TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
												End If
											Else
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											End If
										Else
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										End If
									Case JunctionTypeEnum.CHECK_VALVE
										TempArray(TempValveIndex) = .JCheckValve.ReV
									Case JunctionTypeEnum.RELIEF_VALVE
										TempArray(TempValveIndex) = .JReliefValve.ReV
									Case JunctionTypeEnum.THREE_WAY_VALVE
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End Select
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next

			' Raw Cv is stored under the reverse of the CV case's rule: a value appears only when
			' AutoCVFactorNegitive is True and Cv is positive. Rows shown as the NA flag in the CV
			' output because of that flag can therefore show a value here.
			Case PFDBasicCompVar.outValveSumCVRaw
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then 'control valve
							' Closed control valves, table-driven ones, and fully open ones with K
							' or Kv loss or zero FullOpenLoss report the NA flag. Only the
							' remaining case calls Cv_From_K_Arrow.
							If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
								Cv_Flow_Eff = -1
							ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
								AutoCVFactorNegitive = False
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								AutoCVFactorNegitive = False
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								AutoCVFactorNegitive = False
							ElseIf (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) AndAlso JctObj(ValveJctIndex).JControlValve.FullOpenLoss = 0 Then
								AutoCVFactorNegitive = False
							Else
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
							End If
							If AutoCVFactorNegitive And Cv_Flow_Eff > 0 Then
								TempArray(TempValveIndex) = Cv_Flow_Eff
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
							' An open relief valve of type 3 uses the diaInput loss value rather
							' than the solver one. LossType 0 is a Cv, and LossType 7 is a Kv that
							' is converted to Cv. A negative RSpray gives the flag, and other loss
							' types call Cv_From_K_Arrow. A shut relief valve reports 0.
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								If JctObj(ValveJctIndex).JReliefValve.LossType = 0 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaInput) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
								ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = 7 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaInput) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
									Cv_Flow_Eff = Units_Mod.Kv_To_Cv(Cv_Flow_Eff)
								ElseIf JctObj(ValveJctIndex).JReliefValve.RSpray < 0 Then
									Cv_Flow_Eff = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								End If
								If AutoCVFactorNegitive And Cv_Flow_Eff > 0 Then
									TempArray(TempValveIndex) = Cv_Flow_Eff
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							Else
								TempArray(TempValveIndex) = 0.0#
							End If
						Else
							' Other valves take their Cv from the same sources as the CV case, and
							' a closed junction reports 0.
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then 'other components with a get cv by loss type
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
								Else
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
								End If
							End If
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = 0.0#
							ElseIf AutoCVFactorNegitive And Cv_Flow_Eff > 0 Then
								TempArray(TempValveIndex) = Cv_Flow_Eff
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						End If
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next
			' Reports Kv, following the CV case branch by branch. Each Cv is converted with
			' Cv_To_Kv, except that table or loss values already in Kv are used as they are.
			Case PFDBasicCompVar.outValveSumKc
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then 'control valve
							If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
								' A closed control valve gets -1, so the negative test below turns
								' it into the NA flag.
								kv = -1
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
								If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
									AutoCVFactorNegitive = False
								ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then 'Not using K but using the control valve table.
									Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
									AutoCVFactorNegitive = False
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								End If
								kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
								If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JControlValve.FullyOpenCV
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
									AutoCVFactorNegitive = False
								ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then 'Not using K but using the control valve table.
									' For the Kv loss type the table value is already a Kv and is
									' used unconverted.
									kv = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex)
									AutoCVFactorNegitive = False
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
								End If
							Else
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							End If
							If kv < 0 Or AutoCVFactorNegitive = True Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								TempArray(TempValveIndex) = kv
							End If
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								' For an open relief valve of type 3, a K loss type treats the
								' loss value as a Cv and converts it, and a Kv loss type uses it
								' directly as Kv. A negative RSpray or a choked state gives the NA
								' flag.
								If JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
								ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
									kv = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
								ElseIf JctObj(ValveJctIndex).JReliefValve.RSpray < 0 Or JctObj(ValveJctIndex).JReliefValve.IsChoked = True Then
									kv = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
								End If
								If kv < 0 Or AutoCVFactorNegitive = True Then
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									TempArray(TempValveIndex) = kv
								End If
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						Else
							' Other valves and three-way branches derive Cv as in the CV case and
							' convert it to Kv. A closed junction reports 0.
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then 'other components with a get cv by loss type
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
								Else
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
								End If
								kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							End If
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = 0.0#
							ElseIf kv < 0 Or AutoCVFactorNegitive = True Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								TempArray(TempValveIndex) = kv
							End If
						End If
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next
			' Raw Kv mirrors raw Cv: a value is stored only when AutoCVFactorNegitive is True and
			' Kv is positive. A shut relief valve of type 3 reports 0.
			Case PFDBasicCompVar.outValveSumKcRaw
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then 'control valve
							If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
								kv = -1
							ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
								AutoCVFactorNegitive = False
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								AutoCVFactorNegitive = False
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								AutoCVFactorNegitive = False
							ElseIf (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) AndAlso JctObj(ValveJctIndex).JControlValve.FullOpenLoss = 0 Then
								AutoCVFactorNegitive = False
							Else
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
								kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							End If
							If AutoCVFactorNegitive And kv > 0 Then
								TempArray(TempValveIndex) = kv
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						ElseIf ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
							If ReliefValveJctIsOpen(ValveJctIndex) = True Then
								If JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
									' The K loss type reads the diaInput loss value and converts
									' it from Cv. The Kv loss type reads the diaSolver value.
									Cv_Flow_Eff = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaInput) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
								ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
									kv = JctObj(ValveJctIndex).JReliefValve.LossValue(diaChangeEnum.diaSolver) * JctObj(ValveJctIndex).JReliefValve.LossMultiplierValue
								ElseIf JctObj(ValveJctIndex).JReliefValve.RSpray < 0 Then
									kv = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
									kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
								End If
								If AutoCVFactorNegitive And kv > 0 Then
									TempArray(TempValveIndex) = kv
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							Else
								TempArray(TempValveIndex) = 0.0#
							End If
						Else
							If JctObj(ValveJctIndex).JctType <> JunctionTypeEnum.THREE_WAY_VALVE Then 'other components with a get cv by loss type
								Cv_Flow_Eff = Cv_From_K_Arrow(ValveJctIndex, -1, AutoCVFactorNegitive, -1)
							Else
								If RowValveIndex(TempValveIndex) > 0 Then
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv1Solver
								Else
									Cv_Flow_Eff = JctObj(ValveJctIndex).JThreeWayValve.Cv2Solver
								End If
							End If
							kv = Units_Mod.Cv_To_Kv(Cv_Flow_Eff)
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = 0.0#
							ElseIf AutoCVFactorNegitive And kv > 0 Then
								TempArray(TempValveIndex) = kv
							Else
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							End If
						End If
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next
			' Reports Xt, using the same narrow blocking rule as the open-percent case.
			Case PFDBasicCompVar.outValveSumXt
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If (JctObj(ValveJctIndex).SpecialConditionSolver = 1 AndAlso JctObj(ValveJctIndex).SpecificJunctionType.ValveTypeSupportsOpenPct AndAlso JctObj(ValveJctIndex).SpecificJunctionType.OpenPctInfo.NumDataPoints < 2) _
								 Or (.JctClosedBy <> "" AndAlso Not IsObjClosedByItself(objtypesEnum.objtypeJct, .Number, .JctClosedBy)) _
								 Or .ModelStatus = gJCT_STATUS_CLOSED Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										' Valves with loss types 1 or 3 get the NA flag. Every
										' other loss type, named or not, returns XT at the solver
										' diameter.
										Select Case .JValve.LossType
											Case FunctionalLocationEnum.GlobeLoss_K, FunctionalLocationEnum.ManufData_Kv
												TempArray(TempValveIndex) = .JValve.XT(diaChangeEnum.diaSolver)
											Case 1, 3
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Case Else
												TempArray(TempValveIndex) = .JValve.XT(diaChangeEnum.diaSolver)
										End Select
									Case JunctionTypeEnum.CONTROL_VALVE
										If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED Or JctObj(ValveJctIndex).JctClosedBy <> "" Then 'check jct closed by field
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K Or JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
											' Control valves give XtSolver when fully open with K
											' or Kv loss. With the table option, they give the Xt
											' that GetXtFromCv assigns to the table's Cv, provided
											' the table has at least two points and YDataExists(3)
											' is true. Any other control-valve case gets the NA
											' flag.
											If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG Then
												TempArray(TempValveIndex) = .JControlValve.XtSolver
											ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
												If JctObj(ValveJctIndex).JControlValve.OpenPctInfo.NumDataPoints >= 2 And JctObj(ValveJctIndex).JControlValve.OpenPctInfo.YDataExists(3) Then
													Cv_Flow_Eff = Cv_Or_Kv_From_ControlValveTable(ValveJctIndex) 'use the control valve table
													TempArray(TempValveIndex) = .JControlValve.GetXtFromCv(Cv_Flow_Eff)
												Else
													TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
												End If
											Else 'can not get Xt
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											End If
										Else
											TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
										End If
									Case JunctionTypeEnum.CHECK_VALVE
										' Check valves follow the plain-valve rule. Relief valves
										' flag loss types 1, 3 and 12, and three-way valves get
										' the NA flag.
										Select Case .JCheckValve.LossType
											Case FunctionalLocationEnum.GlobeLoss_K, FunctionalLocationEnum.ManufData_Kv
												TempArray(TempValveIndex) = .JCheckValve.XtSolver
											Case 1, 3
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Case Else
												TempArray(TempValveIndex) = .JCheckValve.XtSolver
										End Select
									Case JunctionTypeEnum.RELIEF_VALVE
										Select Case .JReliefValve.LossType
											Case FunctionalLocationEnum.GlobeLoss_K, 5, FunctionalLocationEnum.ManufData_Kv, 8
												TempArray(TempValveIndex) = .JReliefValve.XtSolver
											Case 1, 3, 12
												TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
											Case Else
												TempArray(TempValveIndex) = .JReliefValve.XtSolver
										End Select
									Case JunctionTypeEnum.THREE_WAY_VALVE
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End Select
							End If
						End With
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next
			' Blocked rows get the NA flag, as in the other cases.
			Case PFDBasicCompVar.outValveSumLcv
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						If JctObj(ValveJctIndex).SpecialConditionSolver = 1 Or JctObj(ValveJctIndex).JctClosedBy <> "" Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then 'control valve
							' Control valves get the NA flag when closed, when table-driven, or
							' when fully open with K or Kv loss or zero FullOpenLoss. Only the
							' remaining case calls Cv_From_K_Arrow.
							If JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_CLOSED OrElse JctObj(ValveJctIndex).JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf JctObj(ValveJctIndex).JControlValve.CvKvFromTable = 1 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.GlobeLoss_K And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf JctObj(ValveJctIndex).JControlValve.LossType = FunctionalLocationEnum.ManufData_Kv And (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf (JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG Or JctObj(ValveJctIndex).ModelStatus = gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG) AndAlso JctObj(ValveJctIndex).JControlValve.FullOpenLoss = 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								' The row's value comes from Cv_From_K_Arrow's fourth argument,
								' which here is the row's own TempArray element. This branch makes
								' no other assignment to it.
								Cv_From_K_Arrow(ValveJctIndex, -1, True, TempArray(TempValveIndex))
							End If
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
							' A relief valve of type 3 must be open and must not use K or Kv loss
							' or have a negative RSpray. Other relief valves must not be closed
							' and must not use loss type K, Kv, 5 or 8.
							If ReliefValveType(ValveJctIndex) = 3 Then 'AERCO relief valve
								If ReliefValveJctIsOpen(ValveJctIndex) = True Then
									If JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.GlobeLoss_K Then
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									ElseIf JctObj(ValveJctIndex).JReliefValve.RSpray < 0 Then
										TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
									Else
										Cv_From_K_Arrow(ValveJctIndex, -1, True, TempArray(TempValveIndex))
									End If
								Else
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								End If
							Else
								If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								ElseIf JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.GlobeLoss_K OrElse JctObj(ValveJctIndex).JReliefValve.LossType = FunctionalLocationEnum.ManufData_Kv OrElse JctObj(ValveJctIndex).JReliefValve.LossType = 5 OrElse JctObj(ValveJctIndex).JReliefValve.LossType = 8 Then
									TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
								Else
									Cv_From_K_Arrow(ValveJctIndex, -1, True, TempArray(TempValveIndex))
								End If
							End If
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.CHECK_VALVE Then
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf JctObj(ValveJctIndex).JCheckValve.LossType = FunctionalLocationEnum.GlobeLoss_K OrElse JctObj(ValveJctIndex).JCheckValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Cv_From_K_Arrow(ValveJctIndex, -1, True, TempArray(TempValveIndex))
							End If
						ElseIf JctObj(ValveJctIndex).JctType = JunctionTypeEnum.VALVE Then
							If JctObj(ValveJctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf JctObj(ValveJctIndex).JValve.LossType = FunctionalLocationEnum.GlobeLoss_K OrElse JctObj(ValveJctIndex).JValve.LossType = FunctionalLocationEnum.ManufData_Kv Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Cv_From_K_Arrow(ValveJctIndex, -1, True, TempArray(TempValveIndex))
							End If
						Else
							TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
						End If
					Else 'ValveJctIndex > 0
						TempArray(TempValveIndex) = OutputVarVal
					End If 'ValveJctIndex > 0
				Next
			' Expansion factor Y from the live pipe pressures around the valve. The next three
			' cases repeat this computation, and each stores a different one of its intermediate
			' values.
			Case PFDBasicCompVar.outValveSumY
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								' Upstream pressure is the static pressure at end 2 of pipe 1.
								' Downstream is the junction's static pressure for exit-type
								' junctions, else the static pressure at end 1 of pipe 2.
								PressIn = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputPressureStatic(2)
								If Is_Exit_Type(ValveJctIndex) Then
									PressOut = JctObj(ValveJctIndex).OutputPressureStatic
								Else
									PressOut = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputPressureStatic(1)
								End If
								' The higher pressure is treated as upstream: the ratio is the
								' drop divided by it, and gamma comes from the pipe end on that
								' side. For example, 100 in and 80 out give a ratio of 20/100 =
								' 0.2.
								If PressIn > PressOut Then
									DeltaPress = PressIn - PressOut
									PressRatio = DeltaPress / PressIn
									GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
								Else
									DeltaPress = PressOut - PressIn
									PressRatio = DeltaPress / PressOut
									If .NumberOfPipes = 2 Then
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputGamma(1)
									Else
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
									End If
								End If
								' Xtp is the solver value held on the valve's type-specific data.
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										XtpValue = .JValve.XtpSolver
									Case JunctionTypeEnum.CONTROL_VALVE
										XtpValue = .JControlValve.XtpSolver
									Case JunctionTypeEnum.CHECK_VALVE
										XtpValue = .JCheckValve.XtpSolver
									Case JunctionTypeEnum.RELIEF_VALVE
										XtpValue = .JReliefValve.XtpSolver
								End Select
								' The limit is GammaVal / 1.4 × Xtp, the ratio is capped at it,
								' and Y = 1 − x / (3 × limit). With gamma 1.4 and Xtp 0.5 the
								' limit is 0.5. A ratio of 0.2 gives Y = 1 − 0.2/1.5 ≈ 0.867,
								' while a ratio of 0.6 is capped to 0.5 and gives Y ≈ 0.667.
								FkXt = GammaVal / 1.4 * XtpValue
								If PressRatio < FkXt Then
									XLimited = PressRatio
								Else
									XLimited = FkXt
								End If
								YFactor = 1 - XLimited / (3 * FkXt)
								TempArray(TempValveIndex) = YFactor
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Same computation as Y, but this case stores the capped ratio; in the example above,
			' a ratio of 0.6 is reported as 0.5.
			Case PFDBasicCompVar.outValveSumXChoked
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								PressIn = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputPressureStatic(2)
								If Is_Exit_Type(ValveJctIndex) Then
									PressOut = JctObj(ValveJctIndex).OutputPressureStatic
								Else
									PressOut = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputPressureStatic(1)
								End If
								If PressIn > PressOut Then
									DeltaPress = PressIn - PressOut
									PressRatio = DeltaPress / PressIn
									GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
								Else
									DeltaPress = PressOut - PressIn
									PressRatio = DeltaPress / PressOut
									If .NumberOfPipes = 2 Then
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputGamma(1)
									Else
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
									End If
								End If
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										XtpValue = .JValve.XtpSolver
									Case JunctionTypeEnum.CONTROL_VALVE
										XtpValue = .JControlValve.XtpSolver
									Case JunctionTypeEnum.CHECK_VALVE
										XtpValue = .JCheckValve.XtpSolver
									Case JunctionTypeEnum.RELIEF_VALVE
										XtpValue = .JReliefValve.XtpSolver
								End Select
								FkXt = GammaVal / 1.4 * XtpValue
								If PressRatio < FkXt Then
									XLimited = PressRatio
								Else
									XLimited = FkXt
								End If
								YFactor = 1 - XLimited / (3 * FkXt)
								TempArray(TempValveIndex) = XLimited
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Same computation, storing the uncapped ratio of the drop to the higher pressure; for
			' example, 100 and 40 give 0.6.
			Case PFDBasicCompVar.outValveSumXt_DP
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								PressIn = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputPressureStatic(2)
								If Is_Exit_Type(ValveJctIndex) Then
									PressOut = JctObj(ValveJctIndex).OutputPressureStatic
								Else
									PressOut = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputPressureStatic(1)
								End If
								If PressIn > PressOut Then
									DeltaPress = PressIn - PressOut
									PressRatio = DeltaPress / PressIn
									GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
								Else
									DeltaPress = PressOut - PressIn
									PressRatio = DeltaPress / PressOut
									If .NumberOfPipes = 2 Then
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputGamma(1)
									Else
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
									End If
								End If
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										XtpValue = .JValve.XtpSolver
									Case JunctionTypeEnum.CONTROL_VALVE
										XtpValue = .JControlValve.XtpSolver
									Case JunctionTypeEnum.CHECK_VALVE
										XtpValue = .JCheckValve.XtpSolver
									Case JunctionTypeEnum.RELIEF_VALVE
										XtpValue = .JReliefValve.XtpSolver
								End Select
								FkXt = GammaVal / 1.4 * XtpValue
								If PressRatio < FkXt Then
									XLimited = PressRatio
								Else
									XLimited = FkXt
								End If
								YFactor = 1 - XLimited / (3 * FkXt)
								TempArray(TempValveIndex) = PressRatio
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Same computation, storing the limit GammaVal / 1.4 × Xtp; for example, gamma 1.4 and
			' Xtp 0.5 give 0.5.
			Case PFDBasicCompVar.outValveSumXtG
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								PressIn = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputPressureStatic(2)
								If Is_Exit_Type(ValveJctIndex) Then
									PressOut = JctObj(ValveJctIndex).OutputPressureStatic
								Else
									PressOut = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputPressureStatic(1)
								End If
								If PressIn > PressOut Then
									DeltaPress = PressIn - PressOut
									PressRatio = DeltaPress / PressIn
									GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
								Else
									DeltaPress = PressOut - PressIn
									PressRatio = DeltaPress / PressOut
									If .NumberOfPipes = 2 Then
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(2)).OutputGamma(1)
									Else
										GammaVal = PipeObj(JctObj(ValveJctIndex).PipeIndex(1)).OutputGamma(2)
									End If
								End If
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										XtpValue = .JValve.XtpSolver
									Case JunctionTypeEnum.CONTROL_VALVE
										XtpValue = .JControlValve.XtpSolver
									Case JunctionTypeEnum.CHECK_VALVE
										XtpValue = .JCheckValve.XtpSolver
									Case JunctionTypeEnum.RELIEF_VALVE
										XtpValue = .JReliefValve.XtpSolver
								End Select
								FkXt = GammaVal / 1.4 * XtpValue
								If PressRatio < FkXt Then
									XLimited = PressRatio
								Else
									XLimited = FkXt
								End If
								YFactor = 1 - XLimited / (3 * FkXt)
								TempArray(TempValveIndex) = FkXt
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next
			' Reports the solver's Xtp for the valve type directly, without the pressure and gamma
			' steps.
			Case PFDBasicCompVar.outValveSumXtpSolv
				For TempValveIndex = StartIndex To EndIndex
					GetValveSumJctIndexOrValueFromOutFile(Index, TempValveIndex, RowValveIndex, OutType, TimeStep, UseOutFileVersion, ValveJctIndex, OutputVarVal)
					If ValveJctIndex > 0 Then
						With JctObj(ValveJctIndex)
							If .SpecialConditionSolver = 1 Or .JctClosedBy <> "" Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 3 And RowValveIndex(TempValveIndex) > 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							ElseIf .SpecialConditionSolver = 4 And RowValveIndex(TempValveIndex) < 0 Then
								TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
							Else
								Select Case .JctType
									Case JunctionTypeEnum.VALVE
										TempArray(TempValveIndex) = .JValve.XtpSolver
									Case JunctionTypeEnum.CONTROL_VALVE
										TempArray(TempValveIndex) = .JControlValve.XtpSolver
									Case JunctionTypeEnum.CHECK_VALVE
										TempArray(TempValveIndex) = .JCheckValve.XtpSolver
									Case JunctionTypeEnum.RELIEF_VALVE
										TempArray(TempValveIndex) = .JReliefValve.XtpSolver
								End Select
							End If
						End With
					Else
						TempArray(TempValveIndex) = OutputVarVal
					End If
				Next

			' Any output type not handled above fills the whole row range with the NA flag rather
			' than leaving earlier contents in place.
			Case Else
				For TempValveIndex = StartIndex To EndIndex
					TempArray(TempValveIndex) = GetSpecialOutputFlags(specialFlagNAInAllValuesCalc, False)
				Next

		End Select

	End Sub

End Module
