' Copies a pipe object's heat transfer settings into this form's controls: combo boxes, text boxes
' and the GRD_HeatTransfer grid. LoadHeatTransferData first reads the selected material, size and
' type indices from the combo boxes, then branches on the pipe's heat transfer model. The
' convection and buried-pipe models fill grid rows 2 to 7 from resistances 1 to 6. Flux,
' fixed-rate, isothermal and any other models fill text boxes and call LoadInsulationData instead.
' After the branch, every model refreshes grid row visibility, the external convection controls
' and the air/water option. LoadFillingDrainingData works the other way round, writing a fixed
' initial state into the pipe object rather than reading from it.
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports MsgBoxResult = System.Windows.Forms.DialogResult
Imports DevExpress.XtraTab
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.Utils.Frames

Partial Friend Class Pipe_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Reads LocalPipeObj and writes only to form controls. The caller must pass an object whose
	''' HTResistance entries 1 through 6 exist, because both grid branches index all six.
	''' </summary>
	Private Sub LoadHeatTransferData(ByRef LocalPipeObj As Pipe_Cls)
		Dim i, j As Integer
		Dim PipeMaterialIndex As Integer
		Dim PipeSizeIndex As Integer
		Dim PipeTypeIndex As Integer
		Dim Found As Boolean

		' Unlike size and type, the material index is read without checking for a selection. Size
		' and type fall back to -1 when nothing is selected, and that -1 later sends MST-database
		' rows back to user-specified.
		PipeMaterialIndex = CMB_Material.RENVEVIAListSelectedValue
		If CMB_Size.SelectedItem Is Nothing Then
			PipeSizeIndex = -1
		Else
			PipeSizeIndex = CMB_Size.RENVEVIAListSelectedValue
		End If
		If CMB_Type.SelectedItem Is Nothing Then
			PipeTypeIndex = -1
		Else
			PipeTypeIndex = CMB_Type.RENVEVIAListSelectedValue
		End If

		'Load heat transfer data:
		With LocalPipeObj
			' The grid-based models (the three convection variants and buried pipe) skip the
			' insulation load here. The other models reach LoadInsulationData from their own Case
			' branches below.
			If Not (.HeatTransferModel = HT.Convection) And
			Not (.HeatTransferModel = HT.Convection_HeatFlux) And
			Not (.HeatTransferModel = HT.Convection_HeatTrace) And
			Not (.HeatTransferModel = HT.BuriedPipe) Then
				LoadInsulationData(LocalPipeObj)
			End If
			BTN_FluidProperties.Enabled = False
			' A negative result means the model is not in the combo's list. It is clamped to 0 so
			' SelectedIndex always receives a valid position, which selects the first entry.
			j = CMB_HeatTransferModel.RENVEVIAListGetIndex(.HeatTransferModel) 'get correct index
			If (j < 0) Then j = 0
			CMB_HeatTransferModel.SelectedIndex = j
			Select Case .HeatTransferModel
				' Row 1 of the grid holds unit labels: column 6 is the overall coefficient U,
				' column 3 is conductivity K, and column 4 is thickness.
				Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace
					'Set units:
					GRD_HeatTransfer.set_TextMatrix(1, 6, .U_Units) 'U
					GRD_HeatTransfer.set_TextMatrix(1, 3, .ConductivityUnits) 'K
					GRD_HeatTransfer.set_TextMatrix(1, 4, .ThicknessUnits) 'Tk
					' Change_ComboBox_ListIndex returns whether the text was found in the combo.
					' Throughout this method, a value box is filled only when its unit combo
					' matched, so a number is never shown beside the wrong unit.
					Found = CommonControls.Change_ComboBox_ListIndex(CMB_ResistanceGeometry, Pipe_Mod.GetResistanceText(.ResistanceGeometry), False, False, False) 'set correct index
					If .HeatTransferModel = HT.Convection_HeatFlux Then
						If CommonControls.Change_ComboBox_ListIndex(CMB_HeatFluxUnits, .HeatFluxWithConvectionUnits, False, False, False) Then TXT_HeatFlux.Text = CStr(.HeatFluxWithConvection)
					End If

					If .HeatTransferModel = HT.Convection_HeatTrace Then
						' TXT_TracingFluxTurns is shared between two modes. In flux mode it shows
						' HeatFluxWithConvection, but only when positive. In power-and-turns mode
						' it shows NumTurnsPerLen, where zero is still shown because the test is
						' >= 0, and power appears separately only when positive. Any other trace
						' type just selects the flux option and leaves both boxes as they were.
						If .TraceType = TraceTypeEnum.Flux Then
							OPT_TracingFlux.Checked = True
							Found = CommonControls.Change_ComboBox_ListIndex(CMB_TracingFluxTurns, .HeatFluxWithConvectionUnits, False, False, False)
							If Found AndAlso .HeatFluxWithConvection > 0 Then
								TXT_TracingFluxTurns.Text = CStr(.HeatFluxWithConvection)
							Else
								TXT_TracingFluxTurns.Text = cEmptyString
							End If
						ElseIf .TraceType = TraceTypeEnum.PowerAndNumberTurns Then
							OPT_TracingPowerTurns.Checked = True
							Found = CommonControls.Change_ComboBox_ListIndex(CMB_TracingFluxTurns, .NumTurnsPerLenUnits, False, False, False)
							If Found AndAlso .NumTurnsPerLen >= 0 Then
								TXT_TracingFluxTurns.Text = CStr(.NumTurnsPerLen)
							Else
								TXT_TracingFluxTurns.Text = cEmptyString
							End If
							Found = CommonControls.Change_ComboBox_ListIndex(CMB_TracingPower, .PowerPerLenUnits, False, False, False)
							If Found AndAlso .PowerPerLen > 0 Then
								TXT_TracingPower.Text = CStr(.PowerPerLen)
							Else
								TXT_TracingPower.Text = cEmptyString
							End If
						Else
							OPT_TracingFlux.Checked = True
						End If

					End If
					' The box is cleared first so that, if the units are not found, it is left
					' blank rather than holding a value from an earlier load.
					TXT_TAmb.Text = cEmptyString
					If CommonControls.Change_ComboBox_ListIndex(CMB_TAmbUnits, .AmbientTemperatureUnits, False, False, False) Then TXT_TAmb.Text = CommonStrings.ToSTR(.AmbientTemperature)
					TXT_FluidVelocity_PipeDepth.Text = cEmptyString
					If .HeatTransferModel = HT.BuriedPipe Then
						If CommonControls.Change_ComboBox_ListIndex(CMB_FluidVelocity_PipeDepthUnits, .HTResistance(6).ThicknessUnits, False, False, False) Then TXT_FluidVelocity_PipeDepth.Text = CommonStrings.ToSTR(.HTResistance(6).Thickness)
					Else
						' Ambient fluid velocity is shown only when the outermost resistance (6)
						' is external convection and its ConvectionCoeff is exactly 0. In every
						' other case the box stays blank.
						If .HTResistance(6).ConductivitySourceType = _
							KSourceEnum.ksExternalConvection Then
							If (.HTResistance(6).ConvectionCoeff = 0) Then
								If CommonControls.Change_ComboBox_ListIndex(CMB_FluidVelocity_PipeDepthUnits, .AmbientFluidVelocityUnits, False, False, False) Then TXT_FluidVelocity_PipeDepth.Text = CommonStrings.ToSTR(.AmbientFluidVelocity)
							End If
						End If
					End If

					' Grid rows 4 to 6 (resistances 3 to 5) carry InternalResistanceFlag as hidden
					' RowData rather than as visible text.
					For i = 3 To 5
						GRD_HeatTransfer.set_RowData(i + 1, .HTResistance(i).InternalResistanceFlag)
					Next i
					j = 1
					' Column 1 is a checkbox per resistance, set from Applied. Resistance i always
					' sits on grid row i + 1 because row 1 holds the unit labels.
					For i = 1 To 6
						If .HTResistance(i).Applied = True Then
							GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, j) = CellCheckedSettings.flexChecked
						ElseIf .HTResistance(i).Applied = False Then
							GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, j) = CellCheckedSettings.flexUnchecked
						End If
					Next i
					j = 2 'Conductivities column
					' For resistances 2 to 5, column 2 receives the source text. The Select then
					' reads that text back through KSourceIndex to choose how column 3 is filled.
					' A source whose text maps to none of the three cases leaves column 3
					' untouched.
					For i = 2 To 5
						'set source:
						GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(.HTResistance(i).ConductivitySourceType))
						'set value:
						Select Case KSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
							Case KSourceEnum.kSourceUserSpecified
								' A conductivity of zero or less is shown as a blank cell instead
								' of a number.
								If (.HTResistance(i).Conductivity > 0) Then
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, CommonStrings.ToSTR(.HTResistance(i).Conductivity)) 'K
								Else
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
								End If
								CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
							Case KSourceEnum.kSourceMSTDatabase
								' For the MST database, resistance 2 (i < 3) shows its stored name
								' unchecked. For resistances 3 to 5, the name must be a data set
								' of the selected material/size/type. Otherwise the type's default
								' data set is shown if it has any, and if not, the row reverts to
								' user-specified with a blank value. For example, with i = 4, an
								' unknown name and two data sets, column 3 shows
								' InsulationDataSetDefault.
								If Not CommonStrings.EmptyString(.HTResistance(i).ConductivitySourceName) Then
									'get the pipe components' insulation:
									If i < 3 Then
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									ElseIf PipeTypeIndex > 0 Then
										' Only an index above 0 counts as found, so an index of 0
										' is handled like a missing name.
										If (ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).InsulationDataSetIndex(.HTResistance(i).ConductivitySourceName, -1, True) > 0) Then
											GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										Else
											If ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).NumInsulationDataSets(-1, -1) > 0 Then
												GRD_HeatTransfer.set_TextMatrix(i + 1, 3, ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).InsulationDataSetDefault) 'K source
											Else
												GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
												GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
											End If
										End If
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									Else
										'no selection yet
										GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									End If
								Else
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString) 'K source
									CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
								End If
							Case KSourceEnum.kSourceInsulationDatabase
								' An insulation-database name is kept only if
								' GetCustomInsulationIndex returns above 0. Otherwise the row
								' falls back to user-specified with an empty value, so no unknown
								' name is displayed.
								If Not CommonStrings.EmptyString(.HTResistance(i).ConductivitySourceName) Then
									If (DBCustom_Mod.GetCustomInsulationIndex(.HTResistance(i).ConductivitySourceName) > 0) Then
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									Else
										GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									End If
								Else
									'K source was never set
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString) 'K source
									CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
								End If
						End Select
					Next i

					'external resistance:
					i = 1
					' Resistance 1 (row 2) uses the internal-convection source texts, with j still
					' 2 from the loop. Column 6 holds either a user coefficient, shown only when
					' positive and right-aligned, or a model name. In the model-name case,
					' ConvectionCoeff serves as the selector passed to
					' GetInternalConvectionModelText, and the text is left-aligned.
					GRD_HeatTransfer.set_TextMatrix(i + 1, j, IntConvSourceText(.HTResistance(i).ConductivitySourceType))
					Select Case IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
						Case KSourceEnum.kSourceUserSpecified
							If (.HTResistance(i).ConvectionCoeff > 0) Then
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, CommonStrings.ToSTR(.HTResistance(i).ConvectionCoeff)) 'U
							Else
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, cEmptyString)
							End If
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 2, 6)
						Case KSourceEnum.ksExternalConvection
							GRD_HeatTransfer.set_TextMatrix(i + 1, 6, Fluid_Mod.GetInternalConvectionModelText(.HTResistance(i).ConvectionCoeff)) 'U
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 2, 6)
					End Select

					'insulation resistance:
					i = 6
					' Resistance 6 (row 7) follows the same pattern, but the external-convection
					' case converts ConvectionCoeff to Integer before looking up the model name.
					GRD_HeatTransfer.set_TextMatrix(i + 1, j, IntConvSourceText(.HTResistance(i).ConductivitySourceType))
					Select Case IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
						Case KSourceEnum.kSourceUserSpecified
							If (.HTResistance(i).ConvectionCoeff > 0) Then
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, CommonStrings.ToSTR(.HTResistance(i).ConvectionCoeff)) 'U
							Else
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, cEmptyString)
							End If
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 7, 6)
						Case KSourceEnum.ksExternalConvection
							GRD_HeatTransfer.set_TextMatrix(i + 1, 6, Fluid_Mod.GetExternalConvectionModelText(CInt(.HTResistance(i).ConvectionCoeff))) 'U
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 7, 6)
					End Select

					' Only resistances 2 to 5 have a thickness cell. A non-positive thickness is
					' shown blank.
					j = 4 'thicknesses column
					For i = 2 To 5
						If (.HTResistance(i).Thickness > 0) Then
							GRD_HeatTransfer.set_TextMatrix(i + 1, j, CommonStrings.ToSTR(.HTResistance(i).Thickness)) 'Tk
						Else
							GRD_HeatTransfer.set_TextMatrix(i + 1, j, cEmptyString)
						End If
					Next i

					' The area ratio is written for all six rows with no positivity test, so a 0
					' ratio appears as a number rather than a blank.
					j = 5 'HT area ratio column
					For i = 1 To 6
						GRD_HeatTransfer.set_TextMatrix(i + 1, j, CommonStrings.ToSTR(.HTResistance(i).HTAreaRatio))
					Next i

					'when heat transfer model changes:
					SetVisibleHTGridRows()
					' Runs after all cells are filled. SetVisibleHTGridRows is called once more
					' after the Select, for every model.
					SetGridBackColors()

				' Heat flux and fixed heat rate both reuse TXT_HeatFlux and CMB_HeatFluxUnits for
				' U and U_Units. The area ratio goes to its own box rather than the grid.
				Case HT.HeatFlux, HT.FixedHeatRate
					TXT_HeatFlux.Text = cEmptyString
					If CommonControls.Change_ComboBox_ListIndex(CMB_HeatFluxUnits, .U_Units, False, False, False) Then TXT_HeatFlux.Text = CommonStrings.ToSTR(.U)
					TXT_HTAreaRatio.Text = CommonStrings.ToSTR(.HTAreaRatio)
					LoadInsulationData(LocalPipeObj)
				' Isothermal reuses the heat flux box and its unit combo to show the ambient
				' temperature.
				Case HT.Isothermal
					TXT_HeatFlux.Text = cEmptyString
					If CommonControls.Change_ComboBox_ListIndex(CMB_HeatFluxUnits, .AmbientTemperatureUnits, False, False, False) Then TXT_HeatFlux.Text = CommonStrings.ToSTR(.AmbientTemperature)
					LoadInsulationData(LocalPipeObj)
				' Buried pipe mirrors the convection branch with these differences. The depth box
				' always reads PipeSoilDepthUnits and resistance 6's thickness. Resistance 6 shows
				' a conductivity in column 3 rather than a coefficient in column 6. No trace or
				' heat flux fields are loaded.
				Case HT.BuriedPipe
					GRD_HeatTransfer.set_TextMatrix(1, 6, .U_Units) 'U
					GRD_HeatTransfer.set_TextMatrix(1, 3, .ConductivityUnits) 'K
					GRD_HeatTransfer.set_TextMatrix(1, 4, .ThicknessUnits) 'Tk
					Found = CommonControls.Change_ComboBox_ListIndex(CMB_ResistanceGeometry, Pipe_Mod.GetResistanceText(.ResistanceGeometry), False, False, False) 'set correct index
					TXT_TAmb.Text = cEmptyString
					If CommonControls.Change_ComboBox_ListIndex(CMB_TAmbUnits, .AmbientTemperatureUnits, False, False, False) Then TXT_TAmb.Text = CommonStrings.ToSTR(.AmbientTemperature)

					TXT_FluidVelocity_PipeDepth.Text = cEmptyString
					' The depth value comes from resistance 6's Thickness, but its unit match uses
					' the pipe-level PipeSoilDepthUnits.
					If CommonControls.Change_ComboBox_ListIndex(CMB_FluidVelocity_PipeDepthUnits, .PipeSoilDepthUnits, False, False, False) Then TXT_FluidVelocity_PipeDepth.Text = CommonStrings.ToSTR(.HTResistance(6).Thickness)

					For i = 3 To 5
						GRD_HeatTransfer.set_RowData(i + 1, .HTResistance(i).InternalResistanceFlag)
					Next i
					j = 1
					For i = 1 To 6
						If .HTResistance(i).Applied = True Then
							GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, j) = CellCheckedSettings.flexChecked
						ElseIf .HTResistance(i).Applied = False Then
							GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, j) = CellCheckedSettings.flexUnchecked
						End If
					Next i
					j = 2 'Conductivities column
					For i = 2 To 5
						'set source:
						GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(.HTResistance(i).ConductivitySourceType))
						'set value:
						Select Case KSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
							Case KSourceEnum.kSourceUserSpecified
								If (.HTResistance(i).Conductivity > 0) Then
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, CommonStrings.ToSTR(.HTResistance(i).Conductivity)) 'K
								Else
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
								End If
								CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
							Case KSourceEnum.kSourceMSTDatabase
								If Not CommonStrings.EmptyString(.HTResistance(i).ConductivitySourceName) Then
									'get the pipe components' insulation:
									If i < 3 Then
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									ElseIf PipeTypeIndex > 0 Then
										If (ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).InsulationDataSetIndex(.HTResistance(i).ConductivitySourceName, -1, True) > 0) Then
											GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										Else
											If ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).NumInsulationDataSets(-1, -1) > 0 Then
												GRD_HeatTransfer.set_TextMatrix(i + 1, 3, ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex).InsulationDataSetDefault) 'K source
											Else
												GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
												GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
											End If
										End If
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									Else
										'no selection yet
										GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									End If
								Else
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString) 'K source
									CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
								End If
							Case KSourceEnum.kSourceInsulationDatabase
								If Not CommonStrings.EmptyString(.HTResistance(i).ConductivitySourceName) Then
									If (DBCustom_Mod.GetCustomInsulationIndex(.HTResistance(i).ConductivitySourceName) > 0) Then
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName) 'K source
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									Else
										GRD_HeatTransfer.set_TextMatrix(i + 1, j, KSourceText(KSourceEnum.kSourceUserSpecified))
										GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
										CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
									End If
								Else
									'K source was never set
									GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString) 'K source
									CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
								End If
						End Select
					Next i

					'external resistance:
					i = 1
					GRD_HeatTransfer.set_TextMatrix(i + 1, j, IntConvSourceText(.HTResistance(i).ConductivitySourceType))
					Select Case IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
						Case KSourceEnum.kSourceUserSpecified
							If (.HTResistance(i).ConvectionCoeff > 0) Then
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, CommonStrings.ToSTR(.HTResistance(i).ConvectionCoeff)) 'U
							Else
								GRD_HeatTransfer.set_TextMatrix(i + 1, 6, cEmptyString)
							End If
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.RightCenter, 2, 6)
						Case KSourceEnum.ksExternalConvection
							GRD_HeatTransfer.set_TextMatrix(i + 1, 6, Fluid_Mod.GetInternalConvectionModelText(.HTResistance(i).ConvectionCoeff)) 'U
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, 2, 6)
					End Select

					'insulation resistance:
					i = 6
					' Only a user-specified source fills resistance 6. Any other source leaves row
					' 7 column 3 unchanged.
					GRD_HeatTransfer.set_TextMatrix(i + 1, j, IntConvSourceText(.HTResistance(i).ConductivitySourceType))
					Select Case IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, j))
						Case KSourceEnum.kSourceUserSpecified
							If (.HTResistance(i).Conductivity > 0) Then
								GRD_HeatTransfer.set_TextMatrix(i + 1, 3, CommonStrings.ToSTR(.HTResistance(i).Conductivity))
							Else
								GRD_HeatTransfer.set_TextMatrix(i + 1, 3, cEmptyString)
							End If
							CommonControls.SetGridCellAlignment(GRD_HeatTransfer, TextAlignEnum.LeftCenter, i + 1, 3)
					End Select
					'Thickness column
					j = 4
					For i = 2 To 5
						If (.HTResistance(i).Thickness > 0) Then
							GRD_HeatTransfer.set_TextMatrix(i + 1, j, CommonStrings.ToSTR(.HTResistance(i).Thickness)) 'Tk
						Else
							GRD_HeatTransfer.set_TextMatrix(i + 1, j, cEmptyString)
						End If
					Next i
					'HT area ratio column
					j = 5
					For i = 1 To 6
						GRD_HeatTransfer.set_TextMatrix(i + 1, j, CommonStrings.ToSTR(.HTResistance(i).HTAreaRatio))
					Next i
					'when heat transfer model changes:
					SetVisibleHTGridRows()
					SetGridBackColors()

				' Clears the ambient temperature and velocity/depth boxes so values from a
				' previously loaded grid-based model do not stay visible.
				Case Else
					TXT_TAmb.Text = cEmptyString
					TXT_FluidVelocity_PipeDepth.Text = cEmptyString
					LoadInsulationData(LocalPipeObj)
			End Select
		End With

		' Runs for every model, including those that never touched the grid, so row visibility
		' always matches the model just selected.
		SetVisibleHTGridRows()
		SetupExternalConvection()

		' Any other ambient fluid value leaves both option buttons in their current state.
		Select Case LocalPipeObj.AmbientFluidType
			Case EnumAirWater.iAir
				OPT_Air.Checked = True
			Case EnumAirWater.iWater
				OPT_Water.Checked = True
		End Select

		' Moves the grid cursor to the top-left cell, away from the editable cells just filled.
		GRD_HeatTransfer.Row = 0
		GRD_HeatTransfer.Col = 0

	End Sub
	''' <summary>
	''' Writes to the pipe object rather than the form, replacing any stored initial
	''' filling/draining state with the liquid phase. It reads nothing from the controls.
	''' </summary>
	Private Sub LoadFillingDrainingData(ByRef LocalPipeObj As Pipe_Cls)
		LocalPipeObj.FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseLiquid
	End Sub

	'-------------------------------- SECTION LOAD AND SAVE OF DATA BETWEEN CLASS AND FORM --------------------------------

End Class
