Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraTab
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports RENVEVIALib
Partial Module SolveMod



	''' <summary>
	''' Fills the heat exchanger summary grid. With SetupOutput True it adds the tab page and
	''' rebuilds the grid; with False it only rewrites the cell text of rows already in the grid. A
	''' negative TimeStep means average values.
	''' </summary>
	Private Sub DispGenHexData(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = - 1)
		'Purpose- Output for heat exchangers
		'
		'Modification history:
		'
		'   Date        Reason
		'   4/02/15     Use output file text generated in call model when applicable
		'
		Dim HexSumParamIDs() As Integer
		Dim OutputUnits() As String
		Dim OutputCounter As Integer
		Dim NumParamsSpecifiedForOutput As Integer
		Dim ParameterID, i, ObjIndex, ColWidth, NumberOfPoints As Integer
		Dim NumHexSumParamsToDisplay, StringLen, ParamID As Integer
		Dim ParamIndex As Integer
		Dim NextParamOutputPts() As String
		Dim UnitType, UnitIndex, PreviousVal, CurrentVal As Integer
		Dim OutputString() As System.Text.StringBuilder
		Dim NumOutputStr As Integer
		Dim AllVals() As Double
		Dim MinVal, MaxVal As Double
		Dim StringLine As String
		Dim OutputPtr3LinesStr As String
		Dim MultiScenSetting As Integer
		Dim ShowScenarioInColor As Boolean
		Dim SetupMultiScenOutput As Boolean
		
		If ComponentData.OutputData.MultiScenDisplay = DisplayModeType.Show_Single_Scenario Then
			SetupMultiScenOutput = False
			ShowScenarioInColor = False
		Else
			SetupMultiScenOutput = True
			ShowScenarioInColor = True
		End If
		If UseOutputFileOnly Then
			SetupMultiScenOutput = True
		End If
		
		' This exit, and the ones for no parameters or no points, also skips the transient tab
		' handling at the end.
		If ComponentData.NumberOfComponentTypes(15) = 0 Then
			Exit Sub
		End If
		
		OutputCounter = 0
		If ComponentData.OutputData.NumHexSumParamsUsed = 0 Then
		Else
			FORMMDI.displayStatus("Preparing Output -- Heat Exchanger Results")
			System.Windows.Forms.Application.DoEvents()
			
			'redim array to correct size - even if using heat summary to get to output,
			'       some parameters not selected still should be in array (for other view
			'       layout to have all available columns)
			ReDim HexSumParamIDs(ComponentData.OutputData.NumHexSumParamsUsed)
			ReDim OutputUnits(ComponentData.OutputData.NumHexSumParamsUsed)
			'set up param order array for display and fill param array with params set up for display
			For ParameterID = 1 To ComponentData.OutputData.NumHexSumParamsUsed
				OutputCounter = OutputCounter + 1
				HexSumParamIDs(OutputCounter) = ComponentData.OutputData.DisplayOrderHexSum(ParameterID).ParamID
				OutputUnits(OutputCounter) = ComponentData.OutputData.DisplayOrderHexSum(ParameterID).OutputDisplayUnits
				'set grid column in param array - used to test if column should
				'       be displayed for heat transfer results
				ComponentData.OutputData.DisplayOrderHexSum(ParameterID).GridColumn = OutputCounter
			Next ParameterID
			NumberOfPoints = MSHexSumOutput.NumItems
			If NumberOfPoints = 0 Then
				Exit Sub
			End If
			'redim array for grid output values
			Dim newObjs(NumberOfPoints) As Integer
			For ObjIndex = 1 To NumberOfPoints
				newObjs(ObjIndex) = MSHexSumOutput(ObjIndex)
			Next 
			' Row count includes header row 0, e.g. 3 exchangers give 4 rows.
			NumHexSumParamsToDisplay = NumberOfPoints + 1
			
			If (NumberOfPoints = 0) Then Exit Sub
			
			' redim array for output string
			Dim OutputStrings As New List(Of System.Text.StringBuilder)
			'Create a StringBuilder for every object in the array newObjs
			For i = 0 To NumberOfPoints
				' One builder per grid row; index 0 is created but never filled.
				OutputStrings.Add(New System.Text.StringBuilder)
			Next
			
			'Display all heat exchanger properites in column form
			For ParamIndex = 1 To OutputCounter
				If ComponentData.HexSumOutputParams(HexSumParamIDs(ParamIndex)).TextOnlyOutput = True Then 'it is the text output
					ReDim NextParamOutputPts(NumberOfPoints)
					GetHexSumTextOnlyVars(NumberOfPoints, newObjs, NextParamOutputPts, HexSumParamIDs(ParamIndex), -1)
					For ObjIndex = 1 To NumberOfPoints
						' Each cell value is followed by a tab so the row text splits into one
						' grid column per parameter.
						OutputStrings(ObjIndex).Append(NextParamOutputPts(ObjIndex)).Append(ControlChars.Tab)
					Next 
				Else
					ReDim AllVals(NumberOfPoints)
					GetHexSumOutputVars(NumberOfPoints, newObjs, AllVals, HexSumParamIDs(ParamIndex), OutputUnits(ParamIndex), -1, True, TimeStep, SetupMultiScenOutput)

					' Min and max absolute values across all exchangers let FormattedNumber give
					' the whole column a common format.
					CommonNumbers.Find_MaxMin_AbsoluteValues_In_Array(AllVals, NumberOfPoints, MinVal, MaxVal)
					
					' for each point, test if value is a numeric for output, or text flag - add string to output
					For ObjIndex = 1 To NumberOfPoints
						ParamID = newObjs(ObjIndex)
						' Values not above the GetSpecialOutputFlags threshold are flag codes and
						' are shown as their text instead of a number.
						If AllVals(ObjIndex) > Common_Mod.GetSpecialOutputFlags(0, True) Then
							OutputStrings(ObjIndex).Append(CommonNumbers.FormattedNumber(AllVals(ObjIndex), MinVal, MaxVal, ComponentData.OutputData.Digits)).Append(ControlChars.Tab)
						Else
							OutputStrings(ObjIndex).Append(Common_Mod.GetSpecialOutputText(AllVals(ObjIndex))).Append(ControlChars.Tab)
						End If
					Next ObjIndex
				End If
			Next ParamIndex
			
			'reset window to clear any error thru last pt in loop
			System.Diagnostics.Debug.WriteLine(Err.Description)
			' Clears any error left by the loops above so it does not reach later Err checks.
			Err.Clear()
			
			' Setup Heat Exchanger Transient Data Tabsheet
			If SetupOutput = True Then
				With FORMOutput.TAB_GeneralOutput
					' A new tab page is added and the shared grid moved onto it each time the
					' output is set up.
					Dim RENVEVIATabPage29 As New RENVEVIATabPage

					With RENVEVIATabPage29
						.Name = "Heat_Exchanger_Summary"
						.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Summary", "", "", "", "", "", "")
						.Tag = FORMOutput.GridTagSummary(5)
						.Controls.Add(FORMOutput.GRDLST_Summary(5))
						.BackColor = System.Drawing.SystemColors.Control
					End With
					.TabPages.Add(RENVEVIATabPage29)
				End With
			End If

			With FORMOutput.GRDLST_Summary(5)
				If SetupOutput = True Then
					'hide the grid until it is filled with it's values for display
					.Visible = False
					'clear the grid in case it has values in it from previous runs
					.Clear()
					'set the grid's tag to "nonsummary tag" so that it can be removed
					'       from the tab strip if necessary
					.Tag = FORMOutput.GridTagSummary(5)
					.Dock = System.Windows.Forms.DockStyle.Fill
					.InitRENVEVIAGrid(FORMOutput.Name, True)
					
					' ParamID is reused below as the previous row's RowData; starting at 0 makes
					' the first row open a group unless its RowData is 0.
					ParamID = 0
					'set number of columns and rows in the grid for display
					.Rows = NumHexSumParamsToDisplay
					'Get column headers from hex sum global parameters array - should
					'       contain all parameters that have been identified as
					'       available for output reporting, and the column number used
					.Cols = OutputCounter + 1
				End If

				' fill row data array with obj index for multiscen output set up
				For ObjIndex = 1 To NumberOfPoints
					If SetupOutput = True Then
						OutputStrings(ObjIndex).Insert(0, GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypeHexSummary, ObjIndex, SetupMultiScenOutput, TimeStep) & ControlChars.Tab)
						.Cell(CellPropertySettings.flexcpText, ObjIndex, 0, ObjIndex, .Cols - 1) = OutputStrings(ObjIndex).ToString()
						.InitCellDataStructForRow(ObjIndex)
					Else
						' Update path: relies on rows and columns already sized by an earlier
						' setup call. Clip spreads the tab-separated text from column 0 to
						' OutputCounter.
						.Row = ObjIndex
						.RowSel = ObjIndex
						.Col = 0
						.ColSel = OutputCounter
						.Clip = GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypeHexSummary, ObjIndex, SetupMultiScenOutput, TimeStep) & ControlChars.Tab & OutputStrings(ObjIndex).ToString()
					End If
					' RowData holds the scenario object index; rows sharing it form one group in
					' colored mode.
					.RowData(ObjIndex) = MSHexSumOutput.CurrentScenarioObjIndex(ObjIndex)
				Next 

				ParamID = 0
				For ObjIndex = 1 To NumberOfPoints
					If ShowScenarioInColor Then
						' Only parameter columns 1 to OutputCounter are colored; the label column
						' keeps its own color.
						CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(5), MSOutputScenarioColor(MSHexSumOutput.MSOutScenIndex(ObjIndex)), ObjIndex, 1, ObjIndex, OutputCounter)
					Else
						CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(5), System.Drawing.Color.White, ObjIndex, 1, ObjIndex, OutputCounter)
					End If

					If ShowScenarioInColor Then
						' When RowData changes from the previous row, a new group starts: the row
						' becomes an outline subtotal with a top border.
						If ParamID <> .RowData(ObjIndex) Then
							.OutlineCol = 0
							.OutlineBar = OutlineBarSettings.flexOutlineBarSimple
							.IsSubtotal(ObjIndex) = True
							.DrawTopBorder(ObjIndex, 0, ObjIndex, OutputCounter, 1)
						Else
							.IsSubtotal(ObjIndex) = False
						End If

						ParamID = CInt(.RowData(ObjIndex))
					End If

				Next ObjIndex

				' Only the header row is left, so the summary tab is removed.
				If .Rows = 1 Then
					.Visible = False
					With FORMOutput
						CommonControls.RemoveTabFromTabStrip(.TAB_GeneralOutput, "Heat_Exchanger_Summary")
					End With
					Exit Sub
				End If

				.Row = 0
				.Col = 0
				' Averaged output gets a one-line header; a time step gets a three-line header
				' with the time.
				If TimeStep < 0 Then 'Average
					.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
				Else
					StringLine = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"
					StringLine = StringLine & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
					StringLine = StringLine & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
					.Text = StringLine
				End If

				For ParamIndex = 1 To OutputCounter
					.Col = ParamIndex
					.Row = 0
					'get output info sting from param array - vales based on user preference from tools|options form
					If ComponentData.OutputData.WrapHeaders = 0 Then
						.Text = ComponentData.HexSumOutputParams(HexSumParamIDs(ParamIndex)).HeaderText(OutputUnits(ParamIndex))
					Else
						.Text = ComponentData.HexSumOutputParams(HexSumParamIDs(ParamIndex)).HeaderText3Lines(OutputUnits(ParamIndex))
					End If

					' autosize the column heading and it's values
					.AutoSizeCol(ParamIndex)

					If Not ComponentData.HexSumOutputParams(HexSumParamIDs(ParamIndex)).TextOnlyOutput Then
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(5), TextAlignEnum.RightBottom, ParamIndex, 1, TextAlignEnum.CenterTop)
					Else
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(5), TextAlignEnum.LeftBottom, ParamIndex, 1, TextAlignEnum.CenterTop)
					End If

					With ComponentData.HexSumOutputParams(HexSumParamIDs(ParamIndex))
						If .UnitType >= 0 Then
							UnitIndex = Units_Mod.GetUnitIndex(.UnitType, OutputUnits(ParamIndex))
						Else
							UnitIndex = -1
						End If
					End With

					' ColData keeps the unit index of each column, or -1 when the parameter has no
					' unit type.
					.ColData(ParamIndex) = UnitIndex
				Next ParamIndex

				If SetupOutput = True Then
					If ShowScenarioInColor Then
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(5), TextAlignEnum.LeftBottom, 0, 1, TextAlignEnum.CenterCenter)
					Else
						CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(5), TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
					End If
				End If

				If ShowScenarioInColor Then
					.AutoSizeCol(0)
					' Column 0 carries the outline bar in colored mode, so it gets AutoDetectCount
					' extra width.
					.ColWidth(0) = .ColWidth(0) + AutoDetectCount
				Else
					.AutoSizeCol(0)
				End If

				' return to normal view
				.Row = -1
				.Col = -1

				.TopRow = 1
				.LeftCol = 1
				.Visible = True
			End With
		End If

		' The transient tab is built only for a transient run without solver errors, and only
		' during setup. For other runs it is removed.
		If ((FORMMDI.AnalysisType = AnalysisTypeEnum.analysisTypeTransientXTS) And (TransientSolverError = SolverErrorEnum.NO_ERRORS)) Then
			If SetupOutput = True Then
				DispGenHexTransientData()
			End If
		Else
			With FORMOutput
				CommonControls.RemoveTabFromTabStrip(.TAB_GeneralOutput, "Heat_Exchanger_Transient")
			End With
		End If
	End Sub

End Module
