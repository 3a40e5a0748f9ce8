' Builds a transient output tab for junctions of type 15 that are marked for display, with one
' block of grid rows per junction and one row per saved time step. It first copies the selected
' parameter codes and units, then gathers the qualifying junctions in display-row order. It then
' fills one tab-separated text buffer per grid row by walking time steps and parameters, and
' finally appends those buffers to summary grid 6 and sets up headers, borders, alignment and the
' outline. Buffer indices and grid rows follow the same layout (block start plus time-step
' offset), so the fill loop and the AddItem loop must stay in step.
Option Strict Off
Option Explicit On

Partial Module SolveMod

	Private Sub DispGenHexTransientData()
		Dim OutputText As New List(Of System.Text.StringBuilder)
		Dim MaxHexNum As Integer, MaxCount As Integer
		Dim MinValue As Double, MaxValue As Double
		Dim JctIndex As Integer, CondIndex As Integer
		Dim k As Integer, OutputRow As Integer, NumHexOK As Integer, LastTimeIndex As Integer
		Dim TotalParamCount As Integer = 0

		MaxCount = ComponentData.NumberOfComponentTypes(15)

		If MaxCount = 0 Then Exit Sub
		If Not IsCurrentScenarioOutputDisplayed Then Exit Sub

		' Both arrays are used from index 1 up to the parameter count, leaving index 0 unused.
		Dim ParamCodes(ComponentData.OutputData.NumHexTransSumParamsUsed) As Integer
		Dim DsplUnits(ComponentData.OutputData.NumHexTransSumParamsUsed) As String

		Dim UnitIndex As Integer
		Dim Hdg As String
		Dim OutputCol As Integer
		Dim ExtraSpace As String
		Dim HexNum() As Integer, HexRawIndex() As Integer, HexTextNum() As String, HexJctNum() As Integer
		Dim j As Integer

		With ComponentData.OutputData
			For OutputCol = 1 To .NumHexTransSumParamsUsed
				TotalParamCount += 1
				ParamCodes(TotalParamCount) = .DisplayOrderHexTrans(OutputCol).ParamID
				DsplUnits(TotalParamCount) = .DisplayOrderHexTrans(OutputCol).OutputDisplayUnits
				' Every used parameter is copied in order, so GridColumn always ends up equal to
				' OutputCol.
				.DisplayOrderHexTrans(OutputCol).GridColumn = TotalParamCount
			Next
		End With
		NumHexOK = 0

		ReDim HexNum(MaxCount)
		ReDim HexJctNum(MaxCount)
		ReDim HexTextNum(MaxCount)
		ReDim HexRawIndex(MaxCount)

		' Junctions are visited in display-row order through JctIndexFromRow, which sets the order
		' of the blocks in the grid; HexRawIndex holds each junction's row in MSHexSumOutput for
		' the current scenario and is later used to look up status.
		For k = 1 To GlobalDeclarations.MaxJctIndex
			JctIndex = JctIndexFromRow(k)
			With GlobalDeclarations.JctObj(JctIndex)

				If .ShowInOutput And (.JctType = 15) Then
					NumHexOK = NumHexOK + 1
					HexNum(NumHexOK) = JctIndex
					HexJctNum(NumHexOK) = GlobalDeclarations.JctObj(JctIndex).Number
					HexTextNum(NumHexOK) = Format(HexJctNum(NumHexOK), "###0")
					HexRawIndex(NumHexOK) = MSHexSumOutput.GetRowFromTag(GlobalDeclarations.JctObj(JctIndex).Number, ComponentData.ScenarioMgr.CurrentNumber)
				End If
			End With
		Next k
		' With no visible junction of this type, no tab is created.
		If NumHexOK = 0 Then Exit Sub

		With GlobalDeclarations.FORMOutput
			' The grid stays hidden while it is rebuilt and is shown only at the end if it has
			' data.
			.GRDLST_Summary(6).Visible = False
			.GRDLST_Summary(6).Clear()
			.GRDLST_Summary(6).Tag = .GridTagSummary(6)
		End With
		GlobalDeclarations.FORMOutput.GRDLST_Summary(6).Dock = DockStyle.Fill
		GlobalDeclarations.FORMOutput.GRDLST_Summary(6).InitRENVEVIAGrid(GlobalDeclarations.FORMOutput.Name, True)

		' This is the number of saved time steps, using integer division; for example, 100 total
		' steps with a frequency of 10 gives 11 (steps 0, 10, through 100).
		MaxHexNum = (ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency) + 1
		OutputRow = NumHexOK * MaxHexNum  'Initialize so that user does not see row count going up and down

		' The buffer list gets total rows plus one entries, so index 0 (the header row) stays
		' unused and indices 1 to N line up with data rows; for example, 3 junctions with 11 steps
		' gives 34 buffers.
		For k = 0 To (OutputRow)
			OutputText.Add(New System.Text.StringBuilder)
		Next

		GlobalDeclarations.FORMOutput.GRDLST_Summary(6).Cols = TotalParamCount + 1
		GlobalDeclarations.FORMOutput.GRDLST_Summary(6).Enabled = True
		GlobalDeclarations.FORMOutput.GRDLST_Summary(6).Rows = OutputRow + 1
		With GlobalDeclarations.FORMOutput.GRDLST_Summary(6)

			For j = 1 To NumHexOK
				' Each junction records the first grid row of its block; for example, the second
				' junction with 11 steps starts at row 12.
				GlobalDeclarations.JctObj(System.Math.Abs(HexNum(j))).OutputSumTransGridStartRow = ((j - 1) * MaxHexNum) + 1
			Next
		End With

		LastTimeIndex = 0
		For k = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency
			LastTimeIndex = LastTimeIndex + 1
			For CondIndex = 1 To NumHexOK
				' Status is refreshed for every junction at this step before any values are
				' written, because the numeric branch below reads SolutionStatus to decide whether
				' to show "No Solution".
				GlobalDeclarations.JctObj(System.Math.Abs(HexNum(CondIndex))).SolutionStatus = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypeHexSummary, HexRawIndex(CondIndex), 60, k)
			Next CondIndex
			For OutputCol = 1 To TotalParamCount
				If (ComponentData.HexTransSumOutputParams(ParamCodes(OutputCol)).TextOnlyOutput) Then
					Dim StrValues(NumHexOK) As String
					GetHexSumTextOnlyVars(NumHexOK, HexNum, StrValues, ParamCodes(OutputCol), 0)
					For CondIndex = 1 To NumHexOK
						' Row is the block start plus the step offset; for example, junction 2, 11
						' steps per block, k = 30 and frequency 10 gives 11 + 1 + 3 = 15.
						OutputRow = ((CondIndex - 1) * MaxHexNum) + 1 + (k \ ComponentData.TransientControl.Frequency)
						OutputText(OutputRow).Append(StrValues(CondIndex)).Append(ControlChars.Tab)
					Next CondIndex
				Else
					Dim Values(NumHexOK) As Double
					GetHexSumOutputVars(NumHexOK, HexNum, Values, ParamCodes(OutputCol), DsplUnits(OutputCol), 0, True, k, False)
					' The minimum and maximum absolute values across all junctions at this step
					' are passed to FormattedNumber, so one column shares a single number format
					' for that step.
					Find_MaxMin_AbsoluteValues_In_Array(Values, NumHexOK, MinValue, MaxValue)
					For CondIndex = 1 To NumHexOK
						JctIndex = HexNum(CondIndex)
						OutputRow = ((CondIndex - 1) * MaxHexNum) + 1 + (k \ ComponentData.TransientControl.Frequency)
						' Values at or below the threshold from GetSpecialOutputFlags are treated
						' as flags rather than results: a nonzero status shows "No Solution", and
						' otherwise the flag's own text is shown.
						If (Values(CondIndex) > GetSpecialOutputFlags(0, True)) Then
							'FormattedNumber expects the values to be positive
							OutputText(OutputRow).Append(FormattedNumber(Values(CondIndex), MinValue, MaxValue, ComponentData.OutputData.Digits)).Append(ControlChars.Tab)
						Else
							If GlobalDeclarations.JctObj(JctIndex).SolutionStatus <> 0 Then
								OutputText(OutputRow).Append(GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")).Append(ControlChars.Tab)
							Else
								OutputText(OutputRow).Append(GetSpecialOutputText(Values(CondIndex))).Append(ControlChars.Tab)
							End If
						End If
					Next CondIndex
				End If
			Next OutputCol
		Next

		'Set the tabs
		Err.Clear()
		' The tab's Name is the key that RemoveTabFromTabStrip uses below to take the tab away
		' again when the grid has no data.
		With GlobalDeclarations.FORMOutput.TAB_GeneralOutput
			Dim NewTab As New RENVEVIATabPage
			With NewTab
				.Name = "Heat_Exchanger_Transient"
				.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient", "", "", "", "", "", "")
				.Tag = GlobalDeclarations.FORMOutput.GridTagSummary(6)
				.Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_Summary(6))
				.BackColor = System.Drawing.SystemColors.Control
			End With
			.TabPages.Add(NewTab)
		End With

		'Set the GridColors
		With GlobalDeclarations.FORMOutput.GRDLST_Summary(6)
			' The grid is cut back to the header row so that AddItem appends data rows in order,
			' making each new row number equal to the buffer index k.
			.Rows = 1 'Original Value
			.Cols = TotalParamCount + 1

			.OutlineCol = 0
			.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.Simple

			For j = 1 To NumHexOK
				LastTimeIndex = 0
				' Here LastTimeIndex moves in raw time steps (0, Frequency, 2×Frequency and so
				' on), matching the k values used when the buffers were filled.
				For k = ((j - 1) * MaxHexNum) + 1 To j * MaxHexNum
					CondIndex = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypeHexSummary, HexRawIndex(j), 61, LastTimeIndex)
					' Status codes 1 or 2 prefix the row label with ClosedJctSymbol; any other
					' code just indents the label by four spaces.
					If CondIndex = 1 Or CondIndex = 2 Then
						ExtraSpace = " " & CStr(ComponentData.WorkspacePref.ClosedJctSymbol)
						ExtraSpace = "    " & ExtraSpace.Trim
					Else
						ExtraSpace = "    "
					End If

					'Show the type, time and other options if the second time step
					.AddItem(ExtraSpace & HexTextNum(j) & " " & AddParen(GlobalDeclarations.FORMOutput.CurrentTimeText(LastTimeIndex, False), False) & ControlChars.Tab & OutputText(k).ToString)
					.InitCellDataStructForRow(k)
					' RowData keeps the junction index, so later code can map a grid row back to
					' its junction.
					.RowData(.Rows - 1) = HexNum(j)
					' The time-zero row of each block is marked as a subtotal, so the outline bar
					' on column 0 can group the block's later rows under it.
					If (LastTimeIndex = 0) Then
						.IsSubtotal(.Rows - 1) = True
					Else
						.IsSubtotal(.Rows - 1) = False
					End If
					LastTimeIndex = LastTimeIndex + ComponentData.TransientControl.Frequency
				Next k
			Next j
			.DrawTopBorder(1, 0, 1, TotalParamCount, 1)

			' A border is drawn above the first row of each block after the first; for example,
			' with 11 steps these are rows 12 and 23.
			For OutputRow = MaxHexNum To ((NumHexOK - 1) * MaxHexNum) Step MaxHexNum
				.DrawTopBorder(OutputRow + 1, 0, OutputRow + 1, TotalParamCount, 1)
			Next


			If .Rows = 1 Then
				'No Data so eliminate the summary tab
				RemoveTabFromTabStrip(GlobalDeclarations.FORMOutput.TAB_GeneralOutput, "Heat_Exchanger_Transient")
			Else
				.Row = 0
				.Col = 0
				Hdg = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, "Heat Exchanger", "", "", "", "", "", "") & vbNewLine & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "") & vbNewLine & AddParen(GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", ""), False)
				.Text = Hdg

				SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_Summary(6), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)

				.AutoSizeCol(0)
				.ColWidth(0) = .ColWidth(0) + AutoDetectCount
				'Set names across row1.
				For OutputCol = 1 To TotalParamCount

					.Col = OutputCol
					.Row = 0
					' WrapHeaders chooses between single-line and three-line header text.
					If ComponentData.OutputData.WrapHeaders = False Then
						.Text = ComponentData.HexTransSumOutputParams(ParamCodes(OutputCol)).HeaderText(DsplUnits(OutputCol))
					Else
						.Text = ComponentData.HexTransSumOutputParams(ParamCodes(OutputCol)).HeaderText3Lines(DsplUnits(OutputCol))
					End If

					.AutoSizeCol(OutputCol)

					' Numeric columns are right-aligned and text-only columns are left-aligned.
					If (Not ComponentData.HexTransSumOutputParams(ParamCodes(OutputCol)).TextOnlyOutput) Then
						SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_Summary(6), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, OutputCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					Else
						SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_Summary(6), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, OutputCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					End If

					With ComponentData.HexTransSumOutputParams(ParamCodes(OutputCol))
						' A negative UnitType means the parameter has no unit, so ColData stores
						' -1 instead of a unit index.
						If .UnitType >= 0 Then
							UnitIndex = GetUnitIndex(.UnitType, DsplUnits(OutputCol))
						Else
							UnitIndex = -1
						End If
					End With
					.ColData(OutputCol) = UnitIndex
				Next OutputCol

				' The outline is collapsed, the current cell is set to -1, and the view scrolls to
				' the first data cell before the grid is made visible.
				CollapseEntireGrid(GlobalDeclarations.FORMOutput.GRDLST_Summary(6))
				.Row = -1
				.Col = -1
				.TopRow = 1
				.LeftCol = 1
				.Visible = True
			End If
		End With
	End Sub
End Module
