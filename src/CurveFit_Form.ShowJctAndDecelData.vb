Option Explicit On

Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid.Util
Imports System.Math
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports EGIS.ShapeFileLib
Imports DevExpress.Utils.Extensions
Imports System.ComponentModel

Partial Friend Class CurveFit_Form

	Inherits System.Windows.Forms.Form

#Region " Controls "
#End Region

#Region " Junction Instance Variables "

#End Region

#Region " Form Level Variables "

	' added this because it seems like the graph x maximum could be a form level variable (from display pump to display pump)

#End Region

#Region " Rotating Machine Common Data Form Level Declarations "

	' used to store how many columns

	' holds column type information

	' holds data on where within the grid to find Y data for x-y type data.  Used to establish how to perform a curve fit on a data column.

	' holds the index to the pump class object which in turn has data about type of data stored in the column

	' holds curve fit constants for each column.  if a column is not curve fit, then all of the constants are set to zero

	' dims data charting info

	' holds info for pump config data type pump, etc...

	' holds info about junction data being entered (jct or spray nozz).
#End Region

#Region "Routine for showing Junction data"
	''' <summary>
	''' Fills the dialog with one junction's flow-versus-loss data (or flow-versus-K data when
	''' IsVariableK is set), its units, density correction and stored curve fit. Grid column 0 is
	''' the count, column 1 is flow (X) and column 2 is pressure or K (Y).
	''' </summary>
	Friend Sub ShowJctData(ByRef SourceForm As iSpecWinCurveData, Optional ByVal IsVariableK As Boolean = False)

		' Under EXE_Mode any failing step is skipped and the rest of the load still runs, so later
		' steps must tolerate partly filled state.
		If EXE_Mode Then On Error Resume Next

		Cursor.Current = Cursors.WaitCursor

		HelpContextID = HelpSource.HelpEnum.Resistance_Curves_As_General_Polynomials


		LoadFormControls()

		ClearGraphs()

		' Stays True while the controls and grid are filled. It is cleared only after
		' ItemSelectedToFitCurve is set.
		LoadFlag = True

		PumpConfigDataStatus = ConfigStatus.statusNONE

		' set curve fit option to simple button
		OPT_ConfigurationMethod_Simple.Checked = True

		' set form usage type
		mvarFormUsageType = formusageEnum.formusageNonPumpJct

		' set config type
		mvarConfigType = pumpconfigtype.configOther

		mvarCurrentConfig = 0

		NumDataCols = 2
		' ReDim takes the upper bound, so each array holds indices 0..NumDataCols, one slot per
		' grid column including the count column 0.
		ReDim ColDataType(NumDataCols)
		ReDim ColEditType(NumDataCols)
		ReDim ColUnitFamily(NumDataCols)
		ReDim ColUnits(NumDataCols)
		ReDim ColCurveFitConstants(NumDataCols)
		ReDim ColDependantType(NumDataCols)
		ReDim ColYRawDataIndex(NumDataCols)
		ReDim ColPropertyObjIndex(NumDataCols)

		' set default values for curve fit constants
		For i As Integer = 1 To NumDataCols

			' set constants
			ColCurveFitConstants(i).NumConstants = Nothing
			ColCurveFitConstants(i).CurveFitType = CodeBase.GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
			' Upper bound 4 gives five slots (0..4). The loops that copy stored constants assume
			' this size, so a stored count above 5 would overrun.
			ReDim ColCurveFitConstants(i).ConstVal(4)   ' MAX 5

		Next i        ' loop thru constants

		Dim colIndex As Integer
		colIndex = 0
		ColDataType(colIndex) = colDataTypeEnum.colDataTypeCount
		ColEditType(colIndex) = colEditTypeEnum.colEditFixed
		ColUnitFamily(colIndex) = 7
		ColDependantType(colIndex) = colDependantTypeEnum.colNotCurveFit
		ColYRawDataIndex(colIndex) = -1

		colIndex = colIndex + 1
		ColDataType(colIndex) = colDataTypeEnum.colDataTypeVolMassFlow
		ColEditType(colIndex) = colEditTypeEnum.colEditYes
		ColDependantType(colIndex) = colDependantTypeEnum.colIndependantX
		ColYRawDataIndex(colIndex) = 0

		colIndex = colIndex + 1
		If IsVariableK Then
			ColDataType(colIndex) = colDataTypeEnum.colDataTypeKVariable
		Else
			ColDataType(colIndex) = colDataTypeEnum.colDataTypeHeadPressure
		End If

		ColEditType(colIndex) = colEditTypeEnum.colEditYes
		ColDependantType(colIndex) = colDependantTypeEnum.colDependantY
		ColYRawDataIndex(colIndex) = 1

		' set numcharts
		NumDataCharts = 1
		' One chart, so the only element is index 0.
		ReDim DataChartDefinition(NumDataCharts - 1)       ' zero based array

		With DataChartDefinition(0)
			.ChartOrder = 0
			.NumYCols = 1
			' Upper bound NumYCols; Y entries are used from index 1, and index 0 is left unset.
			ReDim .YCol(.NumYCols)
			ReDim .YOnRight(.NumYCols)
			ReDim .YDataOnly(.NumYCols)
			ReDim .ShowYAxisText(.NumYCols)

			' x axis
			.XCol = 1

			' y1-axis 
			.YCol(1) = 2
			.YOnRight(1) = False
			.YDataOnly(1) = False
			.ShowYAxisText(1) = True

			.TabCaption = "Junction Graph"
			.Title = ""
		End With


		' size the form
		Me.Width = 650
		Me.Height = 525

		Me.MinimumSize = New Size(New Point(485, 400)) ' as according to design

		' set the first data row
		GRD_Data.FrozenRows = 2
		' Two frozen header rows (caption, units), so data point i goes to grid row i + 2. With 3
		' points, the points land in rows 3, 4 and 5.
		FirstDataRowOffset = GRD_Data.FrozenRows
		SizeGrid(True, True)

		ArrangeForm()
		PumpConfigDataStatus = ConfigStatus.statusNONE


		' set the dialog's caption
		Me.Text = CStr(SourceForm.cFormJctObj.SpecificJunctionType.JctTypeName & " Loss Curve Fit")


		' set up the rawdata object
		With SourceForm
			' The temporary set is built from the raw-data store only on the first call. Later
			' calls reuse SourceForm.cTempRawDataObj without reparsing.
			If (.cTempRawDataObj Is Nothing) Then
				'First instance on form being loaded: Create the temporary object from file on DB.

				' init raw data object
				.cTempRawDataObj = New RawDataSet

				If (UnitsExist(.cFormJctObj.RawDataFileName) = True) Then
					Dim TempDataSetObjIndex As Integer = ComponentData.RawDataManager.GetDataSetIndex(.cFormJctObj.RawDataFileName)
					' Only a positive index counts as found; anything else leaves the new
					' temporary set empty.
					If (TempDataSetObjIndex > 0) Then
						Dim DataSetHeaderString As String = ComponentData.RawDataManager(TempDataSetObjIndex).BuildDataSetData(True)
						'Then parse the dataset:
						With .cTempRawDataObj
							Dim RecordPointer As Integer = 1
							.ParseDataSetData(DataSetHeaderString, RecordPointer, True)
							'** DataSet read from file DB, not the ComponentData.ScenarioObjects:
							' AssignDataSets() is not called: set the TempObjIndex manually.
							.TempObjIndex = TempDataSetObjIndex
							' AddRefObj() is not called: register the JctNumber in the TempDataSet Ref table.
							' Be careful to check validity of the TempDataSet ref table
							' just before actually modifying the DB table.
							.AddRefObj(SourceForm.cFormJctObj.Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
						End With
					End If
				End If
			End If

		End With
		' move local raw data set to junction object one
		' moved down to handle the nullreferenceexception

		RawDataObj = Nothing
		' A new set is made on every call rather than pointing at SourceForm.cTempRawDataObj. It
		' is sized to one Y group, matching ColYRawDataIndex(2) = 1.
		RawDataObj = New RawDataSet
		RawDataObj.ResetNumYGroups(1)
		RawDataObj.CopyMeFrom(SourceForm.cTempRawDataObj)


		' dimension the number of y axis
		With SourceForm.cFormJctObj.SpecificJunctionType

			' flow
			colIndex = 1
			FlowType = CInt(.FlowType)
			ColUnitFamily(colIndex) = CInt(FlowParameterUnitType(FlowType))


			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, colIndex) = FlowParameterText(FlowType, 2)
			Dim UserFlowUnits As String = CStr(.FlowUnits)
			If (UnitsExist(UserFlowUnits) = True) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), UserFlowUnits)
				ColUnits(colIndex) = UserFlowUnits
			Else
				Dim defUnitIndex As Integer = CInt(FlowParameterUnitType(FlowType))
				' With no unit family for this flow type, the units cell is blank and ColUnits(1)
				' becomes "None".
				If (defUnitIndex >= 0) Then
					UserFlowUnits = ComponentData.ParameterData.PreferredUnits(defUnitIndex)
					GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), UserFlowUnits)
					ColUnits(colIndex) = UserFlowUnits
				Else
					GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = ""
					ColUnits(colIndex) = "None"
				End If
			End If


			' pressure
			colIndex = 2

			' In variable-K mode the Y header cells are only greyed. PressureType,
			' ColUnitFamily(2) and ColUnits(2) are not set here.
			If IsVariableK Then
				CommonControls.SetGridCellColor(GRD_Data, SystemColors.ButtonFace, 1, colIndex)
				CommonControls.SetGridCellColor(GRD_Data, SystemColors.ButtonFace, 2, colIndex)
			Else
				PressureType = CInt(.PressureType)

				' changed below to call a function - uses a form level variable for the jct type - but OK
				ColUnitFamily(colIndex) = CInt(PressureParameterUnitType(PressureType))


				GRD_Data.Cell(CellPropertySettings.flexcpText, 1, colIndex) = _
				 PressureParameterText(PressureType, 0, 2, False)
				Dim UserPSIGUnit As String = CStr(.PressureUnits)
				If (UnitsExist(UserPSIGUnit) = True) Then
					GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), UserPSIGUnit)
					ColUnits(colIndex) = UserPSIGUnit
				Else
					ColUnits(colIndex) = ComponentData.ParameterData.PreferredUnits(CInt(PressureParameterUnitType(PressureType)))
					GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), ColUnits(colIndex))
				End If
			End If

			If (SourceForm.cFormJctObj.JctType = JunctionTypeEnum.jctTypeOrificeSpray) Then
				JctIsSpray = True
			Else
				JctIsSpray = False
			End If

		End With


		' load in rawdata to the grid
		With GRD_Data
			For i As Integer = 1 To RawDataObj.NumDataPoints
				.TextMatrix(i + FirstDataRowOffset, 1) = CStr(RawDataObj.XValue(i))
				' Only columns with ColYRawDataIndex > 0 take Y values. Column 1 (index 0) is
				' filled from XValue above, and column 0 (index -1) is skipped.
				For j_colIndex As Integer = 1 To (GRD_Data.Cols - 1)    ' start at first data column to end of columns - dataset doesn't have a category column so don't go to the last column and only start at column 1
					If ColYRawDataIndex(j_colIndex) > 0 Then
						' A Y value not above GetSpecialOutputFlags(0, True) is shown as an empty
						' cell instead of a number.
						If RawDataObj.YValue(i, ColYRawDataIndex(j_colIndex)) > GetSpecialOutputFlags(0, True) Then
							GRD_Data.TextMatrix(i + FirstDataRowOffset, j_colIndex) = CStr(RawDataObj.YValue(i, ColYRawDataIndex(j_colIndex)))
						Else
							GRD_Data.TextMatrix(i + FirstDataRowOffset, j_colIndex) = vbNullString
						End If
					End If
				Next
			Next
		End With


		' load density units box
		Load_Density_Units(CMB_UserRefDensityUnits)

		With SourceForm.cFormJctObj.SpecificJunctionType

			' load reference density units - need before entering unit, so write to appropriate object
			Select Case .RefDensityType
				Case refdensityEnum.NoCorrection
					OPT_NoDensityCorrection.Checked = True
				Case refdensityEnum.WaterAtSTP
					OPT_WaterSTP.Checked = True
				Case refdensityEnum.UserSpecified
					OPT_UserSpecified.Checked = True
					TXT_UserRefDensity.Text = CStr(.RefDensityUserValue)
					CMB_UserRefDensityUnits.RENVEVIAListSetSelectedItem(.RefDensityUserUnits)
			End Select
		End With


		With SourceForm.cFormJctObj.SpecificJunctionType

			ColCurveFitConstants(2).CurveFitType = CType(.CurveFitType, GlobalDeclarations.curvefittypeEnums)
			' The list is reloaded with (-2, True) only for the variable-K fit type, before the
			' index lookup below. Other fit types use the list as already loaded.
			If .CurveFitType = curvefittypeEnums.curvefittypeVariableK Then
				LoadCurveFitTypes(LST_CurveFitType, -2, True)
			End If
			LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(.CurveFitType)

			' Slots at or beyond NumCurveFitConsts stay 0.0.
			For j As Integer = 0 To 4
				ColCurveFitConstants(2).ConstVal(j) = 0.0
			Next
			ColCurveFitConstants(2).NumConstants = .NumCurveFitConsts
			For j As Integer = 0 To (.NumCurveFitConsts - 1)
				ColCurveFitConstants(2).ConstVal(j) = .CurveFitConstant(j)
			Next


		End With

		' display max graph x value
		' set form level graph maximum x
		mvarMaxGraphX = SourceForm.cFormJctObj.SpecificJunctionType.MaxGraphX


		' display constants for each column
		DisplayConstants()

		' A maximum of zero or less is shown as an empty box.
		If (mvarMaxGraphX > 0) Then
			TXT_MaxX_0.Text = CStr(mvarMaxGraphX)
		Else
			TXT_MaxX_0.Text = vbNullString
		End If

		' update graph
		UpdateGraph(-1)

		' place option box at appropriate selected
		LoadCurveFitComponents()

		If (IsVariableK) Then
			Me.ItemSelectedToFitCurve(6) = True
		Else
			' set default to drop down and no density correction
			Me.ItemSelectedToFitCurve(3) = True
		End If

		LoadFlag = False

		' Kept as the wait cursor through UpdateEqn and the remaining setup; it is restored only
		' at the end.
		Cursor.Current = Cursors.WaitCursor

		UpdateEqn()

		' set the correct units only frame
		SetRefDensityFrame()

		SetConstantGridHeaders()


		' color the data grid cells
		ColorDataGridOptionalColumns()

		' set focus and show
		GRD_Data.Focus()

		' Row 3 is the first data row (two frozen rows plus one).
		GRD_Data.Row = 3
		GRD_Data.Col = 1

		' mvarFormUsageType was set to formusageNonPumpJct above, so this always passes 1.
		StyleHelpButton(BTN_RawDataTypeInfo, CType(If(mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley, 0, 1), HelpButtonType))

		Cursor.Current = Cursors.Default
	End Sub
#End Region

#Region "Routine for showing Check valve decel Data"


	''' <summary>
	''' Fills the dialog with check-valve deceleration (X) against velocity (Y) points and the
	''' caller's stored fit. SourceDecelData is ByRef: when it is Nothing, the caller's variable
	''' receives the new set created here.
	''' </summary>
	Friend Sub ShowCheckValveDecelData(ByRef SourceDecelData As RawDataSet, ByVal LocalJctNumber As Integer, ByVal LocalCurveFitType As curvefittypeEnums, ByVal LocalNumCurveFitConsts As Integer, ByVal LocalCurveFitConstant() As Single, ByVal LocalMaxGraphX As Single)


		If EXE_Mode Then On Error Resume Next

		Cursor.Current = Cursors.WaitCursor

		HelpContextID = HelpSource.HelpEnum.CheckValve_DecelerationData


		LoadFormControls()

		ClearGraphs()


		' determine value of all form level vars but LoadFlag
		LoadFlag = True

		PumpConfigDataStatus = ConfigStatus.statusNONE

		' set curve fit option to simple button
		OPT_ConfigurationMethod_Simple.Checked = True

		mvarFormUsageType = formusageEnum.formusageCheckValveDecelData

		' set config type
		mvarConfigType = pumpconfigtype.configOther

		mvarCurrentConfig = 0

		NumDataCols = 2
		ReDim ColDataType(NumDataCols)
		ReDim ColEditType(NumDataCols)
		ReDim ColUnitFamily(NumDataCols)
		ReDim ColUnits(NumDataCols)
		ReDim ColCurveFitConstants(NumDataCols)
		ReDim ColDependantType(NumDataCols)
		ReDim ColYRawDataIndex(NumDataCols)
		ReDim ColPropertyObjIndex(NumDataCols)

		' set default values for curve fit constants
		For i As Integer = 1 To NumDataCols

			' set constants
			ColCurveFitConstants(i).NumConstants = Nothing
			ColCurveFitConstants(i).CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
			ReDim ColCurveFitConstants(i).ConstVal(4)   ' MAX 5

		Next i        ' loop thru constants

		Dim colIndex As Integer

		colIndex = 0
		ColDataType(colIndex) = colDataTypeEnum.colDataTypeCount
		ColEditType(colIndex) = colEditTypeEnum.colEditFixed
		ColUnitFamily(colIndex) = -1
		ColDependantType(colIndex) = colDependantTypeEnum.colNotCurveFit
		ColYRawDataIndex(colIndex) = -1

		colIndex = colIndex + 1
		ColDataType(colIndex) = colDataTypeEnum.colDataTypeAcceleration
		ColEditType(colIndex) = colEditTypeEnum.colEditYes
		ColUnitFamily(colIndex) = 41
		ColDependantType(colIndex) = colDependantTypeEnum.colIndependantX
		ColYRawDataIndex(colIndex) = 0

		colIndex = colIndex + 1
		ColDataType(colIndex) = colDataTypeEnum.colDataTypeVelocity
		ColEditType(colIndex) = colEditTypeEnum.colEditYes
		ColUnitFamily(colIndex) = 3
		ColDependantType(colIndex) = colDependantTypeEnum.colDependantY
		ColYRawDataIndex(colIndex) = 1

		' set numcharts
		NumDataCharts = 1
		ReDim DataChartDefinition(NumDataCharts - 1)       ' zero based array

		With DataChartDefinition(0)
			.ChartOrder = 0
			.NumYCols = 1
			ReDim .YCol(.NumYCols)
			ReDim .YOnRight(.NumYCols)
			ReDim .YDataOnly(.NumYCols)
			ReDim .ShowYAxisText(.NumYCols)

			' x axis
			.XCol = 1

			' y1-axis 
			.YCol(1) = 2
			.YOnRight(1) = False
			.YDataOnly(1) = False
			.ShowYAxisText(1) = True

			.TabCaption = "Graph"
			.Title = ""
		End With


		' size the form
		Me.Width = 650
		Me.Height = 525

		Me.MinimumSize = New Size(New Point(485, 400)) ' as according to design


		' set the first data row
		GRD_Data.FrozenRows = 2
		FirstDataRowOffset = GRD_Data.FrozenRows
		SizeGrid(True, True)


		' resize the form
		ArrangeForm()

		' Row 1 still receives the column captions below but stays hidden in this mode, so only
		' the units row shows above the data.
		GRD_Data.RowHidden(1) = True


		PumpConfigDataStatus = ConfigStatus.statusNONE

		' set the dialog's caption - here too
		Me.Text = "Check Valve Performance Characteristics"


		' set up the rawdata object
		With SourceDecelData
			If (SourceDecelData Is Nothing) Then
				SourceDecelData = New RawDataSet
				If (UnitsExist(SourceDecelData.RefKey) = True) Then

					Dim TempDataSetObjIndex As Integer = ComponentData.RawDataManager.GetDataSetIndex(SourceDecelData.RefKey)
					If (TempDataSetObjIndex > 0) Then
						Dim DataSetHeaderString As String = ComponentData.RawDataManager(TempDataSetObjIndex).BuildDataSetData(True)
						'Then parse the dataset:
						With SourceDecelData
							Dim RecordPointer As Integer = 1
							.ParseDataSetData(DataSetHeaderString, RecordPointer, True)
							.TempObjIndex = TempDataSetObjIndex
							' AddRefObj() is not called: register the JctNumber in the TempDataSet Ref table.
							' Be careful to check validity of the TempDataSet ref table
							' just before actually modifying the DB table.
							.AddRefObj(LocalJctNumber, ComponentData.ScenarioMgr.CurrentNumber, 1)
						End With
					End If
				End If
			End If

		End With


		' move local raw data set to junction object one
		' moved down to handle the nullreferenceexception

		RawDataObj = Nothing
		' A new one-Y-group set is made on every call rather than pointing at SourceDecelData.
		RawDataObj = New RawDataSet
		RawDataObj.ResetNumYGroups(1)
		RawDataObj.CopyMeFrom(SourceDecelData)


		' load cap accel
		With SourceDecelData

			' x axis
			colIndex = 1

			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, colIndex) = GetColDataTypeStringForCol(colIndex, False)
			Dim tempUnits As String = .XUnits
			If (UnitsExist(tempUnits) = True) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), tempUnits)
				ColUnits(colIndex) = tempUnits
			Else
				' ColUnitFamily(1) is used directly as the PreferredUnits index, with no check for
				' a negative family as in the junction routine.
				tempUnits = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(colIndex))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), tempUnits)
				ColUnits(colIndex) = tempUnits
			End If


			colIndex = 2

			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, colIndex) = GetColDataTypeStringForCol(colIndex, False)

			' Y units come from the first Y group, the only one this form uses.
			tempUnits = .YUnits(1)
			If (UnitsExist(tempUnits) = True) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), tempUnits)
				ColUnits(colIndex) = tempUnits
			Else
				tempUnits = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(colIndex))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, colIndex) = GetCustomDisplayUnit(ColUnitFamily(colIndex), tempUnits)
				ColUnits(colIndex) = tempUnits
			End If

		End With

		' load in rawdata to the grid
		With GRD_Data
			For i As Integer = 1 To RawDataObj.NumDataPoints
				.TextMatrix(i + FirstDataRowOffset, 1) = CStr(RawDataObj.XValue(i))
				' Same fill as the junction routine: column 1 from XValue, column 2 from Y group
				' 1, and empty cells for values not above GetSpecialOutputFlags(0, True).
				For j_colIndex As Integer = 1 To (GRD_Data.Cols - 1)    ' start at first data column to end of columns - dataset doesn't have a category column so don't go to the last column and only start at column 1
					If ColYRawDataIndex(j_colIndex) > 0 Then
						If RawDataObj.YValue(i, ColYRawDataIndex(j_colIndex)) > GetSpecialOutputFlags(0, True) Then
							GRD_Data.TextMatrix(i + FirstDataRowOffset, j_colIndex) = CStr(RawDataObj.YValue(i, ColYRawDataIndex(j_colIndex)))
						Else
							GRD_Data.TextMatrix(i + FirstDataRowOffset, j_colIndex) = vbNullString
						End If
					End If
				Next
			Next
		End With


		colIndex = 2
		ColCurveFitConstants(colIndex).CurveFitType = LocalCurveFitType

		LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(LocalCurveFitType)

		For i As Integer = 0 To 4
			ColCurveFitConstants(colIndex).ConstVal(i) = 0.0
		Next

		' LocalCurveFitConstant must hold at least LocalNumCurveFitConsts values, and that count
		' must not exceed 5.
		ColCurveFitConstants(colIndex).NumConstants = LocalNumCurveFitConsts

		For i As Integer = 0 To (LocalNumCurveFitConsts - 1)
			ColCurveFitConstants(colIndex).ConstVal(i) = LocalCurveFitConstant(i)
		Next

		' init max graph x
		mvarMaxGraphX = LocalMaxGraphX

		' display constants for each column
		DisplayConstants()

		If (mvarMaxGraphX > 0) Then
			TXT_MaxX_0.Text = CStr(mvarMaxGraphX)
		Else
			TXT_MaxX_0.Text = vbNullString
		End If


		' update graph
		UpdateGraph(-1)


		' place option box at appropriate selected
		LoadCurveFitComponents()

		ItemSelectedToFitCurve(27) = True

		' Cleared only after ItemSelectedToFitCurve is set, as in the junction routine.
		LoadFlag = False


		Cursor.Current = Cursors.WaitCursor


		UpdateEqn()


		SetConstantGridHeaders()


		ColorDataGridOptionalColumns()

		' set focus and show
		GRD_Data.Focus()

		' Row 3 is the first data row, since FirstDataRowOffset is 2.
		GRD_Data.Row = 3
		GRD_Data.Col = 1

		Cursor.Current = Cursors.Default

	End Sub

#End Region

End Class
