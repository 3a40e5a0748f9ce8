Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module SolveMod

	''' <summary>
	''' Gives the time within the transient table, measured from the event start plus its offset.
	''' </summary>
	Friend Function GetLocalTransientTime(ByVal CurrentTime As Single, ByVal TransientData As RawDataSet, ByVal RepeatTransient As Boolean, Optional ByVal EventStartTime As Single = 0, Optional ByVal EventStartTimeOffset As Single = 0) As Single
		Dim Result As Single
		Result = CurrentTime - EventStartTime + EventStartTimeOffset
		With TransientData
			' The repeat test uses the raw CurrentTime, not the offset-adjusted Result. Example:
			' Min 2, Max 7 gives a span of 5; at CurrentTime 12 with no start or offset, the
			' remainder of 12 on 5 is 2, plus Min gives 4. Without repeat, Result is not held
			' inside Min to Max.
			If (CurrentTime > (.MaxXSolver - .MinXSolver) And RepeatTransient) Then Result = CommonNumbers.Remainder(Result, .MaxXSolver - .MinXSolver) + .MinXSolver
		End With
		GetLocalTransientTime = Result
	End Function

	Friend Function NumberOfJctEventMessages() As Int32
		Dim Count, JctIndex As Int32
		Count = 0
		For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
			' Totals over junctions 1 to MaxJctIndex; gives 0 when there are none.
			Count = Count + GlobalDeclarations.JctObj(JctIndex).NumTransientMessages
		Next JctIndex
		NumberOfJctEventMessages = Count
	End Function

	Friend Sub ClearSolverLegObjs()
		Dim LegIndex As Int32
		For LegIndex = 1 To NumSolverLegObjs
			SolverLegObj(LegIndex) = Nothing
		Next LegIndex
		SolverLegObj = Nothing
		NumSolverLegObjs = 0
	End Sub

	Friend Sub ClearSolverLoopObjs()
		Dim LoopIndex As Int32
		For LoopIndex = 1 To NumSolverLoopObjs
			SolverLoopObj(LoopIndex) = Nothing
		Next LoopIndex
		SolverLoopObj = Nothing
		NumSolverLoopObjs = 0
	End Sub

	Private Sub CreateLegsRecursive(ByRef StartJctIndex As Int32, ByRef StartPipeIndex As Int32, ByRef PipeDone() As Boolean, ByRef JctDone() As Boolean, ByRef IncludeClosed As Boolean, ByRef ReverseLegFlag As Boolean)
		'create a leg starting from the specified junction or from the specified pipe starting at the specified junction
		'recursive subroutine, calls itself if new pipes are added with additional junctions user may create new leg by adding other leg
		'Goes one way to the downstream end, then goes the other way to the upstream end

		Dim JctIndex1, PipeIndex1, JctIndex2, PipeIndex2, NewLegIndex As Int32
		'jct and pipe indeces start and end legs
		Dim StopLeg As Boolean = False
		Dim NewLegStartPipeAdded As Boolean = False
		Dim PipeIndex As Int32
		Dim ReverseLeg As Boolean = False

		NumSolverLegObjs = NumSolverLegObjs + 1

		' After ClearSolverLegObjs the array is Nothing and the count is 0, so the first leg
		' allocates afresh; slot 0 is never used.
		If NumSolverLegObjs = 1 Then
			ReDim SolverLegObj(NumSolverLegObjs)
		Else
			ReDim Preserve SolverLegObj(NumSolverLegObjs)
		End If
		SolverLegObj(NumSolverLegObjs) = New SolverLegObject()
		' Recursive calls below add more legs and move NumSolverLegObjs on, so this leg's slot is
		' kept here and used for everything after.
		NewLegIndex = NumSolverLegObjs

		If StartJctIndex > 0 Then
			With SolverLegObj(NewLegIndex)
				.AddJct(JctObj(StartJctIndex).Number, StartJctIndex, 0)
				JctDone(StartJctIndex) = True
				If (JctObj(StartJctIndex).JctType = JunctionTypeEnum.PUMP And Pump_Mod.PumpCtrlState(StartJctIndex) <= 3) Then .IsAPumpInLeg = True
			End With
		End If

		' With StartPipeIndex 0 the loop finds no next junction, so the leg holds only the start
		' junction.
		If (StartPipeIndex > 0) Then 'Starting pipe is known (not a loop)
			'If the first pipe flow is not into the initial junction & we know the initial junction, then invert the first pipe.
			If (PipeObj(StartPipeIndex).UpstreamJctIndex = StartJctIndex Or StartJctIndex = 0) Then '  Add the first pipe as positive
				SolverLegObj(NewLegIndex).AddPipe(PipeObj(StartPipeIndex).Number, StartPipeIndex)
			Else '  Add the first pipe as negative 
				' A negative index marks a pipe whose upstream end is not at the leg's entry; it
				' is used below to decide reversal.
				SolverLegObj(NewLegIndex).AddPipe(PipeObj(StartPipeIndex).Number, -StartPipeIndex)
				NewLegStartPipeAdded = True
			End If

			PipeDone(StartPipeIndex) = True

			' One closed pipe marks the whole leg as closed.
			If Not (String.IsNullOrEmpty(PipeObj(StartPipeIndex).PipeClosedBy)) Then SolverLegObj(NewLegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed

		End If

		JctIndex1 = StartJctIndex
		PipeIndex1 = StartPipeIndex

		Do 'loop continues so long as there is a pipe to define the next junction

			'Pipe index1 must be a positive pipe index
			If (PipeIndex1 > 0) Then
				JctIndex2 = PipeObj(PipeIndex1).GetOtherJctIndex(JctIndex1)
			Else
				JctIndex2 = 0
			End If

			If (JctIndex2 > 0) Then
				With JctObj(JctIndex2)

					'Check for a pump junction and if yes set IsAPump for the leg
					SolverLegObj(NewLegIndex).AddJct(.Number, JctIndex2, PipeIndex1)

					JctDone(JctIndex2) = True

					If (.JctType = 17 And Pump_Mod.PumpCtrlState(JctIndex2) <= 3) Then SolverLegObj(NewLegIndex).IsAPumpInLeg = True

					' A leg also ends at a junction with only one pipe.
					StopLeg = JctAtLegEndPoint(JctIndex2, IncludeClosed) Or (.NumberOfPipes = 1)

					If Not (StopLeg) Then
						'Find next pipe, Only look at pipes with positive index, we know the starting junction
						'NOTE:  this algorithm will only work for simple legs, does not work when Jct Pr is specified at two junctions
						PipeIndex2 = 0
						' Only the first eligible pipe carries this leg on; the pipe it arrived
						' by, pipes already done, and closed pipes (unless IncludeClosed) are
						' skipped.
						For PipeNum As Int32 = 1 To .NumberOfPipes
							Dim ReverseIndex As Boolean = False
							PipeIndex = GetNthPipeIndex(JctIndex2, PipeNum, ReverseIndex)
							If PipeIndex <> PipeIndex1 And PipeIndex > 0 Then
								If Not PipeDone(PipeIndex) Then
									If PipeObj(PipeIndex).PipeClosedBy = "" Or IncludeClosed Then
										PipeIndex2 = PipeIndex
										Exit For
									End If
								End If
							End If
						Next

						' With no pipe left to follow, the leg ends here even if the junction is
						' not an end point.
						If (PipeIndex2 = 0) Then
							StopLeg = True
						Else

							If (PipeObj(PipeIndex2).UpstreamJctIndex = JctIndex2) Then
								SolverLegObj(NewLegIndex).AddPipe(PipeObj(PipeIndex2).Number, PipeIndex2)
							Else
								SolverLegObj(NewLegIndex).AddPipe(PipeObj(PipeIndex2).Number, -PipeIndex2)
								NewLegStartPipeAdded = True
							End If

							PipeDone(PipeIndex2) = True
							PipeIndex1 = PipeIndex2

							If Not (String.IsNullOrEmpty(PipeObj(PipeIndex2).PipeClosedBy)) Then SolverLegObj(NewLegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed

						End If
					Else
						''StopLeg so start exploring other legs from this junction				
						For PipeNum As Int32 = 1 To .NumberOfPipes
							Dim ReverseIndex As Boolean = True
							PipeIndex = GetNthPipeIndex(JctIndex2, PipeNum, ReverseIndex)
							'check all pipes with a negative pipe index
							If System.Math.Abs(PipeIndex) <> PipeIndex1 And PipeIndex < 0 Then
								'Pipe has not been added to an existing leg
								PipeIndex = System.Math.Abs(PipeIndex)
								' PipeDone is tested again on each pass because an earlier
								' recursive call may already have taken this pipe into its own
								' leg.
								If Not PipeDone(PipeIndex) Then
									If PipeObj(PipeIndex).PipeClosedBy = "" Or IncludeClosed Then
										CreateLegsRecursive(JctIndex2, PipeIndex, PipeDone, JctDone, IncludeClosed, ReverseLegFlag)
									End If
								End If
							End If
						Next

					End If

				End With
			End If
			JctIndex1 = JctIndex2
		Loop Until (StopLeg Or JctIndex2 = 0) 'End search for pipes at downstream of a leg

		' ReverseLeg is a local set to False above, so this block always runs; legs made by the
		' recursive calls are already finished and are not flipped with this one.
		If Not ReverseLeg Then ' Flip leg if first flow component has an unspecified flow
			With SolverLegObj(NewLegIndex)

				If (.NumPipes > 0) Then		  'reverse leg if conditions are right
					' A leg whose first and last pipes both run against the leg direction is
					' flipped outright.
					If .PipeIndexSigned(1) < 0 And .PipeIndexSigned(.NumPipes) < 0 Then
						ReverseLeg = True
					End If

					' If only the first pipe runs against the leg, the junction at end point 1
					' decides: type 9 or 17, an open relief valve not closed by the transient, or
					' a single-pipe type 3 whose JFlowKnown.Position is 0.
					If .PipeIndexSigned(1) < 0 And Not ReverseLeg Then
						JctIndex2 = .JctIndexAtEndPoint(1)
						If JctIndex2 > 0 Then
							With JctObj(JctIndex2)
								Select Case .JctType
									Case 9, 17
										ReverseLeg = True
									Case 21
										If .JReliefValve.ValveType = ReliefValve.rvtypeEnum.RV_OPEN_Renamed And .SpecialCondition <> JunctionCommon.specialConditionPipeSolverEnum.SCSVClosedByTransient Then ReverseLeg = True
									Case 3
										If .JFlowKnown.Position = 0 And .NumberOfPipes = 1 Then ReverseLeg = True
								End Select
							End With
						End If
					End If

					' The same junction test is made at end point 2 when only the last pipe runs
					' against the leg.
					If (.PipeIndexSigned(.NumPipes) < 0) And Not ReverseLeg Then   'Check to see if upstream end of leg is element with no flow specified 
						JctIndex2 = .JctIndexAtEndPoint(2)
						If JctIndex2 > 0 Then
							With JctObj(JctIndex2)
								Select Case .JctType
									Case 9, 17
										ReverseLeg = True
									Case 21
										If .JReliefValve.ValveType = ReliefValve.rvtypeEnum.RV_OPEN_Renamed And .SpecialCondition <> JunctionCommon.specialConditionPipeSolverEnum.SCSVClosedByTransient Then ReverseLeg = True
									Case 3
										If .JFlowKnown.Position = 0 And .NumberOfPipes = 1 Then ReverseLeg = True
								End Select
							End With
						End If
					End If

					' Otherwise any backward pipe whose junction is type 17 flips the leg, and the
					' search stops at the first one found.
					If (NewLegStartPipeAdded) And Not (ReverseLeg) Then ''Check to see if end pipe is element with no flow specified
						For PipeNum As Int32 = 1 To .NumPipes
							If .PipeIndexSigned(PipeNum) < 0 Then
								If .JctIndex(PipeNum) > 0 Then
									With JctObj(.JctIndex(PipeNum))
										Select Case .JctType
											Case 17
												ReverseLeg = True
										End Select
									End With
								End If
								If ReverseLeg Then Exit For
							End If
						Next
					End If
				End If
			End With
		End If

		' Reversal is done once, after the whole leg is built, so the signs tested above are the
		' ones the walk gave.
		If ReverseLeg Then SolverLegObj(NewLegIndex).ReverseLeg()

	End Sub

	Private Sub DispGenOptWarnings(ByRef List1 As System.Windows.Forms.ListBox)
		Dim JctIndex, PipeIndex As Int32
		Dim JctCoefInd As Int32
		Dim StrLst As List(Of String)

		For JctCoefInd = 1 To GlobalDeclarations.MaxJctIndex
			JctIndex = SolveMod.JctIndexFromRow(JctCoefInd)
			' Only junctions with no solver special condition are checked, in grid row order.
			If (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CHECK_VALVE) And (GlobalDeclarations.JctObj(JctIndex).SpecialConditionSolver = JunctionCommon.specialConditionPipeSolverEnum.SCSNone) Then
				PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
				If (PipeIndex > 0) Then
					' The check uses the first connected pipe only and is skipped when that index
					' is not positive.
					If (GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe < 0) Then
						StrLst = New List(Of String)
						StrLst.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, False))
						GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.ChkValveNegPressure, StrLst, GlobalDeclarations.JctObj(JctIndex).Number, False)
					End If
				End If
			ElseIf (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE) And (GlobalDeclarations.JctObj(JctIndex).SpecialConditionSolver = JunctionCommon.specialConditionPipeSolverEnum.SCSNone) Then
				PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
				If (PipeIndex > 0) Then
					' A warning is raised when stagnation pressure at index 2 of the first pipe
					' reaches the relief valve's cracking pressure.
					If (GlobalDeclarations.PipeObj(PipeIndex).OutputPressureStag(2) >= GlobalDeclarations.JctObj(JctIndex).JReliefValve.PrCrack) Then
						StrLst = New List(Of String)
						StrLst.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, False))
						GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveUpstreamPressureAboveCracking, StrLst, GlobalDeclarations.JctObj(JctIndex).Number, False)
					End If
				End If
			ElseIf (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE) And (GlobalDeclarations.JctObj(JctIndex).SpecialConditionSolver = JunctionCommon.specialConditionPipeSolverEnum.SCSNone) Then
				' Fixed control valves of type CVFIXED_D are not checked.
				If (Not (GlobalDeclarations.JctObj(JctIndex).JControlValve.ValveType = ControlValve.CtrlValveType.CVFIXED_D)) Then
					Dim DPUnknown As Single = DP_Jct(JctIndex)
					' DP_Jct values at or below the special-output flag are markers, so only a
					' real negative drop raises the warning.
					If (DPUnknown < 0) And (DPUnknown > Common_Mod.GetSpecialOutputFlags(0, True)) Then
						StrLst = New List(Of String)
						StrLst.Add(GlobalDeclarations.JctObj(JctIndex).NumberAndName(False, 1, False))
						GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.CtrlValveAddedPressure, StrLst, GlobalDeclarations.JctObj(JctIndex).Number, False)
					End If
				End If
			End If
		Next JctCoefInd

	End Sub

	Private Sub DispPipeHTOutput(Optional ByRef SetupTables As Boolean = True)

		'fill display grid with pipe heat transfer data
		'Called by solve_main for heat transfer models

		'GRD_PipeHeatTransfer fixed cols 2.  The first column for the pipe name.  The second column for the results diagram button
		Dim DataCol(MaxPipeIndex) As Int32
		Dim PipeName(MaxPipeIndex) As String
		Dim PipeIndex As Int32

		'for output to grids
		Dim i As Int32
		Dim RowNumber As Int32
		Dim NumCols As Int32
		Dim Value() As Double
		Dim MaxValue, MinValue As Double
		Dim DisplayUnits() As String
		Dim ParamID() As Int32
		Dim NumCaption As String
		Dim NumExcludedRows As Int32 = 0
		Dim ExcludedRowNum() As Int32
		Dim ParamCount As Int32
		Dim TextOnly As Boolean = False
		Dim ColOffset As Int32
		Dim UnitIndex As Int32
		' One builder per grid row, indexed from 0 to MaxPipeIndex; row 0 is never filled.
		Dim StreamArray As New List(Of StringBuilder)
		Dim NumRows As Int32

		For RowNumber = 0 To MaxPipeIndex
			StreamArray.Add(New StringBuilder())
		Next RowNumber

		' With UseOutputFileOnly set, output values are requested as text only.
		If UseOutputFileOnly Then TextOnly = True

		NumCols = 0
		ColOffset = ComponentData.OutputData.ShowResultsDiagCol

		FORMOutput.GRD_PipeHeatTransfer.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
		FORMOutput.GRD_PipeHeatTransfer.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse

		ReDim ParamID(ComponentData.OutputData.NumPipeHTParamsUsed)
		ReDim DisplayUnits(ComponentData.OutputData.NumPipeHTParamsUsed)

		' GridColumn records each parameter's position without the results-diagram offset.
		For ParamCount = 1 To ComponentData.OutputData.NumPipeHTParamsUsed
			NumCols = NumCols + 1
			ParamID(NumCols) = ComponentData.OutputData.DisplayOrderPipeHT(ParamCount).ParamID
			DisplayUnits(NumCols) = ComponentData.OutputData.DisplayOrderPipeHT(ParamCount).OutputDisplayUnits
			ComponentData.OutputData.DisplayOrderPipeHT(ParamCount).GridColumn = NumCols
		Next ParamCount

		'set up rows and names for displayed pipes
		NumRows = 0
		NumExcludedRows = 0

		For i = 1 To MaxPipeIndex

			PipeIndex = PipeIndexFromRow(i)
			If (PipeObj(PipeIndex).ShowInOutput) Then
				'if pipe is shown in special output, show it on heat transfer output
				NumRows = NumRows + 1
				DataCol(NumRows) = PipeObj(PipeIndex).Number
				PipeName(NumRows) = Format(DataCol(NumRows), "###0")
				If PipeObj(PipeIndex).SpecialConditionSolver = 1 Then PipeName(NumRows) = ComponentData.WorkspacePref.ClosedJctSymbol.ToString().Trim() + PipeName(NumRows)
			Else
				NumExcludedRows = NumExcludedRows + 1
				' This holds pipe indexes, not grid rows, because Value below is indexed by pipe.
				ReDim Preserve ExcludedRowNum(NumExcludedRows)
				ExcludedRowNum(NumExcludedRows) = PipeIndex
			End If
		Next i

		' NumRows now counts the header row too, so the loops below run to NumRows - 1 and a value
		' of 1 means no pipe is shown.
		NumRows = NumRows + 1

		' With no parameters the grid is left untouched.
		If (NumCols = 0) Then Exit Sub

		FORMMDI.displayStatus("Preparing Output -- Pipe Heat Transfer Results")
		Application.DoEvents()

		With FORMOutput.GRD_PipeHeatTransfer
			.Visible = False
			' This drops the old data rows and keeps the header row.
			.Rows = 1

			' With no pipes shown the grid is collapsed and disabled, and no tab page is added.
			If (NumRows = 1) Then
				.Height = 15
				.Enabled = False
				Exit Sub
			End If

			' Columns are the pipe name, the optional results-diagram column, and one per
			' parameter.
			.Cols = NumCols + 1 + ColOffset
			.Tag = FORMOutput.GridTagPipeHeatTransfer

			.InitRENVEVIAGrid(FORMOutput.Name, True)

			.Enabled = True
		End With
		' Each call with SetupTables True adds another tab page.
		If SetupTables Then
			With FORMOutput.TAB_PipeOutput
				Dim TempTabPage As New RENVEVIATabPage()
				With TempTabPage
					.Name = "Pipe_Heat_Transfer_Table"
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Heat Transfer", "", "", "", "", "", "")
					.Tag = CommonStrings.ToSTR(-6)
					.Controls.Add(FORMOutput.GRD_PipeHeatTransfer)
					.BackColor = SystemColors.Control
				End With
				FORMOutput.GRD_PipeHeatTransfer.Dock = DockStyle.Fill
				.TabPages.Add(TempTabPage)
			End With
		End If

		' The leading tab moves each row's values past the results-diagram column.
		If ColOffset = 1 Then
			For RowNumber = 1 To MaxPipeIndex
				StreamArray(RowNumber).Append(vbTab)
			Next RowNumber
		End If

		For ParamCount = 1 To NumCols

			If (ComponentData.PipeHTOutputParams(ParamID(ParamCount)).TextOnlyOutput) Then
				Dim TextArray(MaxPipeIndex) As String
				GetPipeHTInputVars(TextArray, ParamID(ParamCount), 0)
				' Rows are counted over shown pipes in the same order as the name loop, so
				' StreamArray(n) lines up with PipeName(n).
				RowNumber = 0
				For i = 1 To MaxPipeIndex
					PipeIndex = PipeIndexFromRow(i)
					If (PipeObj(PipeIndex).ShowInOutput) Then
						RowNumber = RowNumber + 1
						StreamArray(RowNumber).Append(TextArray(PipeIndex) + vbTab)
					End If
				Next i
			Else

				'Not(TextOnlyOutput)
				ReDim Value(MaxPipeIndex)
				GetPipeHTOutputVars(Value, ParamID(ParamCount), DisplayUnits(ParamCount), 0, TextOnly, True)
				For i = 1 To NumExcludedRows
					' Excluded pipes are overwritten before the max and min scan.
					Value(ExcludedRowNum(i)) = -1.0E+30
				Next i

				Find_MaxMin_AbsoluteValues_In_Array(Value, MaxPipeIndex, MinValue, MaxValue)

				'Continuing for all params
				RowNumber = 0
				For i = 1 To MaxPipeIndex
					PipeIndex = PipeIndexFromRow(i)
					If (PipeObj(PipeIndex).ShowInOutput) Then
						RowNumber = RowNumber + 1
						' Parameter 89 is always shown in scientific format with Digits
						' significant figures; for example, Digits 4 gives "0.000E+00".
						If ParamID(ParamCount) = 89 Then NumCaption = "0." + New String("0"c, ComponentData.OutputData.Digits - 1) + "E+00"
						If (ParamID(ParamCount) = 89) Then
							StreamArray(RowNumber).Append(Format(Value(PipeIndex), NumCaption) + vbTab)
						ElseIf (Value(PipeIndex) > Common_Mod.GetSpecialOutputFlags(0, True)) Then
							StreamArray(RowNumber).Append(FormattedNumber(Value(PipeIndex), MinValue, MaxValue, ComponentData.OutputData.Digits) + vbTab)
						ElseIf (PipeObj(PipeIndex).SolutionStatus <> 0) Then
							StreamArray(RowNumber).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "") + vbTab)
						Else
							StreamArray(RowNumber).Append(GetSpecialOutputText(Value(PipeIndex)) + vbTab)
						End If
					End If
				Next i
			End If
		Next ParamCount

		Err.Clear()

		With FORMOutput.GRD_PipeHeatTransfer

			' . THIS ROUTINE ADDS THE PIPE AND APPROPRIATE CONDUCTOR HT VALUES TO THE GRID
			' . FOR NON TIME-DEPENDENT SUMMARY OUTPUT.
			For i = 1 To NumRows - 1
				.AddItem(PipeName(i) + vbTab + StreamArray(i).ToString())
				.InitCellDataStructForRow(i)
				' RowData holds the pipe index for the pipe number in this row.
				.RowData(i) = PipeIndexFromTag(DataCol(i))
			Next i

			For ParamCount = 1 To NumCols

				'id grid services column
				.Col = ParamCount + ColOffset
				.Row = 0
				If (ComponentData.OutputData.WrapHeaders = 0) Then
					.Text = ComponentData.PipeHTOutputParams(ParamID(ParamCount)).HeaderText(DisplayUnits(ParamCount))
				Else
					.Text = ComponentData.PipeHTOutputParams(ParamID(ParamCount)).HeaderText3Lines(DisplayUnits(ParamCount))
				End If
				.AutoSizeCol(.Col)


				If Not (ComponentData.PipeHTOutputParams(ParamID(ParamCount)).TextOnlyOutput) Then
					SetGridColAlignment(FORMOutput.GRD_PipeHeatTransfer, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
				Else
					SetGridColAlignment(FORMOutput.GRD_PipeHeatTransfer, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
				End If

				'fill .Col (Column) with numbers, rows have already been assigned numbers and sorted
				With ComponentData.PipeHTOutputParams(ParamID(ParamCount))
					If Not (.UnitType < 0) Then
						UnitIndex = GetUnitIndex(.UnitType, DisplayUnits(ParamCount))
					Else
						UnitIndex = -1
					End If
				End With
				' ColData holds the unit index for the column, or -1 when the parameter has no
				' unit type.
				.ColData(.Col) = UnitIndex
			Next ParamCount

			If (ColOffset <> 0) Then
				.Col = 1
				.Row = 0
				If (ComponentData.OutputData.WrapHeaders = 0) Then
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results Diagram", "", "", "", "", "", "")
				Else
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results", "", "", "", "", "", "") + vbCr + vbLf + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Diagram", "", "", "", "", "", "")
				End If
				For RowNumber = 1 To NumRows - 1
					.TextMatrix(RowNumber, .Col) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show", "", "", "", "", "", "")
				Next RowNumber
				SetGridColAlignment(FORMOutput.GRD_PipeHeatTransfer, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
				' The button column carries no unit.
				.ColData(.Col) = -1
				.AutoSizeCol((.Col))
				.ColWidth(.Col) = .ColWidth(.Col) + 10
				.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
			End If

			.Row = 0
			.Col = 0
			.ColData(0) = 0
			.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
			.AutoSizeCol(0)

			SetGridColAlignment(FORMOutput.GRD_PipeHeatTransfer, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

			.Row = -1 ' negative 1 seems to restore the default behavior
			.Col = -1 ' negative 1 seems to restore the default behavior
			.TopRow = 1
			.LeftCol = 1
		End With 'GRD_PipeHeatTransfer

	End Sub

End Module
