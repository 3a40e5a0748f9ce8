' Builds or refreshes the tank summary grid on the output form. For each selected tank summary
' parameter, in display order, it fetches one value or text per output item and adds it to
' tab-separated row strings. It then either builds the tab and grid from scratch or rewrites the
' existing cells in place. In combined multi-scenario display, rows are tinted by scenario and
' grouped wherever the object index changes. Finally, the transient tank tab is built only for an
' error-free transient analysis and removed in every other case.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Module SolveMod
	
	''' <summary>
	''' SetupOutput True creates the tab page and sizes the grid; False only rewrites cells, so it
	''' relies on an earlier setup call. A TimeStep below zero means no particular time, and zero or
	''' more adds the time text to the corner header.
	''' </summary>
	Private Sub DispGenTankData(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
		Dim N, J, GetData, k As Integer
		Dim MinValue, MaxValue As Double
		Dim OID As Integer
		Dim NumItems, NumRows, C As Integer
		Dim PID() As Integer
		Dim Header() As String
		Dim RowLabels As List(Of System.Text.StringBuilder)
		Dim VarIndexMSout() As Integer
		Dim ScenarioColor As Color
		Dim MultiScen, DataCombined As Boolean
		
		' MultiScen and DataCombined both follow MultiScenDisplay, but UseOutputFileOnly can
		' switch MultiScen on without turning on combined coloring and grouping.
		If (ComponentData.OutputData.MultiScenDisplay = 0) Then
			MultiScen = False
			DataCombined = False
		Else
			MultiScen = True
			DataCombined = True
		End If
		
		If UseOutputFileOnly Then
			MultiScen = True
		End If
		
		If ComponentData.NumberOfComponentTypes(2) = 0 Then Exit Sub
		
		If ComponentData.OutputData.NumTankSumParamsUsed <> 0 Then
			GlobalDeclarations.FORMMDI.displayStatus("Preparing Output -- Tank Results")
			Application.DoEvents()
			
			ReDim PID(ComponentData.OutputData.NumTankSumParamsUsed)
			ReDim Header(ComponentData.OutputData.NumTankSumParamsUsed)
			
			' N keeps PID, Header and grid columns 1-based and aligned, with column 0 left for row
			' labels; with three parameters, the second one lands in grid column 2.
			For J = 1 To ComponentData.OutputData.NumTankSumParamsUsed
				N = N + 1
				PID(N) = ComponentData.OutputData.DisplayOrderTankSum(J).ParamID
				Header(N) = ComponentData.OutputData.DisplayOrderTankSum(J).OutputDisplayUnits
				'Now set the column number for each variable display
				ComponentData.OutputData.DisplayOrderTankSum(J).GridColumn = N
			Next J
			
			NumItems = MSTankSumOutput.NumItems
			If NumItems = 0 Then Exit Sub
			ReDim VarIndexMSout(NumItems)
			For C = 1 To NumItems
				VarIndexMSout(C) = MSTankSumOutput(C)
			Next C
			' NumRows adds header row 0 to the item rows.
			NumRows = NumItems + 1
			If NumItems = 0 Then Exit Sub
			RowLabels = New List(Of System.Text.StringBuilder)()
			' Builders run from 0 to NumItems with index 0 unused, so builder C matches grid row
			' C.
			For k = 0 To NumItems
				RowLabels.Add(New System.Text.StringBuilder())
			Next
			' Each parameter appends one tab-ended cell to every row, so after this loop each
			' builder holds N cells in column order.
			For J = 1 To N
				If ComponentData.TankSumOutputParams(PID(J)).TextOnlyOutput Then
					Dim AllVars(NumItems) As String
					GetTankSumTextOnlyVars(NumItems, VarIndexMSout, AllVars, PID(J), -1)
					For C = 1 To NumItems
						RowLabels(C).Append(AllVars(C)).Append(ControlChars.Tab)
					Next C
				Else
					Dim AllVars(NumItems) As Double
					GetTankSumOutputVars(NumItems, VarIndexMSout, AllVars, PID(J), Header(J), -1, True, TimeStep, MultiScen)
					' The column's absolute min and max are passed to FormattedNumber, so every
					' value in the column is formatted against the same range.
					Find_MaxMin_AbsoluteValues_In_Array(AllVars, NumItems, MinValue, MaxValue)
					For C = 1 To NumItems
						OID = VarIndexMSout(C)
						' Values not above the GetSpecialOutputFlags threshold are shown as
						' special text rather than as numbers.
						If AllVars(C) > GetSpecialOutputFlags(0, True) Then
							RowLabels(C).Append(FormattedNumber(AllVars(C), MinValue, MaxValue, ComponentData.OutputData.Digits)).Append(ControlChars.Tab)
						Else
							RowLabels(C).Append(GetSpecialOutputText(AllVars(C))).Append(ControlChars.Tab)
						End If
					Next C
				End If
			Next J
			Err.Clear()
			
			If SetupOutput Then
				With FORMOutput.TAB_GeneralOutput
					Dim xtraTabPage As New RENVEVIATabPage
					Dim xtraTabPageSummary As RENVEVIATabPage
					xtraTabPageSummary = xtraTabPage
					xtraTabPageSummary.Name = "Tank_Summary"
					xtraTabPageSummary.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Summary", "", "", "", "", "", "")
					xtraTabPageSummary.Tag = FORMOutput.GridTagSummary(Output_Form.summarygridEnum.summarygridTank)
					xtraTabPageSummary.Controls.Add(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank))
					xtraTabPageSummary = Nothing
					.TabPages.Add(xtraTabPage)
				End With
			End If
			
			With FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank)
				If SetupOutput Then
					.Visible = False
					.Clear()
					.Tag = FORMOutput.GridTagSummary(Output_Form.summarygridEnum.summarygridTank)
					.Dock = DockStyle.Fill
					.InitRENVEVIAGrid(FORMOutput.Name, True)
					
					OID = 0
					.Rows = 1 'reset .rows to right value before setting it to the right values
					.Rows = NumRows
					.Cols = N + 1
				End If
				For C = 1 To NumItems
					If SetupOutput Then
						' Setup mode puts the row label in front and writes the whole
						' tab-delimited row across columns 0 to Cols-1 in one call. Update mode
						' writes the same text through Clip over row C, columns 0 to N.
						RowLabels(C).Insert(0, GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypeTankSummary, C, MultiScen, TimeStep) & ControlChars.Tab)
						.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, C, 0, C, .Cols - 1) = RowLabels(C).ToString()
						.InitCellDataStructForRow(C)
					Else
                        .row = C
                        .RowSel = C
                        .col = 0
                        .colsel = N
                        .Clip = GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypeTankSummary, C, MultiScen, TimeStep) & ControlChars.Tab & RowLabels(C).ToString()
					End If
					' RowData keeps each row's scenario object index, which the grouping loop
					' below compares row by row.
					.RowData(C) = MSTankSumOutput.CurrentScenarioObjIndex(C)
				Next C
				OID = 0
				For C = 1 To NumItems
					If DataCombined Then
						ScenarioColor = MSOutputScenarioColor(MSTankSumOutput.MSOutScenIndex(C))
						CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), ScenarioColor, C, 1, C, N)
					Else
						CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), Color.White, C, 1, C, N)
					End If
					If DataCombined Then
						' OID starts at 0, and each row whose index differs from the row before
						' becomes an outlined subtotal with a top border; indexes 4, 4, 7 mark
						' rows 1 and 3.
						If OID <> .RowData(C) Then
							.OutlineCol = 0
							.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
							.IsSubtotal(C) = True
							.DrawTopBorder(C, 0, C, N, 1)
						Else
							.IsSubtotal(C) = False
						End If
						OID = .RowData(C)
					End If
				Next C
				
				' With only the header row left, the tab is removed and the sub returns before the
				' transient step.
				If .Rows = 1 Then
					CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Tank_Summary")
					Exit Sub
				End If
				
				.Row = 0 'column 0 may gets resized when set to -1
				.col = 0
				
				If TimeStep < 0 Then
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
				Else
					Dim TimeString As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"
					TimeString &= vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False) & vbCrLf
					TimeString &= LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
					.Text = TimeString
				End If
				
				For J = 1 To N
					.col = J 
					.row = 0 'column 0 may gets resized when set to -1
					
					' A nonzero WrapHeaders picks the three-line header form.
					If ComponentData.OutputData.WrapHeaders = 0 Then
						.Text = ComponentData.TankSumOutputParams(PID(J)).HeaderText(Header(J))
					Else
						.Text = ComponentData.TankSumOutputParams(PID(J)).HeaderText3Lines(Header(J))
					End If
					
					.AutoSizeCol(J)
					
					If Not ComponentData.TankSumOutputParams(PID(J)).TextOnlyOutput Then
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, J, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					Else
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, J, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
					End If
					With ComponentData.TankSumOutputParams(PID(J))
						' ColData gets the unit index for the column's display units, or -1 when
						' the parameter has a negative UnitType.
						If .UnitType >= 0 Then
							GetData = GetUnitIndex(.UnitType, Header(J))
						Else
							GetData = -1
						End If
					End With
					.ColData(J) = GetData
				Next J
				If SetupOutput Then
					If DataCombined Then
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
					Else
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(Output_Form.summarygridEnum.summarygridTank), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
					End If
				End If
				.col = 0
				If DataCombined Then
					.AutoSizeCol(0)
					' Combined display widens column 0 by AutoDetectCount after autosizing.
					.ColWidth(0) = .ColWidth(0) + AutoDetectCount
				Else
					.AutoSizeCol(0)
				End If
				
				' Clears the current cell and scrolls to the first data cell before the grid is
				' shown again.
				.Row = -1
				.col = -1
				.TopRow = 1
				.LeftCol = 1
				.Visible = True
			End With
		End If
		
		' Also reached when no tank summary parameters are selected, but skipped by the earlier
		' exits.
		If GlobalDeclarations.FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
			If SetupOutput Then
				Call DispGenTankTransientData()
			End If
		Else
			CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Tank_Transient")
		End If
		
	End Sub
End Module
