' Sets up the curve-fit form for the kind of data it is editing, and clears the data cells of its
' edit grids. ArrangeForm branches on mvarFormUsageType and shows or hides frames, panels, tabs
' and buttons. It also sets captions and moves controls so that frames close up around the parts
' it hides. For pumps it also branches on PumpCompType, EnableMisaVoFeatures and the default unit
' system. It reads NumDataCharts and DataChartDefinition for graph-tab captions and
' ComplexityLevel for the panels it hides, so those must be set before it runs. ClearGrid blanks
' one grid's cells and, for the main data grid, redraws headers and column colours and drops
' PumpConfigDataStatus back to editing.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports TDataGrid.Main
Imports EGIS.GraphModeling
Imports System.Math
Imports PropertyGridForm
Imports CodeBase.EgbUnits
Imports CodeBase.Units_Mod
Imports CodeBase.Site_Settings_Mod
Imports CDL = CodeBase.Carbon_Dioxide_Liquid_Props_Mod


Partial Friend Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each usage case below hides all eight graph tabs, even where it also gives them captions.
	''' Those captions stay on the tabs, so any later code that shows a tab displays the text set
	''' here. A usage value with no Case gets only the grid setup before the Select and the
	''' ComplexityLevel check after it.
	''' </summary>
	Private Sub ArrangeForm()
		
		' In EXE_Mode any run-time error in a later line is skipped and the layout carries on.
		' Outside EXE_Mode the first error is raised to the caller and the rest of the arrangement
		' does not run.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim x As Single
		Dim c As Integer
		SetFormStyles(Me, 0)
		
		With GRD_Data
			' Column 0 is skipped; header rows 1 and 2 of every other column get data value 1 and
			' left-centre alignment. ClearGrid later blanks GRD_Data only from row 3 down, so
			' these two rows are kept.
			For c = 1 To .Cols - 1
				.set_Cell(CellPropertySettings.flexcpData, 1, c, 1)
				.set_Cell(CellPropertySettings.flexcpData, 2, c, 1)
				.set_Cell(CellPropertySettings.flexcpAlignment, 1, c, AlignmentSettings.flexAlignLeftCenter)
				.set_Cell(CellPropertySettings.flexcpAlignment, 2, c, AlignmentSettings.flexAlignLeftCenter)
			Next c
		End With
		
		' Converts the grid's Left into the raw-data panel's coordinates so the label lines up
		' with the grid. For example, a grid Left of 12 and a panel Left of 8 put the label at 4.
		LBL_RawData.Left = GRD_Data.Left - PNL_RawDataTop.Left
		
		Select Case mvarFormUsageType
			Case formusageEnum.formusagePump

				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_NPSH.Visible = True
				FRM_Runout.Visible = True
				FRM_BEP.Visible = True
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Hide()
				PNL_FluidProps.Visible = False
				' At ComplexityLevel 100 or above the pump configuration panel is hidden for every
				' pump type. The PAT branch below hides it at any level.
				If ComplexityLevel >= 100 Then PNL_PumpConfigType.Visible = False
				FRM_NPSH.Visible = False
				' Stretches the curve-data panel down to 10 units above the OK/Cancel/Help panel.
				' For example, OKCancelHelp.Top 500 and CurveData.Top 100 give a height of 390.
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				' A PumpCompType value without a Case here keeps the designer captions. Only the
				' compressor map also renames the RPM and impeller-diameter labels.
				Select Case PumpCompType
					Case pumpcomptypeEnum.pumpcomptypePump
						TAB_PumpData.Text = "Pump &Data"
						LBL_PumpConfigurations.Text = "Pump Configurations Defined"
					Case pumpcomptypeEnum.pumpcomptypeCompressor
						TAB_PumpData.Text = "Compressor &Data"
						LBL_PumpConfigurations.Text = "Comp. Configurations Defined"
					Case pumpcomptypeEnum.pumpcomptypeFan
						TAB_PumpData.Text = "Fan &Data"
						LBL_PumpConfigurations.Text = "Fan Configurations Defined"
					Case pumpcomptypeEnum.pumpcomptypePAT
						TAB_PumpData.Text = "Turbine &Data"
						LBL_PumpConfigurations.Text = "Pump Configurations Defined"
					Case pumpcomptypeEnum.pumpcomptypeCompressorMap
						TAB_PumpData.Text = "Compressor &Data"
						LBL_PumpConfigurations.Text = "Comp. Configurations Defined"
						LBL_RPM.Text = "IGV Angle"
						LBL_ImpellerDia.Text = "Speed - Corrected"

				End Select
				
				TAB_PumpData.TabVisible = True
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				PNL_RefDensity.Visible = True
				OPT_WaterSTP.Visible = False
				
				' A pump-as-turbine is forced to the simple configuration method, with both the
				' AOR and POR options set to none.
				If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
					OPT_ConfigurationMethod_Simple.Checked = True
					PNL_PumpConfigType.Visible = False
					OPT_AORNone.Checked = True
					OPT_PORNone.Checked = True
					FRM_NPSH.Visible = False
				Else
					' POR sits 8 units right of the BEP frame and level with its top. AOR sits 8
					' units below POR, so with POR at Top 20 and Height 100, AOR goes to 128.
					FRM_POR.Visible = True
					FRM_POR.Left = FRM_BEP.Right + 8
					FRM_POR.Top = FRM_BEP.Top
					
					FRM_AOR.Visible = True
					FRM_AOR.Left = FRM_POR.Left
					FRM_AOR.Top = FRM_POR.Top + FRM_POR.Height + 8
					
					' With EnableMisaVoFeatures set, only the two unit labels are hidden. The AOR
					' rearrangement below is skipped, and fans keep their POR and AOR frames.
					If EnableMisaVoFeatures Then
						LBL_AORFlowUnitsLower.Visible = False
						LBL_AORFlowUnitsUpper.Visible = False
					Else
						' Fans lose both frames. The specific-speed combo below is still filled
						' and OPT_PORHIStandard is still checked for them.
						If PumpCompType = pumpcomptypeEnum.pumpcomptypeFan Then
							FRM_POR.Visible = False
							FRM_AOR.Visible = False

						Else
							Select Case PumpCompType
								Case pumpcomptypeEnum.pumpcomptypeCompressor
									OPT_PORHIStandard.Visible = False
									LBL_SpecificSpeed.Visible = False
									CMB_HIStandard.Visible = False
									OPT_PORAPI610.Visible = False

									' x is the gap the hidden HI-standard and API 610 options
									' leave above the user-specified option. With HIStandard.Top
									' 20 and UserSpec.Top 68, x is 48 and every control below
									' moves up 48.
									x = OPT_PORUserSpec.Top - OPT_PORHIStandard.Top

									OPT_PORUserSpec.Top = OPT_PORUserSpec.Top - x
									LBL_PORLowEnd.Top = LBL_PORLowEnd.Top - x
									TXT_PORLow.Top = TXT_PORLow.Top - x
									LBL_PORLowBEPQ.Top = LBL_PORLowBEPQ.Top - x
									
									LBL_PORHighEnd.Top = LBL_PORHighEnd.Top - x
									TXT_PORHigh.Top = TXT_PORHigh.Top - x
									LBL_PORHighBEPQ.Top = LBL_PORHighBEPQ.Top - x
									
									FRM_POR.Height = FRM_POR.Height - x
									' AOR moves up by the same x so it stays 8 units below the
									' shortened POR frame.
									FRM_AOR.Top = FRM_AOR.Top - x

							End Select
							
							' For pumps and compressors the AOR frame collapses to one column of
							' full-speed boxes, with Low End and High End rows 26 units apart. The
							' min-speed boxes and column headers are hidden, and the fixed
							' positions 70, 64 and 126 are in the frame's own coordinates.
							LBL_AORFlowUnitsLower.Visible = True
							LBL_AORFlowUnitsUpper.Visible = True
							LBL_AORFlowUnits.Visible = False
							LBL_AORFullSpeed.Text = "Low End"
							LBL_AORMinSpeed.Text = "High End"
							LBL_AORFullSpeed.Top = 70
							LBL_AORMinSpeed.Top = LBL_AORFullSpeed.Top + 26
							
							TXT_AORLowFlowFullSpeed.Top = LBL_AORFullSpeed.Top - 3
							TXT_AORLowFlowFullSpeed.Left = 64
							
							TXT_AORHighFlowFullSpeed.Top = TXT_AORLowFlowFullSpeed.Top + 26
							TXT_AORHighFlowFullSpeed.Left = TXT_AORLowFlowFullSpeed.Left
							
							LBL_AORFlowUnitsLower.Top = LBL_AORFullSpeed.Top
							LBL_AORFlowUnitsLower.Left = 126
							
							LBL_AORFlowUnitsUpper.Top = LBL_AORMinSpeed.Top
							LBL_AORFlowUnitsUpper.Left = LBL_AORFlowUnitsLower.Left
							
							LBL_AORLowFlow.Visible = False
							LBL_AORHighFlow.Visible = False
							TXT_AORHighFlowMinSpeed.Visible = False
							TXT_AORLowFlowMinSpeed.Visible = False
							
							' The frame ends 10 units below the last box. For example, a high-flow
							' box at Top 93 with Height 20 gives a frame Height of 123.
							FRM_AOR.Height = TXT_AORHighFlowFullSpeed.Top + TXT_AORHighFlowFullSpeed.Height + 10
						End If
					End If
					
					' Unsorted, so the four ranges keep this order and the item values 1 to 4.
					' Every non-PAT pump type fills the combo, including compressors whose combo
					' was hidden above. The metric ranges are used whenever IsEnglishDefaultUnits
					' returns False.
					CMB_HIStandard.Sorted = False
					CMB_HIStandard.BindStart()
					
					If Units_Mod.IsEnglishDefaultUnits() Then
						CMB_HIStandard.RENVEVIAListAdd("<=4500", 1)
						CMB_HIStandard.RENVEVIAListAdd(">4500 and <=7000", 2)
						CMB_HIStandard.RENVEVIAListAdd(">7000 and <=10000", 3)
						CMB_HIStandard.RENVEVIAListAdd(">10000", 4)
					Else
						LBL_SpecificSpeed.Text = "Specific Speed (Metric):"
						CMB_HIStandard.RENVEVIAListAdd("<=90", 1)
						CMB_HIStandard.RENVEVIAListAdd(">90 and <=140", 2)
						CMB_HIStandard.RENVEVIAListAdd(">140 and <=200", 3)
						CMB_HIStandard.RENVEVIAListAdd(">200", 4)
					End If
					
					CMB_HIStandard.BindEnd()
					' Item 1, the lowest specific-speed range, is selected before the HI-standard
					' POR option is checked.
					CMB_HIStandard.RENVEVIAListSetSelectedItem(1, True)
					
					OPT_PORHIStandard.Checked = True
				End If

			' Relief valves and non-pump junctions share this layout and differ only in captions
			' and the quadratic button.
			Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageReliefValve
				
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				If mvarFormUsageType = formusageEnum.formusageReliefValve Then
					' The captions read Cv when the grid has a column for the Cv variable, that is
					' an index above 0. Otherwise they read Kv.
					If GetGridColForDataType(colDataTypeEnum.colDataTypeCvVariable) > 0 Then
						TAB_PumpData.Text = "Cv &Data"
						TAB_Graph_0.Text = "Cv &Graph"
					Else
						TAB_PumpData.Text = "Kv &Data"
						TAB_Graph_0.Text = "Kv &Graph"
					End If
				Else
					TAB_PumpData.Text = "Junction &Data"
					TAB_Graph_0.Text = "Junction &Graph"
				End If
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				BTN_Accept.Visible = False
				If mvarFormUsageType = formusageEnum.formusageReliefValve Then
					BTN_CreateQuadratic.Visible = False
				Else
					With BTN_CreateQuadratic
						' Puts the button at the right edge of grid column 1, in panel
						' coordinates, but never over the raw-data label. With grid Left 12,
						' column widths 30 and 80 and panel Left 8 it lands at 114. If the label
						' ends at 120, it is pushed to 124.
						.Left = GRD_Data.Left + GRD_Data.get_ColWidth(0) + GRD_Data.get_ColWidth(1) - PNL_RawDataTop.Left
						If .Left < LBL_RawData.Left + LBL_RawData.Width Then
							.Left = LBL_RawData.Left + LBL_RawData.Width + 4
						End If
						.Visible = True
					End With
				End If
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				PNL_RefDensity.Visible = True
				OPT_WaterSTP.Visible = False
				
			' Check-valve deceleration data keeps only the performance data tab and hides the
			' reference density panel as well.
			Case formusageEnum.formusageCheckValveDecelData
				
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				TAB_PumpData.Text = "Performance Data"
				TAB_Graph_0.Text = "&Graph"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				PNL_RefDensity.Visible = False
				
			Case formusageEnum.formusageFluidProperties
				
				' The fluid-property layout resizes the form to a fixed 876 by 600 and shows the
				' fluid panel with the enthalpy, constants and density-pressure frames enabled.
				Me.Width = 876
				Me.Height = 600
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = True
				PNL_PumpConfigType.Visible = False
				FRM_PipeDensity.Visible = False
				
				TAB_PumpData.Text = "Fluid Property &Data"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.Text = "Other &Data"
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				
				' Only the first NumDataCharts tabs get a caption from DataChartDefinition. With
				' NumDataCharts 3, tabs 0 to 2 are renamed and tabs 3 to 7 keep their old text.
				If NumDataCharts > 0 Then TAB_Graph_0.Text = DataChartDefinition(0).TabCaption
				If NumDataCharts > 1 Then TAB_Graph_1.Text = DataChartDefinition(1).TabCaption
				If NumDataCharts > 2 Then TAB_Graph_2.Text = DataChartDefinition(2).TabCaption
				If NumDataCharts > 3 Then TAB_Graph_3.Text = DataChartDefinition(3).TabCaption
				If NumDataCharts > 4 Then TAB_Graph_4.Text = DataChartDefinition(4).TabCaption
				If NumDataCharts > 5 Then TAB_Graph_5.Text = DataChartDefinition(5).TabCaption
				If NumDataCharts > 6 Then TAB_Graph_6.Text = DataChartDefinition(6).TabCaption
				If NumDataCharts > 7 Then TAB_Graph_7.Text = DataChartDefinition(7).TabCaption
				
				' The enthalpy tab is reused as "Other Data" and is the only tab besides the data
				' tab that this case leaves visible.
				TAB_EnthalpyData.TabVisible = True
				FRM_Enthalpy.Visible = True
				FRM_Enthalpy.Enabled = True
				FRM_Constants.Visible = True
				FRM_Constants.Enabled = True
				FRM_DensityPressures.Visible = True
				FRM_DensityPressures.Enabled = True
				LBL_RefEnthUnits.Visible = False
				CMB_RefEnthalpyUnits.Visible = True
				PNL_RefDensity.Visible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = True
				BTN_Select_None.Visible = True
				BTN_Select_Invert.Visible = True
				
			Case formusageEnum.formusagePipeProperties
				
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = True
				PNL_PumpConfigType.Visible = False
				FRM_Enthalpy.Visible = False
				CMB_FluidPropertyIndependentVariable.Visible = False
				FRM_Independent.Text = "Temperature Range"
				
				' Hiding the independent-variable combo frees its row, so the temperature controls
				' move up by the distance x. The frame and panel then shrink by the same x. With
				' MaxTemp.Top 60 and the combo at Top 24, x is 36.
				x = TXT_MaxTemp.Top - CMB_FluidPropertyIndependentVariable.Top
				
				TXT_MaxTemp.Top = TXT_MaxTemp.Top - x
				TXT_MinTemp.Top = TXT_MinTemp.Top - x
				LBL_MaxTemp.Top = LBL_MaxTemp.Top - x
				LBL_MinTemp.Top = LBL_MinTemp.Top - x
				LBL_MaxTempUnits.Top = LBL_MaxTempUnits.Top - x
				LBL_MinTempUnits.Top = LBL_MinTempUnits.Top - x
				FRM_Independent.Height = FRM_Independent.Height - x
				
				PNL_FluidProps.Height = PNL_FluidProps.Height - x
				
				FRM_Independent.Visible = True
				FRM_PipeDensity.Visible = True
				LBL_Name.Text = "Pipe Material Name:"
				TAB_PumpData.Text = "Pipe Material Property &Data"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = True
				TAB_EnthalpyData.Text = "Density &Data"
				TAB_Graph_0.TabVisible = False
				' Unlike the fluid case, this reads DataChartDefinition(0) without checking
				' NumDataCharts, so an element 0 must exist. Outside EXE_Mode a missing element
				' raises an error here.
				TAB_Graph_0.Text = DataChartDefinition(0).TabCaption
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				BTN_Accept.Visible = False
				PNL_RefDensity.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = True
				BTN_Select_None.Visible = True
				BTN_Select_Invert.Visible = True
				
			Case formusageEnum.formusageInsulationProperties
				
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = True
				PNL_PumpConfigType.Visible = False
				CMB_FluidPropertyIndependentVariable.Visible = False
				FRM_Independent.Text = "Temperature Range"
				
				' Same upward shift as the pipe case, so the temperature range frame closes the
				' gap left by the hidden combo.
				x = TXT_MaxTemp.Top - CMB_FluidPropertyIndependentVariable.Top
				TXT_MaxTemp.Top = TXT_MaxTemp.Top - x
				TXT_MinTemp.Top = TXT_MinTemp.Top - x
				LBL_MaxTemp.Top = LBL_MaxTemp.Top - x
				LBL_MinTemp.Top = LBL_MinTemp.Top - x
				LBL_MaxTempUnits.Top = LBL_MaxTempUnits.Top - x
				LBL_MinTempUnits.Top = LBL_MinTempUnits.Top - x
				FRM_Independent.Height = FRM_Independent.Height - x
				PNL_FluidProps.Height = PNL_FluidProps.Height - x
				FRM_Independent.Visible = True
				FRM_PipeDensity.Visible = True
				LBL_Name.Text = "Insulation &Name"
				BTN_DensityConversion.Visible = False
				' With the density conversion button hidden, the density frame ends 10 units below
				' the density text box.
				FRM_PipeDensity.Height = TXT_MaterialDensity.Top + TXT_MaterialDensity.Height + 10
				TAB_PumpData.Text = "Insulation Property &Data"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = True
				TAB_EnthalpyData.Text = "Density &Data"
				TAB_Graph_0.TabVisible = False
				TAB_Graph_0.Text = DataChartDefinition(0).TabCaption
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				BTN_Accept.Visible = False
				PNL_RefDensity.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = True
				BTN_Select_None.Visible = True
				BTN_Select_Invert.Visible = True
				
			' The special-valve case leaves the pump configuration panel, the solids and fluid
			' panels, PNL_CurveData's height and the quadratic and select buttons as they were
			' before this call.
			Case formusageEnum.formusageSpecialValve
				
				FRM_PoissonRatio.Visible = False
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				TAB_PumpData.Text = "Junction Loss &Data"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_0.Text = DataChartDefinition(0).TabCaption
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				BTN_Accept.Visible = False
				PNL_RefDensity.Visible = False
				
			' The heat-rate layout is the plain single-table layout: every optional panel, frame
			' and button is hidden and the curve-data panel is stretched.
			Case formusageEnum.formusageHexHeatRate
				
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				TAB_PumpData.Text = "Heat Rate &Data"
				TAB_Graph_0.Text = "Heat Rate &Graph"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				PNL_RefDensity.Visible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				
			' Same layout as the heat-rate case, with overall-U captions.
			Case formusageEnum.formusageHexOverallHeatTransferCoefficient
				
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				TAB_PumpData.Text = "Overall U &Data"
				TAB_Graph_0.Text = "Overall U &Graph"
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				PNL_RefDensity.Visible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				
			' The solids layout reads DataChartDefinition elements 0 to 2 unconditionally, so all
			' three must exist. The constants frame is kept 6 units narrower than its panel, and
			' the bulk-modulus controls are hidden.
			Case formusageEnum.formusageSolidProperties
				
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = True
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				FRM_SolidConstants.Width = PNL_SolidProps.Width - 6
				CMB_FluidPropertyIndependentVariable.Visible = False
				FRM_NPSH.Visible = False
				FRM_Runout.Visible = False
				LBL_Name.Text = "Solids &Name"
				FRM_PipeDensity.Visible = False
				TAB_PumpData.Text = "Solids Property &Data"
				TAB_ConfigData.Text = "Other Solids Parameters"
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_0.Text = DataChartDefinition(0).TabCaption
				TAB_Graph_1.TabVisible = False
				TAB_Graph_1.Text = DataChartDefinition(1).TabCaption
				TAB_Graph_2.TabVisible = False
				TAB_Graph_2.Text = DataChartDefinition(2).TabCaption
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				FRM_SolidConstants.Visible = True
				LBL_SolidBulkMod.Visible = False
				TXT_SolidBulkMod.Visible = False
				CMB_SolidBulkModUnits.Visible = False
				FRM_TermVelParam.Visible = True
				' Terminal-velocity and M-exponent frames share the left edge at 16; the
				' particle-size frame sits to their right at 242.
				FRM_TermVelParam.Left = 16
				FRM_MExponent.Left = 16
				FRM_MExponent.Visible = True
				FRM_ParticleSize.Visible = True
				FRM_ParticleSize.Left = 242
				PNL_RefDensity.Visible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				' The particle-size-distribution combo is filled last, after its frame has been
				' shown.
				FillPSDTypeCombo()
				
			' All three non-Newtonian models share one layout and differ only in the graph tab
			' caption chosen below.
			Case formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley, formusageEnum.formusageNSLPowerLaw
				
				LBL_Name.Visible = False
				TXT_Name.Visible = False
				FRM_Independent.Visible = False
				FRM_Enthalpy.Visible = False
				FRM_PoissonRatio.Visible = False
				PNL_SolidProps.Visible = False
				PNL_FluidProps.Visible = False
				PNL_PumpConfigType.Visible = False
				' The equation image and constants grid are hidden. The raw-data label gives way
				' to the raw-data-type label, its info button and the two shear-rate source
				' options.
				IMG_Equation.Visible = False
				GRD_Constants.Visible = False
				PNL_CurveData.Height = PNL_OKCancelHelp.Top - PNL_CurveData.Top - 10
				TAB_PumpData.Text = "Rheological &Data"
				
				Select Case mvarFormUsageType
					Case formusageEnum.formusageNSLPowerLaw
						TAB_Graph_0.Text = "Power Law &Graph"
					Case formusageEnum.formusageNSLBinghamPlastic
						TAB_Graph_0.Text = "Bingham Plastic &Graph"
					Case formusageEnum.formusageNSLHerschelBulkley
						TAB_Graph_0.Text = "Herschel-Bulkley &Graph"
				End Select
				
				TAB_ConfigData.TabVisible = False
				TAB_EnthalpyData.TabVisible = False
				TAB_Graph_0.TabVisible = False
				TAB_Graph_1.TabVisible = False
				TAB_Graph_2.TabVisible = False
				TAB_Graph_3.TabVisible = False
				TAB_Graph_4.TabVisible = False
				TAB_Graph_5.TabVisible = False
				TAB_Graph_6.TabVisible = False
				TAB_Graph_7.TabVisible = False
				PNL_RefDensity.Visible = False
				BTN_Accept.Visible = False
				BTN_CreateQuadratic.Visible = False
				BTN_Select_All.Visible = False
				BTN_Select_None.Visible = False
				BTN_Select_Invert.Visible = False
				LBL_RawData.Visible = False
				LBL_RawDataType.Visible = True
				BTN_RawDataTypeInfo.Visible = True
				OPT_ShearRate_ShearRheometerData.Visible = True
				OPT_ShearRate_TubeFlow.Visible = True
				
		End Select
		
		' Runs after every case, so at ComplexityLevel 100 or above the reference density panel is
		' hidden even where a case above showed it, as the pump and junction cases do.
		If ComplexityLevel >= 100 Then
			PNL_RefDensity.Visible = False
		End If
		
	End Sub
	
	
	''' <summary>
	''' Blanks cell text only and keeps row 0 and column 0 of every grid. For example, a 10-row,
	''' 5-column grid is cleared in rows 1 to 9 and columns 1 to 4.
	''' </summary>
	Private Sub ClearGrid(ByVal LocalEditGrid As EditGridEnum)
		
		Select Case LocalEditGrid
			Case EditGridEnum.editgridPressDensity
				
				With GRD_PressDensity
					.set_Cell(CellPropertySettings.flexcpText, 1, 1, .Rows - 1, .Cols - 1, "")
				End With
			Case EditGridEnum.editgridPressEnthalpy
				
				With GRD_PressEnthalpy
					.set_Cell(CellPropertySettings.flexcpText, 1, 1, .Rows - 1, .Cols - 1, "")
				End With
			Case EditGridEnum.editgridMeshData
				
				With GRD_MeshData
					.set_Cell(CellPropertySettings.flexcpText, 1, 1, .Rows - 1, .Cols - 1, "")
				End With
			' Any grid value other than the three above clears the main data grid.
			Case Else
				
				With GRD_Data
					' Starts at row 3, so header rows 1 and 2 set in ArrangeForm survive. With
					' Rows 10 and Cols 5, rows 3 to 9 and columns 1 to 4 are emptied.
					.set_Cell(CellPropertySettings.flexcpText, 3, 1, .Rows - 1, .Cols - 1, "")
					If mvarFormUsageType = formusageEnum.formusagePump Then
						TXT_RunoutFlowRate.Text = ""
					End If
				End With
				' Headers and optional-column colours are redrawn after the cells are emptied.
				SetConstantGridHeaders()
				ColorDataGridOptionalColumns()
				' Relies on the ConfigStatus values being ordered. Any status above statusEditing
				' drops back to statusEditing, and a status at or below it is left alone.
				If PumpConfigDataStatus > ConfigStatus.statusEditing Then
					PumpConfigDataStatus = ConfigStatus.statusEditing
				End If
		End Select
		
	End Sub
	
End Class
