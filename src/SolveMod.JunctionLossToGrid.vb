' Reports junction results after a solve. It adds messages for junctions whose transient data was
' extrapolated. CalcFinalDP fills the per-pipe inlet and outlet stagnation pressure drops, DP_In
' and DP_Out, either from the solver state or from stored output variables.
' PrintJunctionLossToGrid reads those arrays, together with K values, into the junction loss grid,
' so the arrays should be current before it is called. UpdateOptimizationParameters refreshes the
' automated-sizing constraints and objective.
Option Strict Off
Option Explicit On

Imports System.Math
Imports RENVEVIA

Partial Module SolveMod
#Region "Variables"

#End Region
#Region "Iterative Solver - Initialization and Perturbations"
	Private Sub ChkArtificialTransients_DEAD()
	End Sub

	''' <summary>Checks the junctions for extrapolated transient data and adds the matching messages</summary>
	Private Sub ChkExtrapolatedTransientData()
		Dim index, JctIdx As Integer
		Dim MsgArray As List(Of String)

		' Rows 1..MaxJctIndex are mapped to junction indices through JctIndexFromRow, so messages
		' come out in row order rather than storage order.
		For index = 1 To MaxJctIndex
			JctIdx = JctIndexFromRow(index)
			If JctObj(JctIdx).TransientDataExtrapolated Then
				' Each flagged junction gets its own new list, because addMessage is handed the
				' list itself.
				MsgArray = New List(Of String)
				' The same junction is reported as either "extrapolated" or "not extended to stop
				' time", depending on whether the ExtrapolateData preference is on.
				If ComponentData.GeneralPref.ExtrapolateData Then
					MsgArray.Add(JctObj(JctIdx).NumberAndName(False, 1, False))
					MessageManager.addMessage(MessageMgr.messageTypeEnum.JctExtrapolatedTrans, MsgArray, JctObj(JctIdx).Number, False)
				Else
					MsgArray.Add(JctObj(JctIdx).NumberAndName(False, 1, False))
					MessageManager.addMessage(MessageMgr.messageTypeEnum.TransNotExtendToStop, MsgArray, JctObj(JctIdx).Number, False)
				End If
			End If
		Next index
	End Sub


#End Region

#Region "Print Junction Pressure Loss to Output Grid"

	''' <summary>Prints the pressure loss across the elements to the Junction Output grid</summary>
	''' <param name="SetupOutput">True = add the rows while setting up the grid, False = update the existing rows</param>
	Friend Sub PrintJunctionLossToGrid(Optional ByRef SetupOutput As Boolean = True, Optional ByVal TimeStep As Integer = -1)
		Dim jctnum, jctidx, pipeidx, j, MaxCols As Integer
		Dim ColSpan As Integer
		Dim PrintThisPipe As Boolean
		Dim PipeFlow As Integer
		Dim DP, DPConv As Single
		Dim SpdValue As Single
		Dim ColOfFlow, ColOfPressure, ColOfKPipe As Integer
		Dim PressUnit, SpdUnit As String
		Dim ZeroK, ColHeaderFound, WriteIfAnyNonZero As Boolean
		Dim DirectionStr As String
		Dim UseOutputFileOnlyWasOn As Boolean = False
		' ZeroK stays False throughout this method, so every "Or ZeroK" test below reduces to its
		' parameter check alone.
		ZeroK = False
		' TimeStep = -1 signals that there is no time step information
		If UseOutputFileOnly Then
			If TimeStep < 0 Then
				TimeStep = 0 '-> JunctionFlowsPopulated assumes a 0 timestep if UseOutputFileOnly is on
				UseOutputFileOnlyWasOn = True
			End If
		End If
		' Columns 0 to 2 hold the junction number, pipe number and direction, so data columns
		' start at 3 in the order pressure, K, flow. For example, parameters 6 and 11 used but 38
		' not give ColOfPressure=3, ColOfKPipe=4, ColOfFlow=0 and MaxCols=5.
		Dim MaxUserCols As Integer = 3
		MaxCols = MaxUserCols

		ColOfFlow = 0
		ColOfPressure = 0
		ColOfKPipe = 0

		If IsJctOutputParameterUsed(6) Or ZeroK Then
			ColOfPressure = MaxCols
			MaxCols += 1
			'Find units of the pressure output parameter
			If IsJctOutputParameterUsed(6) Then PressUnit = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypeJct, 6) Else If IsJctOutputParameterUsed(5) Then PressUnit = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypeJct, 5) Else PressUnit = ComponentData.ParameterData.PreferredUnits(11)
		End If
		If IsJctOutputParameterUsed(11) Or ZeroK Then
			ColOfKPipe = MaxCols
			MaxCols += 1
			'Find units of the K output parameter
			If IsJctOutputParameterUsed(11) Then SpdUnit = GetOutputUnitsForType(ComponentData.objtypesEnum.objtypeJct, 11) Else SpdUnit = ComponentData.ParameterData.PreferredUnits(0)
		End If

		If IsJctOutputParameterUsed(38) Or ZeroK Then
			ColOfFlow = MaxCols
			MaxCols += 1
		End If

		' Setup rebuilds the grid with only the header row and adds rows as it goes. Update mode
		' stops redrawing and overwrites existing rows in place; redraw is switched back on at the
		' end.
		If SetupOutput Then
			With FORMOutput.GRD_JunctionLoss
				.Visible = False
				.Clear()
				.Rows = 1 'ONE HEADER ROW
				.Cols = MaxCols

				.Dock = DockStyle.Fill
				.InitRENVEVIAGrid(FORMOutput.Name, True)
				FORMOutput.GRD_JunctionLoss.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
			End With
		Else
			FORMOutput.GRD_JunctionLoss.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
		End If

		Dim RowCount As Integer = 0
		For jctidx = 1 To MaxJctIndex
			jctnum = JctIndexFromRow(jctidx)
			With JctObj(jctnum)
				If .ShowInOutput = 0 Then Continue For 'not in output list
				' print at least one line for each jct with 3 or more pipes
				If Not (.NumberOfPipes > 2 Or .JctType = 1 And System.Math.Abs(.FlowJct) > 0.00000001 Or .JctType = 16 And .JctEqnNumber > 0 Or .JctType = 4 And .NumberOfPipes > 1 Or .JctType = 24 And .NumberOfPipes > 1 Or .JctType = 2 And .NumberOfPipes > 1) Then Continue For

				' Check if any KValves <> 0 before calculating (Makes sure that an exploded tee wye does not print zeros in the junction loss table when that jct is cut-closed
				WriteIfAnyNonZero = False
				' A junction whose K values are all zero is skipped, unless it is type 7 with a
				' LossType other than 2.
				If AllZeroK(jctnum, TimeStep, True) = False Then
					WriteIfAnyNonZero = True
				Else
					If .JctType = 7 Then
						If .JTeeWye.LossType <> 2 Then WriteIfAnyNonZero = True
					Else
						If ZeroK = True Then WriteIfAnyNonZero = True
					End If
				End If
				If WriteIfAnyNonZero = False Then Continue For
				ColHeaderFound = False
				For j = 1 To .NumberOfPipes

					PrintThisPipe = False
					' A positive signed index takes the pipe's outlet drop DP_Out and labels the
					' row "In". A negative one takes DP_In and labels it "Out". A zero index
					' leaves DPConv holding its previous value.
					PipeFlow = .PipeIndexSigned(j)
					pipeidx = System.Math.Abs(PipeFlow)
					DirectionStr = ""
					If PipeFlow > 0 Then
						DPConv = DP_Out(pipeidx)
						DirectionStr = "P" & ToSTR(PipeObj(pipeidx).Number) & vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "In", "", "", "", "", "", "")
					ElseIf PipeFlow < 0 Then
						DPConv = DP_In(pipeidx)
						DirectionStr = "P" & ToSTR(PipeObj(pipeidx).Number) & vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Out", "", "", "", "", "", "")
					End If

					' Only the junction's first printed row carries its number. Later rows start
					' with an empty cell, so each junction reads as a block.
					If ColHeaderFound = False Then
						DirectionStr = ToSTR(JctObj(jctnum).Number) & vbTab & DirectionStr
					Else
						DirectionStr = vbTab & DirectionStr
					End If

					'set the string to print column by column
					If ColOfPressure > 0 Then
						' The drop is converted from base units ("" as the source) into the chosen
						' display unit before formatting.
						DP = ConvertPressure(DPConv, "", PressUnit, -1)
						PrintThisPipe = True
						DirectionStr = DirectionStr & vbTab & FormattedNumber(DP, System.Math.Abs(DP), System.Math.Abs(DP), ComponentData.OutputData.Digits)
					End If

					If ColOfKPipe > 0 Then
						' In output-file mode K comes from the stored per-end arrays, chosen by
						' the same flow sign. Otherwise KJct computes it from the pipe's current
						' output flow at this time step.
						If UseOutputFileOnly Then
							If PipeFlow > 0 Then
								SpdValue = KPipe_Out(pipeidx)
							ElseIf PipeFlow < 0 Then
								SpdValue = KPipe_In(pipeidx)
							End If
						Else
							SpdValue = KJct(jctnum, pipeidx, PipeObj(pipeidx).OutputFlowPipe, 0, TimeStep, 0)
						End If
						PrintThisPipe = True
						DirectionStr = DirectionStr & vbTab & FormattedNumber(SpdValue, SpdValue, SpdValue, ComponentData.OutputData.Digits)
					End If

					' A row is written only when a pressure or K column exists. With neither, the
					' junction produces no rows, and ColHeaderFound stays False.
					If PrintThisPipe Then
						With FORMOutput.GRD_JunctionLoss
							RowCount += 1
							' Update mode writes the tab-separated string across columns 0..Cols-1
							' of row RowCount through Clip. This relies on the same junctions and
							' pipes passing the filters as during setup, so that row numbers line
							' up.
							If SetupOutput Then
								.AddItem(DirectionStr)
								.InitCellDataStructForRow(RowCount)
							Else
								ColSpan = .Cols - 1
								.Row = RowCount
								.RowSel = RowCount
								.Col = 0
								.ColSel = ColSpan
								.Clip = DirectionStr
							End If
							If Not ColHeaderFound Then
								' A top border separates junction groups, and is skipped for the
								' first data row.
								If RowCount > 1 Then .DrawTopBorder(RowCount, 0, RowCount, .Cols - 1, 1)
							End If
						End With

						ColHeaderFound = True
					End If

				Next j
			End With
		Next jctidx

		With FORMOutput.GRD_JunctionLoss
			' If setup added no data rows, the table is hidden and its tab removed.
			If .Rows = 1 And SetupOutput Then
				.Visible = False
				RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Multiple_Loss_Table")
			Else
				' Set values of certain cells
				.Row = 0
				.Col = 0
				' The corner header shows the time above "Jct" only when a real time step was
				' supplied.
				If TimeStep < 0 Or UseOutputFileOnlyWasOn Then
					'No Time information known so just show "jct"
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
				Else
					Dim TimeString As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"
					TimeString = TimeString & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
					TimeString = TimeString & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
					.Text = TimeString
				End If
				SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
				.AutoSizeCol(0)
				.Col = 1
				.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & vbCrLf & "#"
				SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
				.AutoSizeCol(.Col)
				.Col = 2
				.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Dir.", "", "", "", "", "", "")
				SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
				.AutoSizeCol(.Col)
				If ColOfKPipe > 0 Then
					.Col = ColOfKPipe
					.Text = ComponentData.JctOutputParams(11).HeaderText(SpdUnit)
					SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					.AutoSizeCol(.Col)
				End If
				If ColOfPressure > 0 Then
					.Col = ColOfPressure
					.Text = ComponentData.JctOutputParams(6).HeaderText(PressUnit)
					SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					.AutoSizeCol(.Col)
				End If
				If ColOfFlow > 0 Then
					.Col = ColOfFlow
					.Text = ComponentData.JctOutputParams(38).HeaderText("")
					SetGridColAlignment(FORMOutput.GRD_JunctionLoss, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					.AutoSizeCol(.Col)
				End If
			End If

			' Clearing the selection and scrolling to the first data cell leaves the grid showing
			' its top-left after the rewrite.
			.Row = -1
			.Col = -1
			.TopRow = 1
			.LeftCol = 1

			If Not SetupOutput Then
				.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
			End If
		End With
	End Sub

	''' <summary>Function to determine the flow dependent pressure loss across the elements
	''' in the system for the current flow conditions</summary>
	Friend Sub CalcFinalDP(Optional ByVal DisplayingResults As Boolean = False, Optional ByRef TimeStep As Integer = -1)
		Dim UpIdx, PipeIdx, DwnIdx, OtherPipeIdx, LegNum As Integer
		' When displaying results from the output file, variables 191 and 192 are read as the
		' inlet and outlet drops. They are narrowed to Single for DP_In and DP_Out, indexed
		' 1..MaxPipeIndex.
		If DisplayingResults AndAlso UseOutputFileOnly Then
			Dim DPInValues(MaxPipeIndex) As Double
			Dim DPOutValues(GlobalDeclarations.MaxPipeIndex) As Double

			Dim GetVarIndex As Integer = 191

			Dim VariableUnits As String = String.Empty
			Dim PrecisionUsed As Integer = 0
			Dim SpatialExtrapolationFlag As Boolean = False
			Dim SuppressMessages As Boolean = False

			GetPipeOutputVars(DPInValues, GetVarIndex, VariableUnits, PrecisionUsed, SpatialExtrapolationFlag, SuppressMessages, TimeStep, True)

			GetVarIndex = 192

			VariableUnits = String.Empty
			PrecisionUsed = 0
			SpatialExtrapolationFlag = False
			SuppressMessages = False

			GetPipeOutputVars(DPOutValues, GetVarIndex, VariableUnits, PrecisionUsed, SpatialExtrapolationFlag, SuppressMessages, TimeStep, True)

			For PipeIdx = 1 To MaxPipeIndex
				DP_In(PipeIdx) = CSng(DPInValues(PipeIdx))
				DP_Out(PipeIdx) = CSng(DPOutValues(PipeIdx))
			Next PipeIdx
		Else


			' loop through each pipe
			For PipeIdx = 1 To MaxPipeIndex
				' Otherwise the drops are derived from the solver's stagnation pressures, one pipe
				' at a time, using the pipe's upstream and downstream junctions.
				GetPipeUpDownJcts(PipeIdx, UpIdx, DwnIdx)
				' Both drops are zeroed first, so any end whose K is zero keeps a drop of 0.
				If PipeObj(PipeIdx).OutputFlowPipe <> 0 Then
					DP_In(PipeIdx) = 0
					DP_Out(PipeIdx) = 0
					' get the inlet pressure drop
					If PipeObj(PipeIdx).ChokeStatus = ChokeParams.CHOKED_REGULAR And PipeObj(PipeIdx).OutputFlowPipe < 0 Then
						DP_In(PipeIdx) = GetChokedJctStagPressureDrop(PipeIdx)
					Else
						' The inlet drop is junction stagnation pressure minus the pipe's end-1
						' stagnation pressure. At a two-pipe junction it is left at 0 if the other
						' pipe is regularly choked.
						If KJct(UpIdx, PipeIdx, PipeObj(PipeIdx).OutputFlowPipe, 0, -1, 0) <> 0 Then
							If JctObj(UpIdx).NumberOfPipes <> 2 Then
								DP_In(PipeIdx) = JctObj(UpIdx).OutputPressureStag - PipeObj(PipeIdx).OutputPressureStag(1)
							Else
								If JctObj(UpIdx).PipeIndex(1) = PipeIdx Then
									OtherPipeIdx = JctObj(UpIdx).PipeIndex(2)
								Else
									OtherPipeIdx = JctObj(UpIdx).PipeIndex(1)
								End If
								If PipeObj(OtherPipeIdx).ChokeStatus <> ChokeParams.CHOKED_REGULAR Then
									DP_In(PipeIdx) = JctObj(UpIdx).OutputPressureStag - PipeObj(PipeIdx).OutputPressureStag(1)
								End If
							End If
						End If

					End If

					' get the outlet pressure drop
					If PipeObj(PipeIdx).ChokeStatus = ChokeParams.CHOKED_REGULAR And PipeObj(PipeIdx).OutputFlowPipe >= 0 Then
						DP_Out(PipeIdx) = GetChokedJctStagPressureDrop(PipeIdx)
					Else
						' The outlet drop is the pipe's end-2 stagnation pressure minus the
						' downstream junction's.
						If KJct(DwnIdx, PipeIdx, PipeObj(PipeIdx).OutputFlowPipe, 0, -1, 0) <> 0 Then
							DP_Out(PipeIdx) = PipeObj(PipeIdx).OutputPressureStag(2) - JctObj(DwnIdx).OutputPressureStag
						End If
					End If


					' A control valve that is not in the inadequate state, or a pump, at the
					' upstream junction overrides DP_In with the plain pressure difference,
					' whatever the K or choke checks gave.
					If JctObj(UpIdx).JctType = JunctionTypeEnum.CONTROL_VALVE And (JctObj(UpIdx).GetJctState <> jctstatusEnum.jctstatusInadequate) Then
						' for a backflow preventer the first pipe is really pipe(2)
						' so there should be no pressure drop across pipe(1)
						DP_In(PipeIdx) = JctObj(UpIdx).OutputPressureStag - PipeObj(PipeIdx).OutputPressureStag(1)
					Else
						If JctObj(UpIdx).JctType = JunctionTypeEnum.PUMP Then
							DP_In(PipeIdx) = JctObj(UpIdx).OutputPressureStag - PipeObj(PipeIdx).OutputPressureStag(1)
						End If
					End If
				Else
					' Zero-flow pipes are reset to 0, except those in dependent-direct legs, which
					' keep their previous values.
					LegNum = PipeObj(PipeIdx).PipeInWhichLeg
					If SolverLegObj(LegNum).LegType <> SolverLegObject.legtypeEnum.legtypeDependentDirect Then
						DP_In(PipeIdx) = 0
						DP_Out(PipeIdx) = 0
					End If
				End If
			Next PipeIdx
		End If
	End Sub
#End Region

#Region "Automated sizing - Update OF & Constraints"

	''' <summary>Updates the objfun and constraint values</summary>
	Private Sub UpdateOptimizationParameters(ByRef SetObjectiveScale As Boolean)
		' The optimize mode updates only when automated sizing is in use, while GSC mode updates
		' unconditionally. Both run the same order: solver-failed status, then constraints, then
		' the objective, then the debug write.
		If IsAutomatedSizingUsedAny() Then
			If Optimization_Mod.OptimizationUse = Optimization_Mod.OptimizationUseEnum.OptimizationUseOptimize Then
				SetSolverFailedStatus()
				Optimization_Mod.UpdateConstraintValues()
				Optimization_Mod.UpdateObjectiveFunction(SetObjectiveScale)
				WriteOptDebug(SetObjectiveScale)
			End If
		End If
		If Optimization_Mod.OptimizationUse = Optimization_Mod.OptimizationUseEnum.OptimizationUseGSC Then
			SetSolverFailedStatus()
			Optimization_Mod.UpdateConstraintValues()
			Optimization_Mod.UpdateObjectiveFunction(SetObjectiveScale)
			WriteOptDebug(SetObjectiveScale)
		End If
	End Sub
#End Region

End Module
