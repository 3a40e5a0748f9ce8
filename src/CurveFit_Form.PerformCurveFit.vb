' Runs a curve fit when the button is clicked, going from grid data to stored coefficients to the
' graph. It checks the grid and any inputs specific to the usage type. For each checked component
' column it loads X/Y data, then fits a polynomial, keeps an interpolation column as is, or stores
' a single point as a constant, and writes the result to ColCurveFitConstants. For the
' non-Newtonian usages it also turns the fitted intercept and slope into physical parameters
' through unit conversions, shows them in the first chart's title and copies the pair into slot 4.
' Afterwards it unchecks components that gave no fit, sets the graph's maximum X from MaxX and
' redraws, may call the accept handler, and opens the first chart tab that has data.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form

	Private Sub BTN_PerformCurveFit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PerformCurveFit.Click
		Dim Order As Integer
		Dim DataLen As Integer
		Dim Col As Integer
		Dim MsgBoxResult As DialogResult
		Dim Msg As String
		Dim XVals() As Single
		Dim BaseTemp As String
		Dim CurveFitCode As Integer
		Dim TempCoef() As Single
		Dim YVals() As Single
		Dim ApparentError As Boolean
		Dim MaxX As Single
		Dim DataType As Integer
		Dim NFactor As String
		Dim i As Integer
		Dim K As Integer
		Dim ChkVals() As Boolean

		' In EXE_Mode a runtime error moves on to the next statement instead of stopping the
		' procedure, so later steps can run on partly loaded data.
		If EXE_Mode Then On Error Resume Next

		' This exit comes before the wait cursor is set, so the cursor does not need to be
		' restored here.
		If GRDS_Invalid() Then Exit Sub

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Dim VarsChecked As Boolean
		VarsChecked = False
		Dim curve_order As String = CMB_CurveOrder.Text
		Order = CInteger(curve_order)
		' Answering Yes calls the quadratic-fill handler directly, so the grid holds the generated
		' points before any column is loaded below.
		If BTN_CreateQuadratic.Visible And NumDataRows() = 1 Then
			Msg = "You entered only one data point. Would you like to fill the data points to generate a quadratic curve fit?"
			MsgBoxResult = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
			If MsgBoxResult = System.Windows.Forms.DialogResult.Yes Then
				BTN_CreateQuadratic_Click(BTN_CreateQuadratic, New System.EventArgs)
			End If
		End If
		Select Case mvarFormUsageType
			Case formusageEnum.formusagePump
				' Each early exit sets the cursor back to default because the wait cursor is
				' active by this point.
				If Not EfficiencyDataOK(True) Then Cursor.Current = System.Windows.Forms.Cursors.Default : Exit Sub
				If PressureType = 8 Or PressureType = 9 Then 'Pressure Ratio Generation
					If Not PressureRatioDataOK(True) Then Cursor.Current = System.Windows.Forms.Cursors.Default : Exit Sub
				End If
			Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, formusageEnum.formusageReliefValve, formusageEnum.formusageHexOverallHeatTransferCoefficient
				'Specific form checking if needed

			Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
				'Nothing to do, at least yet

			Case formusageEnum.formusageFluidProperties
				'Nothing to do right now

			Case formusageEnum.formusagePipeProperties
				'Nothing to do right now

			Case formusageEnum.formusageInsulationProperties
				'Nothing to do right now

			Case formusageEnum.formusageCheckValveDecelData
				'Nothing to do right now

			Case formusageEnum.formusageSolidProperties
				' The base temperature is read from row 3, column 1 of the data grid; if it is
				' empty the procedure stops and switches to the first tab.
				BaseTemp = CStr(CSingle(GRD_Data.TextMatrix(3, 1)))
				If EmptyString(BaseTemp) Then
					Msg = "Please enter a temperature value. If the properties are all constant you may enter room temperature for the value"
					ShowMessage(Msg, , , Me)
					TAB_Data.SelectedIndex = 0
					Exit Sub
				End If
		End Select
		' The -9999 floor lets the first column's largest X replace MaxX through Maximum.
		MaxX = -9999
		' ChkVals is indexed by grid column number; only columns that end up True keep their check
		' mark after the loop.
		ReDim ChkVals(GRD_Data.Cols - 1)
		For Each Item As AFTListItem In LST_CurveFitComponents.CheckedItems
			Col = Item.Value
			DataType = ColDataType(Col)
			ChkVals(Col) = False
			' Order is read again for every column because a short column lowers it below, and
			' that reduction must not carry into the next column.
			Order = CInteger(CMB_CurveOrder.Text)
			VarsChecked = True
			Select Case mvarFormUsageType
				Case formusageEnum.formusageNSLPowerLaw
					' The final LoadDataFromGrid flag is True only for power law, and for Bingham
					' plastic when the raw data type is 0.
					LoadDataFromGrid(1, Col, DataLen, XVals, YVals, True)
				Case formusageEnum.formusageNSLBinghamPlastic
					If mvarNSLRawDataType = 0 Then 'Shear Rate,Res Drop
						LoadDataFromGrid(1, Col, DataLen, XVals, YVals, True)
					Else 'Shear rate,Shear stress
						LoadDataFromGrid(1, Col, DataLen, XVals, YVals, False)
					End If
				Case formusageEnum.formusageNSLHerschelBulkley
					LoadDataFromGrid(1, Col, DataLen, XVals, YVals, False)
				Case Else
					LoadDataFromGrid(1, Col, DataLen, XVals, YVals, False)
			End Select

			If DataLen > 0 Then MaxX = Maximum(MaxX, MaxMinSet(XVals, MaxMinEnum.MaxFlag))


			' Interpolation columns are not fitted; only their smallest X is kept for the graph,
			' and the column is marked as done.
			If ColCurveFitConstants(Col).CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
				mvarMinGraphX = MaxMinSet(XVals, MaxMinEnum.MinFlag)
				ChkVals(Col) = True
			Else
				' With no data the column's constants are cleared, and ChkVals stays False, so the
				' column is unchecked after the loop.
				If DataLen = 0 Then 'No Data
					For i = 0 To 4
						ColCurveFitConstants(Col).ConstVal(i) = 0
					Next i
					ColCurveFitConstants(Col).NumConstants = 0
				Else
					' Example: order 3 with 3 points becomes order 2, so the polynomial never has
					' more coefficients than there are points.
					If Order >= DataLen Then Order = DataLen - 1 'Try as much of an exact fit as we can get
				End If
				If DataLen > 1 Then
					' Order 2, for example, stores 3 constants (indices 0 to 2).
					ColCurveFitConstants(Col).NumConstants = Order + 1
					ChkVals(Col) = True

					' ReDim fills TempCoef with zeros, so a curve type that matches none of the
					' cases below leaves all coefficients at 0.
					ReDim TempCoef(Order)
					' The Herschel-Bulkley step runs on the same loaded arrays before the
					' polynomial fit.
					If mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then CalculateHerschelBulkleyN(DataLen, XVals, YVals)
					ColCurveFitConstants(Col).CurveFitType = getCurveType()
					Select Case getCurveType()
						Case curvefittypeEnums.curvefittypePolynomialFluid, curvefittypeEnums.curvefittypePolynomial
							PolyCurveFit(XVals, YVals, DataLen, Order, TempCoef)

						Case curvefittypeEnums.curvefittypeVariableK
							PolyCurveFit(XVals, YVals, DataLen, Order, TempCoef)

						Case curvefittypeEnums.curvefittypeSpecialValve
							PolyCurveFit(XVals, YVals, DataLen, Order, TempCoef)

					End Select

					Select Case mvarFormUsageType
						Case formusageEnum.formusagePump
							If DataType = colDataTypeEnum.colDataTypePump_DynamicHead Then
								' When PumpCurveOK returns False the user is asked; answering No
								' ends the whole procedure, so later columns are not fitted and
								' the graph is not updated.
								ApparentError = Pump_Mod.PumpCurveOK(0, TempCoef, Order, True)
								If Not ApparentError Then
									Cursor.Current = System.Windows.Forms.Cursors.Default
									Msg = "Do you still want to use this curve fit?"
									MsgBoxResult = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
									If MsgBoxResult = System.Windows.Forms.DialogResult.No Then Exit Sub
								End If
							End If
						Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic
							' The slope, TempCoef(1), is stored as the flow index n.
							nPowerLaw = TempCoef(1)
							mvarMaxGraphX = 0
							If mvarNSLRawDataType = 0 Then 'Resistance drop vs Shear Rate
								' A zero slope would give n = 0, so the fit is rejected and
								' VarsChecked is cleared before leaving.
								If TempCoef(1) = 0 Then
									VarsChecked = False
									Cursor.Current = System.Windows.Forms.Cursors.Default
									Msg = "The slope of this data is zero and cannot be used."
									ShowMessage(Msg, , , Me)
									Exit Sub
								End If
								If mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then
									FillNSLPowerLawColumns(nPowerLaw, DataLen, XVals, YVals)
								Else
									FillNSLBinghamPlasticColumns(nPowerLaw, DataLen, XVals, YVals)
								End If
								' The data is fitted again after the fill routine runs, so the
								' coefficients used and stored below come from this second fit.
								PolyCurveFit(XVals, YVals, DataLen, Order, TempCoef)
							ElseIf mvarNSLRawDataType = 1 Then 'Shear Rate vs Shear Stress. Need to convert this to logs
								Dim ShearRateCol As Integer
								Dim ShearStressCol As Integer
								ShearRateCol = GetGridColForDataType(colDataTypeEnum.colDataTypeShearRate)
								ShearStressCol = GetGridColForDataType(colDataTypeEnum.colDataTypeShearStress)
								With GRD_Data
									For Row As Integer = 1 To DataLen
										Dim FirstRowOffsetRow As Integer = Row + FirstDataRowOffset
										Dim ShearRate As Single = CSingle(.TextMatrix(FirstRowOffsetRow, ShearRateCol))
										If mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then ShearRate = log10(ShearRate)
										.TextMatrix(FirstRowOffsetRow, ShearRateCol + 2) = ShearRate.ToString
										Dim ShearStress As Single = CSingle(.TextMatrix(FirstRowOffsetRow, ShearStressCol))
										If mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then ShearStress = log10(ShearStress)
										.TextMatrix(FirstRowOffsetRow, ShearStressCol + 2) = ShearStress.ToString
									Next Row
								End With
							End If
							If mvarFormUsageType = formusageEnum.formusageNSLPowerLaw Then
								' The fit is in log10 space, so the intercept is raised to 10.
								' Example: an intercept of 0.5 gives K ≈ 3.162 before unit
								' conversion.
								Dim Kval As Double = 10 ^ TempCoef(0)
								' Multiplying by the factor that converts the grid's pressure unit
								' to Pascals and the factor that converts its rate unit to 1/s
								' gives K in Pa-s. K is stored in lbm/(s·ft) and then converted to
								' the display unit for the title.
								Kval = Kval * ConvertPressure(1, GetRENVEVIAInternalUnit(12, GRD_Data.TextMatrix(2, 2)), "Pascals") * GetConversionFactor(39, GetRENVEVIAInternalUnit(39, GRD_Data.TextMatrix(2, 1)), "1/seconds")
								KPowerLaw_lbm_p_sec_ft = Kval * Convert_To_lbm_p_sec_ft("Pa-sec")
								Kval = KPowerLaw_lbm_p_sec_ft * Convert_From_lbm_p_sec_ft(NSL_ViscUnits_k)
								BaseTemp = "K = " & FormattedNumber(Kval, Kval, Kval, 4) & " " & GetCustomDisplayUnit(19, NSL_ViscUnits_k)
								BaseTemp += ", n = " & FormattedNumber(nPowerLaw, nPowerLaw, nPowerLaw, 4)

								DataChartDefinition(0).Title = BaseTemp
							Else 'Bingham Plastic
								' For Bingham plastic the intercept is the yield stress. It is
								' converted to Pascals, stored in psia, and shown in
								' NSL_ViscUnits_n.
								Dim Svalue As Double = TempCoef(0)
								Svalue *= ConvertPressure(1, GetRENVEVIAInternalUnit(12, GRD_Data.TextMatrix(2, 2)), "Pascals")
								SyBinghamPsia = ConvertPressure(Svalue, "Pascals", "psia")
								Svalue = ConvertPressure(Svalue, "Pascals", NSL_ViscUnits_n)
								' The slope is the plastic viscosity, converted through Pa-s and
								' lbm/(s·ft) in the same way as the power-law K.
								Dim RCValue As Double = TempCoef(1)
								RCValue = RCValue * ConvertPressure(1, GetRENVEVIAInternalUnit(12, GRD_Data.TextMatrix(2, 2)), "Pascals") * GetConversionFactor(39, GetRENVEVIAInternalUnit(39, GRD_Data.TextMatrix(2, 1)), "1/seconds")
								RcBingham_lbm_p_sec_ft = RCValue * Convert_To_lbm_p_sec_ft("Pa-sec")
								RCValue = RcBingham_lbm_p_sec_ft * Convert_From_lbm_p_sec_ft(NSL_ViscUnits_k)
								BaseTemp = "µp = " & FormattedNumber(RCValue, RCValue, RCValue, 4) & " " & GetCustomDisplayUnit(19, NSL_ViscUnits_k)
								BaseTemp += ", τo = " & FormattedNumber(Svalue, Svalue, Svalue, 4) & " " & GetCustomDisplayUnit(6, NSL_ViscUnits_n)
								DataChartDefinition(0).Title = BaseTemp
							End If
							' Slot 4 always receives the intercept/slope pair, whichever column
							' Col is.
							ColCurveFitConstants(4).NumConstants = 2
							ColCurveFitConstants(4).ConstVal(0) = TempCoef(0)
							ColCurveFitConstants(4).ConstVal(1) = TempCoef(1)
						Case formusageEnum.formusageNSLHerschelBulkley
							' For Herschel-Bulkley the intercept becomes the yield stress and the
							' slope becomes K. Both use unit kind 6, where the branch above uses
							' 12, for the grid's pressure conversion.
							Dim Tovalue As Double = TempCoef(0)
							Tovalue *= ConvertPressure(1, GetRENVEVIAInternalUnit(6, GRD_Data.TextMatrix(2, 2)), "Pascals")
							SyHerschelPsia = ConvertPressure(Tovalue, "Pascals", "psia")
							Tovalue = ConvertPressure(Tovalue, "Pascals", NSL_ViscUnits_HB)
							Dim Kval As Double = TempCoef(1)
							Kval = Kval * ConvertPressure(1, GetRENVEVIAInternalUnit(6, GRD_Data.TextMatrix(2, 2)), "Pascals") * GetConversionFactor(39, GetRENVEVIAInternalUnit(39, GRD_Data.TextMatrix(2, 1)), "1/seconds")
							KPowerLaw_lbm_p_sec_ft = Kval * Convert_To_lbm_p_sec_ft("Pa-sec")
							Kval = KPowerLaw_lbm_p_sec_ft * Convert_From_lbm_p_sec_ft(NSL_ViscUnits_k)
							BaseTemp = "K = " & FormattedNumber(Kval, Kval, Kval, 4) & " " & GetCustomDisplayUnit(19, NSL_ViscUnits_k)
							BaseTemp += ", τo = " + FormattedNumber(Tovalue, Tovalue, Tovalue, 4) & " " & GetCustomDisplayUnit(6, NSL_ViscUnits_HB)
							' n comes from nPowerLaw as it stands at this point; this branch does
							' not set it from TempCoef.
							BaseTemp += ", n = " & FormattedNumber(nPowerLaw, nPowerLaw, nPowerLaw, 4)
							DataChartDefinition(0).Title = BaseTemp
							ColCurveFitConstants(4).NumConstants = 2
							ColCurveFitConstants(4).ConstVal(0) = TempCoef(0)
							ColCurveFitConstants(4).ConstVal(1) = TempCoef(1)
					End Select

					' Coefficients fill indices 0 to Order and zeros fill the rest up to index 4,
					' so ConstVal holds five entries.
					For i = 0 To Order
						ColCurveFitConstants(Col).ConstVal(i) = TempCoef(i)
					Next i
					For i = Order + 1 To 4
						ColCurveFitConstants(Col).ConstVal(i) = 0
					Next i
					If mvarFormUsageType = formusageEnum.formusagePump And DataType = colDataTypeEnum.colDataTypePump_DynamicHead Then
						' For a pump's dynamic head curve, MaxX and the graph maximum are taken
						' from the fitted coefficients rather than from the data points.
						MaxX = GetMaxXAxisValue(TempCoef, Order + 1, True)
						mvarMaxGraphX = MaxX
					End If
				ElseIf DataLen = 1 Then
					' A single point becomes a constant fit equal to its Y value; the arrays are
					' indexed from 1.
					With ColCurveFitConstants(Col)
						.NumConstants = 1
						ChkVals(Col) = True
						.CurveFitType = getCurveType()
						.ConstVal(0) = YVals(1)
					End With
				End If
			End If
			If DataLen > 0 Then
				' The point at index DataLen can still raise MaxX, including after the pump
				' override above.
				If MaxX < XVals(DataLen) Then MaxX = XVals(DataLen)
			End If
		Next Item
		' Components whose ChkVals entry is False are unchecked unless
		' DoNotClearCurveFitComponents is set.
		If Not DoNotClearCurveFitComponents Then
			For i = 0 To LST_CurveFitComponents.Items.Count - 1
				Col = LST_CurveFitComponents.Items.Item(i).Value
				If Not ChkVals(Col) Then 'Unselect the variable from being fitted
					LST_CurveFitComponents.SetItemChecked(i, False)
				End If
			Next i
		End If
		If VarsChecked Then
			DisplayConstants()
			Select Case getCurveType()
				Case curvefittypeEnums.curvefittypePolynomialFluid, curvefittypeEnums.curvefittypeVariableK, curvefittypeEnums.curvefittypePolynomial
					' A positive mvarMaxGraphX set earlier is only raised, never lowered.
					' Otherwise MaxX is rounded, with a direction argument of 1 when it is
					' positive and -1 when it is not.
					If mvarMaxGraphX > 0 Then 'User already set the mvarMaxGraphX
						If mvarMaxGraphX < MaxX Then mvarMaxGraphX = MaxX
					Else
						If MaxX > 0 Then
							mvarMaxGraphX = RoundNumber(MaxX, 1, 2)
						Else
							mvarMaxGraphX = RoundNumber(MaxX, -1, 2)
						End If
					End If
					SetAllMaxXTextTo(mvarMaxGraphX)
					UpdateGraph(-1)
				Case curvefittypeEnums.curvefittypeSpecialValve
					TXT_MaxX_0.Text = mvarMaxGraphX
					UpdateGraph(-1)
			End Select

			' The status is set to done only when at least one component was processed.
			PumpConfigDataStatus = CurveFit_Form.ConfigStatus.statusCurveDone
			If mvarFormUsageType = formusageEnum.formusagePump Then
				ResetPumpGraphsMaxXVals()
			End If
			' Accepting automatically is skipped for multiple configurations and when the graph is
			' suppressed.
			If Not mvarConfigType = CurveFit_Form.pumpconfigtype.configMultiple And Not mvarDontShowGraph Then
				BTN_Accept_Click(BTN_Accept, New System.EventArgs())
			End If
			Select Case getCurveType()
				Case curvefittypeEnums.curvefittypeXYInterpolation
					' Interpolation fits copy the same maximum into all eight max-X boxes before
					' redrawing.
					TXT_MaxX_0.Text = mvarMaxGraphX
					TXT_MaxX_1.Text = mvarMaxGraphX
					TXT_MaxX_2.Text = mvarMaxGraphX
					TXT_MaxX_3.Text = mvarMaxGraphX
					TXT_MaxX_4.Text = mvarMaxGraphX
					TXT_MaxX_5.Text = mvarMaxGraphX
					TXT_MaxX_6.Text = mvarMaxGraphX
					TXT_MaxX_7.Text = mvarMaxGraphX
					UpdateGraph(-1)
				Case Else
					'do nothing, for right now
			End Select

			If Not mvarDontShowGraph Then
				For K = 0 To NumDataCharts - 1
					If DataChartDefinition(K).DoesChartHaveData Then
						'there is some data
						i = 3 + DataChartDefinition(K).ChartOrder
						TAB_Data.TabPages(i).PageVisible = True
						TAB_Data.SelectedIndex = i
						Exit For
					End If
				Next K
			End If
		Else
			' The cursor is reset before the message box so the wait cursor does not stay visible
			' while the dialog is open.
			Cursor.Current = System.Windows.Forms.Cursors.Default
			Msg = "No parameters have been selected for curve fitting."
			ShowMessage(Msg, , , Me)
		End If
		Cursor.Current = System.Windows.Forms.Cursors.Default

		' Focus moves to OK only when that button is both visible and enabled.
		If BTN_OK.Visible And BTN_OK.Enabled Then BTN_OK.Focus()
	End Sub
End Class
