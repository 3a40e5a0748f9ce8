' Configures the curve-fit form to edit a pipe material's physical properties, and provides
' helpers for graph axis scaling, table-curve counting, graph clearing and fluid property
' validation and loading. ShowPipeMaterialData first fills the per-column metadata arrays
' (ColDataType, ColYRawDataIndex, ColPropertyObjIndex, ColUnits, ColCurveFitConstants). It then
' builds three chart definitions and copies units, raw data and curve-fit constants from the
' source material into a new working PipeMaterial and RawDataSet. The helpers read the state it
' sets up, including mvarFormUsageType, FirstDataRowOffset and the grid contents. The column
' arrays must be filled before chart captions are built, and FrozenRows must be set before raw
' data rows are placed.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The form is rebuilt from scratch on each call. The results of the call live in
	''' mvarMaterialObj, RawDataObj and the grid, not in SourceMaterialObj.
	''' </summary>
	Friend Sub ShowPipeMaterialData(ByRef SourceForm As System.Windows.Forms.Form, Optional ByRef SourceMaterialObj As PipeMaterial = Nothing)
		Dim DataRow, Index As Integer
		Dim TempGridCol As Integer
		Dim TempStr As String
		
		' Run-time errors are suppressed only in EXE_Mode; otherwise they propagate to the caller.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Cursor.Current = Cursors.WaitCursor
		
		HelpContextID = HelpSource.HelpEnum.Adding_Custom_Pipe_Materials_to_the_Material_Database
		
		LoadFormControls()
		
		' This runs before NumDataCharts is set to 3 below, so it clears as many graphs as the
		' previous setup of the form defined.
		ClearGraphs()
		
		' LoadFlag stays raised while controls are filled and is lowered again just before
		' UpdateEqn, SetConstantGridHeaders and the final grid sizing.
		LoadFlag = True
		
		mvarMaterialObj = Nothing
		
		mvarMaterialObj = New PipeMaterial
		
		PumpConfigDataStatus = ConfigStatus.statusNONE
		
		OPT_ConfigurationMethod_Simple.Checked = True
		mvarFormUsageType = formusageEnum.formusagePipeProperties
		mvarConfigType = pumpconfigtype.configOther
		mvarCurrentConfig = 0
		
		' Each ReDim to NumDataCols gives indices 0 to 4: column 0 for the row count plus four
		' data columns.
		NumDataCols = 4
		
		ReDim ColDataType(NumDataCols)
		ReDim ColEditType(NumDataCols)
		ReDim ColUnitFamily(NumDataCols)
		ReDim ColUnits(NumDataCols)
		ReDim ColCurveFitConstants(NumDataCols)
		ReDim ColDependantType(NumDataCols)
		ReDim ColYRawDataIndex(NumDataCols)
		ReDim ColPropertyObjIndex(NumDataCols)
		
		' Column 0 is skipped because it is never curve-fitted. ConstVal(4) gives five slots, 0 to
		' 4, which matches the clearing loop further down.
		For Index = 1 To NumDataCols
			With ColCurveFitConstants(Index)
				.NumConstants = 0
				.CurveFitType = curvefittypeEnums.curvefittypePolynomial
				ReDim .ConstVal(4)
			End With
		Next Index
		
		' The count column uses -1 for both indexes, meaning it has no raw-data group and no
		' material property.
		TempGridCol = 0
		ColDataType(TempGridCol) = colDataTypeEnum.colDataTypeCount
		ColEditType(TempGridCol) = colEditTypeEnum.colEditFixed
		ColDependantType(TempGridCol) = colDependantTypeEnum.colNotCurveFit
		ColYRawDataIndex(TempGridCol) = -1
		ColPropertyObjIndex(TempGridCol) = -1
		
		' Temperature is the X column. Its raw index of 0 keeps it out of the Y-fill loop below,
		' which accepts only indexes above 0; its values are written separately from XValue.
		TempGridCol = TempGridCol + 1
		ColDataType(TempGridCol) = colDataTypeEnum.colDataTypeTemperature
		ColEditType(TempGridCol) = colEditTypeEnum.colEditYes
		ColUnitFamily(TempGridCol) = 7
		ColDependantType(TempGridCol) = colDependantTypeEnum.colIndependantX
		ColYRawDataIndex(TempGridCol) = 0
		ColPropertyObjIndex(TempGridCol) = -1
		
		TempGridCol = TempGridCol + 1
		' Grid columns 2, 3 and 4 read raw Y groups 1, 4 and 2 and material properties 1, 2 and 3.
		' The property index selects PropertyUnits, CurveFitType and the constants on
		' mvarMaterialObj.
		ColDataType(TempGridCol) = colDataTypeEnum.colDataTypeThermalConductivity
		ColEditType(TempGridCol) = colEditTypeEnum.colEditYes
		ColUnitFamily(TempGridCol) = 15
		ColDependantType(TempGridCol) = colDependantTypeEnum.colDependantY
		ColYRawDataIndex(TempGridCol) = 1
		ColPropertyObjIndex(TempGridCol) = 1
		
		TempGridCol = TempGridCol + 1
		ColDataType(TempGridCol) = colDataTypeEnum.colDataTypeSpecificHeat
		' Specific heat and bulk modulus are optional, while thermal conductivity is required.
		' ColorDataGridOptionalColumns at the end relies on this setting.
		ColEditType(TempGridCol) = colEditTypeEnum.colEditOptional
		ColUnitFamily(TempGridCol) = 16
		ColDependantType(TempGridCol) = colDependantTypeEnum.colDependantY
		ColYRawDataIndex(TempGridCol) = 4
		ColPropertyObjIndex(TempGridCol) = 2
		
		TempGridCol = TempGridCol + 1
		ColDataType(TempGridCol) = colDataTypeEnum.colDataTypeBulkModulus
		ColEditType(TempGridCol) = colEditTypeEnum.colEditOptional
		ColUnitFamily(TempGridCol) = 12
		ColDependantType(TempGridCol) = colDependantTypeEnum.colDependantY
		ColYRawDataIndex(TempGridCol) = 2
		ColPropertyObjIndex(TempGridCol) = 3
		
		' Each chart plots one Y column against column 1. YCol and its sibling arrays are sized to
		' NumYCols, so index 1 is used and index 0 is left unused. TabCaption depends on
		' ColDataType already being set.
		NumDataCharts = 3
		ReDim DataChartDefinition(NumDataCharts - 1)
		
		With DataChartDefinition(0)
			.ChartOrder = 0
			.NumYCols = 1
			ReDim .YCol(.NumYCols)
			ReDim .YOnRight(.NumYCols)
			ReDim .YDataOnly(.NumYCols)
			ReDim .ShowYAxisText(.NumYCols)
			.XCol = 1
			.YCol(1) = 2
			.YOnRight(1) = False
			.YDataOnly(1) = False
			.ShowYAxisText(1) = True
			.TabCaption = GetColDataTypeStringForCol(.YCol(1), False)
			.Title = ""
		End With
		
		With DataChartDefinition(1)
			.ChartOrder = 1
			.NumYCols = 1
			ReDim .YCol(.NumYCols)
			ReDim .YOnRight(.NumYCols)
			ReDim .YDataOnly(.NumYCols)
			ReDim .ShowYAxisText(.NumYCols)
			.XCol = 1
			.YCol(1) = 3
			.YOnRight(1) = False
			.YDataOnly(1) = False
			.ShowYAxisText(1) = True
			.TabCaption = GetColDataTypeStringForCol(.YCol(1), False)
			.Title = ""
		End With
		
		With DataChartDefinition(2)
			.ChartOrder = 2
			.NumYCols = 1
			ReDim .YCol(.NumYCols)
			ReDim .YOnRight(.NumYCols)
			ReDim .YDataOnly(.NumYCols)
			ReDim .ShowYAxisText(.NumYCols)
			.XCol = 1
			.YCol(1) = 4
			.YOnRight(1) = False
			.YDataOnly(1) = False
			.ShowYAxisText(1) = True
			.TabCaption = GetColDataTypeStringForCol(.YCol(1), False)
			.Title = ""
		End With
		
		Me.Width = 900
		Me.Height = PipeMaterialHeight
		Me.MinimumSize = New System.Drawing.Size(New System.Drawing.Point(485, 450))
		
		' Rows 1 and 2 hold the property name and unit headers. Raw point N goes to grid row N +
		' FirstDataRowOffset, so point 1 lands on row 3.
		GRD_Data.FrozenRows = 2
		FirstDataRowOffset = GRD_Data.FrozenRows
		
		SizeGrid(True, True)
		ArrangeForm()
		
		PumpConfigDataStatus = ConfigStatus.statusNONE
		
		Me.Text = "Pipe Physical Properties"
		
		' A nonzero Geometry disables the density conversion button.
		If SourceMaterialObj.Geometry = 0 Then
		Else
			BTN_DensityConversion.Enabled = False
		End If
		
		Load_Density_Units(CMB_MaterialDensityUnits)
		
		OriginalCustomIndex = 0
		
		' Full physical properties are copied only when the source has temperature units.
		' Otherwise only the name is taken, and the name box is disabled.
		If UnitsExist(SourceMaterialObj.TemperatureUnits) Then
			mvarMaterialObj.CopyMeFromPhysicalProperties(SourceMaterialObj)
			mvarMaterialObj.Name = SourceMaterialObj.Name
			LoadEditPipeData()
		Else
			mvarMaterialObj.Name = SourceMaterialObj.Name
			TXT_Name.Text = mvarMaterialObj.Name
			EnableTextBox(TXT_Name, False, False, False)
		End If
		
		RawDataObj = Nothing
		
		RawDataObj = New RawDataSet
		
		' The grid and RawDataObj are filled only when a raw data set exists and NumRawDataSets is
		' positive.
		If SourceMaterialObj.RawDataSet Is Nothing Or SourceMaterialObj.NumRawDataSets <= 0 Then
		Else
			With SourceMaterialObj.RawDataSet
				For DataRow = 1 To .NumDataPoints
					GRD_Data.TextMatrix(DataRow + FirstDataRowOffset, 1) = .XValue(DataRow)
					
					For TempGridCol = 1 To GRD_Data.Cols - 1
						
						' For example, with NumYGroups = 2, columns 2 (group 1) and 4 (group 2)
						' are filled, while column 3 (group 4) is blanked. Values not above
						' GetSpecialOutputFlags(0, True) are shown as empty cells.
						If ColYRawDataIndex(TempGridCol) > 0 And ColYRawDataIndex(TempGridCol) <= .NumYGroups Then
							
							If .YValue(DataRow, ColYRawDataIndex(TempGridCol)) > GetSpecialOutputFlags(0, True) Then
								GRD_Data.TextMatrix(DataRow + FirstDataRowOffset, TempGridCol) = .YValue(DataRow, ColYRawDataIndex(TempGridCol))
							Else
								GRD_Data.TextMatrix(DataRow + FirstDataRowOffset, TempGridCol) = ""
							End If
							
						Else
							
							' Columns with a raw index of 0 or less are left untouched, so the
							' temperature just written to column 1 is kept.
							If ColYRawDataIndex(TempGridCol) <= 0 Then
							Else
								GRD_Data.TextMatrix(DataRow + FirstDataRowOffset, TempGridCol) = ""
							End If
							
						End If
						
					Next TempGridCol
					
				Next DataRow
			End With
			
			With RawDataObj
				.CopyMeFrom(SourceMaterialObj.RawDataSet)
			End With
		End If
		
		' Row 1 gets the column's type name and row 2 its display unit. When the material has no
		' stored unit, the preferred unit of the column's unit family is used. ColUnits keeps the
		' internal unit string, while the grid shows GetCustomDisplayUnit's text.
		With mvarMaterialObj
			TempGridCol = 1
			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, TempGridCol) = GetColDataTypeStringForCol(TempGridCol, False)
			TempStr = .TemperatureUnits
			If UnitsExist(TempStr) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			Else
				TempStr = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(TempGridCol))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			End If
			
			TempGridCol = 2
			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, TempGridCol) = GetColDataTypeStringForCol(TempGridCol, False)
			TempStr = CStr(.PropertyUnits(ColPropertyObjIndex(TempGridCol)))
			If UnitsExist(TempStr) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			Else
				TempStr = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(TempGridCol))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			End If
			
			TempGridCol = 3
			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, TempGridCol) = GetColDataTypeStringForCol(TempGridCol, False)
			TempStr = CStr(.PropertyUnits(ColPropertyObjIndex(TempGridCol)))
			If UnitsExist(TempStr) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			Else
				TempStr = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(TempGridCol))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			End If
			
			TempGridCol = 4
			GRD_Data.Cell(CellPropertySettings.flexcpText, 1, TempGridCol) = GetColDataTypeStringForCol(TempGridCol, False)
			TempStr = CStr(.PropertyUnits(ColPropertyObjIndex(TempGridCol)))
			If UnitsExist(TempStr) Then
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			Else
				TempStr = ComponentData.ParameterData.PreferredUnits(ColUnitFamily(TempGridCol))
				GRD_Data.Cell(CellPropertySettings.flexcpText, 2, TempGridCol) = GetCustomDisplayUnit(ColUnitFamily(TempGridCol), TempStr)
				ColUnits(TempGridCol) = TempStr
			End If
		End With
		
		With mvarMaterialObj
			' All five constant slots are cleared first, then NumCurveFitConsts values are copied
			' through the material's two-index default property, so unused slots read as 0.
			For TempGridCol = 2 To NumDataCols
				
				With ColCurveFitConstants(TempGridCol)
					.CurveFitType = CType(mvarMaterialObj.CurveFitType(ColPropertyObjIndex(TempGridCol)), GlobalDeclarations.curvefittypeEnums)
					' This is set on every pass, so afterwards the list shows the fit type of
					' column 4.
					LST_CurveFitType.SelectedIndex = LST_CurveFitType.RENVEVIAListGetIndex(.CurveFitType)
					For Index = 0 To 4
						.ConstVal(Index) = 0
					Next Index
					.NumConstants = mvarMaterialObj.NumCurveFitConsts(ColPropertyObjIndex(TempGridCol))
					For Index = 0 To mvarMaterialObj.NumCurveFitConsts(ColPropertyObjIndex(TempGridCol)) - 1
						.ConstVal(Index) = mvarMaterialObj(ColPropertyObjIndex(TempGridCol), Index)
					Next Index
				End With
				
			Next TempGridCol
		End With
		
		DisplayConstants()
		
		UpdateGraph(-1)
		
		LoadCurveFitComponents()
		
		' Column 2's data type starts as the one selected for fitting.
		ItemSelectedToFitCurve(ColDataType(2)) = True
		
		LoadFlag = False
		Cursor.Current = Cursors.WaitCursor
		
		UpdateEqn()
		
		SetConstantGridHeaders()
		
		ColorDataGridOptionalColumns()
		
		SizeGridGeneric(GRD_Data, 20, 0, False, False)
		
	End Sub
	
	''' <summary>
	''' The result starts from mvarMinGraphX. Component usages force it to 0. For property usages
	''' with a non-negative start, the grid minimum is padded outward: a minimum of 200 becomes 190,
	''' and -40 becomes -44. A negative mvarMinGraphX is passed on unchanged to RoundNumber.
	''' </summary>
	Private Function GetMinXAxisValue(ByRef LocalConstants() As Single, Optional ByRef NumConstants As Integer = 0) As Single
		' Get the value for Minimum X Axis
		
		GetMinXAxisValue = mvarMinGraphX
		
		
		Select Case mvarFormUsageType
			Case formusageEnum.formusageCheckValveDecelData, formusageEnum.formusageHexHeatRate, formusageEnum.formusageHexOverallHeatTransferCoefficient, formusageEnum.formusageNonPumpJct, formusageEnum.formusagePump, formusageEnum.formusageReliefValve, formusageEnum.formusageSpecialValve
				GetMinXAxisValue = 0
				
			Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties
				If GetMinXAxisValue >= 0 Then
					GetMinXAxisValue = MinRawDataIndependentVar()
					If GetMinXAxisValue > 0 Then
						GetMinXAxisValue = 0.95 * GetMinXAxisValue
					Else
						GetMinXAxisValue = 1.1 * GetMinXAxisValue
					End If
				End If
				
		End Select
		
		GetMinXAxisValue = RoundNumber(GetMinXAxisValue, -1, 1)
		
	End Function
	
	''' <summary>
	''' Counts consecutive curves from index 0, up to 10, stopping at the first missing one; valid
	''' curves 0, 1 and 3 give a count of 2. Any usage other than fluid properties returns 0.
	''' </summary>
	Private Function GetNumTableCurves(ByRef DataType As colDataTypeEnum) As Integer
		Dim TempIndex As Integer
		
		GetNumTableCurves = 0
		
		If mvarFormUsageType = formusageEnum.formusageFluidProperties Then
			
			Select Case DataType
				Case colDataTypeEnum.colDataTypeEnthalpyTable
					' In XY-interpolation mode, validity comes from the table check; otherwise it
					' comes from data in consecutive grid columns starting at FirstEnthalpyCol.
					If getCurveType = curvefittypeEnums.curvefittypeXYInterpolation Then
						For TempIndex = 0 To 9
							If IsEnthalpyTableDataValid(TempIndex) Then
								GetNumTableCurves = GetNumTableCurves + 1
							Else
								Exit For
							End If
						Next TempIndex
					Else
						For TempIndex = 0 To 9
							If DataExistsForColumn(FirstEnthalpyCol + TempIndex, 0) Then
								GetNumTableCurves = GetNumTableCurves + 1
							Else
								Exit For
							End If
						Next TempIndex
					End If
					
				Case colDataTypeEnum.colDataTypeDensityTable
					' Density follows the same rule, using its own table check or columns starting
					' at FirstDensityCol.
					If getCurveType = curvefittypeEnums.curvefittypeXYInterpolation Then
						For TempIndex = 0 To 9
							If IsDensityTableDataValid(TempIndex) Then
								GetNumTableCurves = GetNumTableCurves + 1
							Else
								Exit For
							End If
						Next TempIndex
					Else
						For TempIndex = 0 To 9
							If DataExistsForColumn(FirstDensityCol + TempIndex, 0) Then
								GetNumTableCurves = GetNumTableCurves + 1
							Else
								Exit For
							End If
						Next TempIndex
					End If
			End Select
			
		End If
		
	End Function
	
	''' <summary>
	''' Scans column 1 of the data rows below the header rows and skips blank cells. A disabled grid
	''' gives 0.
	''' </summary>
	Private Function MinRawDataIndependentVar() As Single
		Dim Index As Integer
		Dim TestValue As Single
		
		If GRD_Data.Enabled Then
			
			' If the grid is enabled but holds no X values, the result stays at 1.0E+30.
			MinRawDataIndependentVar = 1.0E+30
			
			With GRD_Data
				For Index = FirstDataRowOffset + 1 To .Rows - 1
					If .TextMatrix(Index, 1) <> "" Then
						TestValue = CSingle(.TextMatrix(Index, 1), False, False)
						MinRawDataIndependentVar = Minimum(MinRawDataIndependentVar, TestValue)
					End If
				Next Index
			End With
			
		Else
			MinRawDataIndependentVar = 0
		End If
		
	End Function
	
	''' <summary>
	''' Graph indexes above 4 fall back to GRA_Curve_0.
	''' </summary>
	Private Sub ClearGraphs()
		Dim TempGraph As RENVEVIAGraph
		Dim Index As Integer
		
		For Index = 0 To NumDataCharts - 1
			Select Case Index
				Case 0
					TempGraph = GRA_Curve_0
				Case 1
					TempGraph = GRA_Curve_1
				Case 2
					TempGraph = GRA_Curve_2
				Case 3
					TempGraph = GRA_Curve_3
				Case 4
					TempGraph = GRA_Curve_4
				Case Else
					TempGraph = GRA_Curve_0
			End Select
			
			TempGraph.Series.Clear()
			
		Next Index
		
	End Sub
	
	''' <summary>
	''' Only the first failing check produces the message that is shown. The function returns False
	''' after showing it, and True only when every check passes.
	''' </summary>
	Private Function CheckFluidPropsComplete() As Boolean
		Dim MsgText As String
		Dim UsingTable As Boolean
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		CheckFluidPropsComplete = False
		
		If TXT_Name.Text = "" Then
			
			With TXT_Name
				If .Enabled And .Visible Then .Focus()
			End With
			
			MsgText = "No fluid name has been assigned yet."
			
		ElseIf GetCustomFluidIndex(TXT_Name.Text) > 0 And GetCustomFluidIndex(TXT_Name.Text) <> OriginalCustomIndex Then
			
			With TXT_Name
				If .Enabled And .Visible Then .Focus()
			End With
			
			MsgText = "That fluid name has already been assigned. Cannot accept duplicates."
			
		End If
		
		UsingTable = False
		
		' Independent-variable values 0, 3, 4 and 5 require a temperature range; LoadEditFluidData
		' uses the same set.
		Select Case CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue()
			Case 0, 3, 4, 5
				UsingTable = True
		End Select
		
		' The empty branch skips the remaining checks once a name message is set.
		If MsgText <> vbNullString Then
		ElseIf TXT_MaxTemp.Text = "" AndAlso UsingTable Then
			With TXT_MaxTemp
				If .Enabled And .Visible Then .Focus()
			End With
			MsgText = "A maximum temperature has not been specified."
			
		ElseIf TXT_MinTemp.Text = "" AndAlso UsingTable Then
			With TXT_MinTemp
				If .Enabled And .Visible Then .Focus()
			End With
			MsgText = "A minimum temperature has not been specified."
			
		ElseIf CSingle(TXT_MinTemp.Text, False, False) >= CSingle(TXT_MaxTemp.Text, False, False) AndAlso UsingTable Then
			With TXT_MinTemp
				If .Enabled And .Visible Then .Focus()
			End With
			MsgText = "Minimum temperature is greater than or equal to the maximum."
			
		ElseIf UsingTable AndAlso ConvertTemperature(CSng(TXT_MinTemp.Text), LBL_MinTempUnits.Text, "") <= 0 Then
			With TXT_MinTemp
				If .Enabled And .Visible Then .Focus()
			End With
			MsgText = "Minimum temperature cannot be at or below absolute zero."
			
		ElseIf UsingTable AndAlso ConvertTemperature(CSng(TXT_MaxTemp.Text), LBL_MaxTempUnits.Text, "") <= 0 Then
			With TXT_MaxTemp
				If .Enabled And .Visible Then .Focus()
			End With
			MsgText = "Maximum temperature cannot be at or below absolute zero."
			
		ElseIf DataExistsForColumn(GetGridColForDataType(colDataTypeEnum.colDataTypeViscosity), 0) = False And Not (CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue() = 3 Or CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue() = 4 Or CMB_FluidPropertyIndependentVariable.RENVEVIAListSelectedValue() = 5) Then
			MsgText = "All viscosity constants are zero."
			
		ElseIf DataExistsForColumn(GetGridColForDataType(colDataTypeEnum.colDataTypeSpecificHeat), 0) = False Then
			MsgText = "All specific heat constants are zero."
			
		ElseIf CSingle(GRD_FluidConstants.TextMatrix(1, 1), False, False) <= 0 Then
			MsgText = "Molecular weight data not entered."
			
		ElseIf TXT_RefEnthalpy.Text = "" Then
			MsgText = "Reference enthalpy data not entered."
			
		ElseIf TXT_RefTemp.Text = "" Then
			MsgText = "Reference temperature data not entered."
			
		End If
		
		If MsgText <> vbNullString Then
			ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
			CheckFluidPropsComplete = False
		Else
			CheckFluidPropsComplete = True
		End If
		
	End Function
	
	''' <summary>
	''' Fills the fluid controls from mvarFluidObj and disables the name box. Temperatures are
	''' loaded only for independent-variable values 0, 3, 4 and 5.
	''' </summary>
	Private Sub LoadEditFluidData()

		With Me
			TXT_Name.Text = mvarFluidObj.FluidName
			EnableTextBox(TXT_Name, False, False, False)

			CMB_FluidPropertyIndependentVariable.SelectedIndex = CMB_FluidPropertyIndependentVariable.RENVEVIAListGetIndex(mvarFluidObj.IndependentVariableType)

			Select Case mvarFluidObj.IndependentVariableType
				Case 0, 3, 4, 5
					.TXT_MaxTemp.Text = mvarFluidObj.MaxTemp
					.TXT_MinTemp.Text = mvarFluidObj.MinTemp
				Case 1

				Case 2

			End Select

			DisplayConstants()

			SetupPressDensityGrid()
			SetupPressEnthGrid()
			Dim TempIndex As Integer
			' Pressure points are written one per row starting at grid row 1, and only when
			' mvarFluidObj(8) is true; the same applies to the density table and mvarFluidObj(9).
			If mvarFluidObj(8) Then
				For TempIndex = 0 To mvarFluidObj.NumPressure_EnthalpyCurves - 1
					.GRD_PressEnthalpy.TextMatrix(TempIndex + 1, 1) = mvarFluidObj.EnthalpyTablePressurePoint(TempIndex)
				Next TempIndex
			End If
			If UnitsExist(mvarFluidObj.Pressure_EnthalpyUnits) Then CMB_PressEnthUnits.RENVEVIAListSetSelectedItem(mvarFluidObj.Pressure_EnthalpyUnits, True)

			If mvarFluidObj(9) Then
				For TempIndex = 0 To mvarFluidObj.NumPressure_DensityCurves - 1
					.GRD_PressDensity.TextMatrix(TempIndex + 1, 1) = mvarFluidObj.DensityTablePressurePoint(TempIndex)
				Next TempIndex
			End If
			If UnitsExist(mvarFluidObj.Pressure_DensityUnits) Then CMB_PressDensityUnits.RENVEVIAListSetSelectedItem(mvarFluidObj.Pressure_DensityUnits, True)

			SetConstantGridHeaders()

			' A RefTemp of -99999 or below is treated as unset, so both reference boxes are left
			' blank.
			If mvarFluidObj.RefTemp > -99999 Then
				.TXT_RefTemp.Text = mvarFluidObj.RefTemp
				.TXT_RefEnthalpy.Text = mvarFluidObj.RefEnthalpy
				Change_ComboBox_ListIndex(.CMB_RefEnthalpyUnits, mvarFluidObj.RefEnthalpyUnits, False, False, False)
			Else
				.TXT_RefTemp.Text = ""
				.TXT_RefEnthalpy.Text = ""
			End If
		End With
		
	End Sub
End Class
