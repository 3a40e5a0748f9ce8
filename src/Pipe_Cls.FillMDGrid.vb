' Builds one tab-separated text row that lists a pipe's input settings, then writes it into a
' grid, either as a new row at the end or over an existing row. TransferMDSettings runs first. The
' loop then walks mvarMDParameters from 1 to mvarNumMDParameters, and each entry is a parameter
' code whose Case appends that parameter's cells to a shared StringBuilder. Many codes write a
' value cell and a unit cell, and they write blank cells when there is nothing to show, so each
' code keeps a fixed width and later cells stay in their columns. The finished string is handed to
' the grid, and PipeIndex is stored as the row's data.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Report
Imports System.Text

Partial Friend Class Pipe_Cls

	''' <summary>
	''' Write pipe data to multidimensional grid
	''' </summary>
	''' <param name="GridRow"></param>
	''' <param name="LocalGrid"></param>
	''' <param name="ScenarioName"></param>
	''' <remarks>
	''' This routine is a slightly modified version to write pipe inputs to a MDGrid.  It was
	''' copied from FillGrid.  In the future, if any edits/fixes need to be made to FillMDGrid then
	''' those changes must also be made in FillGrid
	'''
	''' Date: 7/5/2022 - Note that not all input tab parameters were ported to FillMDGrid which is
	''' just looking for the changes from FillGrid
	'''
	''' </remarks>
	Friend Sub FillMDGrid(ByRef GridRow As Integer, ByRef LocalGrid As RENVEVIAGrid,
						  Optional ByRef ScenarioName As String = "")

		' Scratch text for a single cell. Several cases build it first and then append it with one
		' leading tab.
		Dim GridString As String
		Dim counter As Integer

		Dim i As Integer
		Dim diameter As Single
		' Collects the whole row. Every case starts its cells with vbTab, so the pipe number stays
		' the first cell and each parameter adds cells after it.
		Dim tempstr As StringBuilder = New StringBuilder()
		Dim hostappnumber As Integer

		Dim dnum As Integer
		Dim param As Double
		Dim equivLength As Single

		Dim SizeGroupName As String

		Dim local_hostappnumber As String = ""
		' The returned host application number is only read by the inside-diameter case (code 9).
		hostappnumber = GetAppNumber(local_hostappnumber)

		' In EXE mode, a runtime error in any statement below is skipped and the next statement
		' runs. A failing lookup then drops or leaves stale text in a cell instead of aborting the
		' row. Outside EXE mode, errors propagate to the caller.
		If EXE_Mode Then On Error Resume Next

		' Runs before any cell is built. The loop below reads mvarNumMDParameters and
		' mvarMDParameters.
		TransferMDSettings()

		' The first cell is the pipe number in "###0" format, e.g. pipe 12 gives "12". With a
		' scenario name such as "Base" it becomes "12 - Base".
		If ScenarioName = "" Then
			tempstr.Append(Format(mvarNumber, "###0"))
		Else
			tempstr.Append(Format(mvarNumber, "###0") & " - " & ScenarioName)
		End If

		' The loop is 1-based. If mvarNumMDParameters is 0, the row holds only the number cell.
		' Codes with no matching Case reach Case Else and add no cells.
		For counter = 1 To mvarNumMDParameters
			dnum = mvarMDParameters(counter)
			' Case order does not matter, because Select Case matches on value. Codes 135 to 160
			' appear out of numeric order below.
			Select Case dnum

				Case 1
					tempstr.Append(vbTab & mvarName)

				Case 2
					' A ShowNameNum of 0 gives "None". Otherwise IsTextShownOnWksp is tested with
					' 1, 2, 4 and 8, and each true result adds a label. For example, 1 and 4 true
					' gives "Number, Size". If none are true, the cell is empty.
					If ShowNameNum = 0 Then
						GridString = "None"
					Else
						GridString = ""
						If IsTextShownOnWksp(1) Then GridString = "Number"
						If IsTextShownOnWksp(2) Then
							' A separator is added only after some label already exists, so the
							' list never starts with ", ".
							If Not String.IsNullOrEmpty(GridString) Then GridString = GridString & ", "
							GridString = GridString & "Name"
						End If
						If IsTextShownOnWksp(4) Then
							If Not String.IsNullOrEmpty(GridString) Then GridString = GridString & ", "
							GridString = GridString & "Size"
						End If
						If IsTextShownOnWksp(8) Then
							If Not String.IsNullOrEmpty(GridString) Then GridString = GridString & ", "
							GridString = GridString & "Schedule"
						End If
					End If
					tempstr.Append(vbTab & GridString)

				Case 3
					' SpecialCondition values 0, 1 and 2 map to None, Closed and Open.
					Select Case SpecialCondition
						Case 0
							GridString = "None"
						Case 1
							GridString = "Closed"
						Case 2
							GridString = "Open"
					End Select
					tempstr.Append(vbTab & GridString)

				Case 4
					' When UnitsExist rejects Material, the cell shows "User Specified" rather
					' than the stored text.
					If Not UnitsExist(Material) Then
						tempstr.Append(vbTab & "User Specified")
					Else
						tempstr.Append(vbTab & Material)
					End If

				Case 5
					If UnitsExist(Size) Then
						tempstr.Append(vbTab & Size)
					Else
						tempstr.Append(vbTab)
					End If

				Case 6
					If UnitsExist(MaterialType) Then
						tempstr.Append(vbTab & MaterialType)
					Else
						tempstr.Append(vbTab)
					End If

				Case 7
					If UnitsExist(LengthUnits) Then
						' Total length and its display unit go into two cells. Without units, two
						' empty cells keep the width the same.
						tempstr.Append(vbTab & ToSTR(LengthTotal) & vbTab & GetCustomDisplayUnit(0, LengthUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 8
					tempstr.Append(vbTab & GeometryText(Geometry))

				Case 9
					If UnitsExist(IDUnits) Then
						Select Case hostappnumber
							Case 1, 9
								' IDFeet at the diaSolverReduced state is scaled by
								' Convert_From_Feet(IDUnits). The result is formatted with
								' OutputData.Digits and followed by a unit cell.
								param = IDFeet(diaChangeEnum.diaSolverReduced) * Convert_From_Feet(IDUnits)
							Case Else
								param = IDFeet(diaChangeEnum.diaSolverReduced) * Convert_From_Feet(IDUnits)
						End Select
						tempstr.Append(vbTab & FormattedNumber(param, param, param, OutputData.Digits) & vbTab & GetCustomDisplayUnit(10, IDUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 10
					' A single Yes/No cell from Defined.
					If Defined Then
						tempstr.Append(vbTab & "Yes")
					Else
						tempstr.Append(vbTab & "No")
					End If

				Case 11
					' Code 11 always writes three cells: the roughness source name (or
					' "Unspecified"), then a value cell and a unit/label cell chosen by
					' mvarRoughnessType. Every branch below, including Case Else, adds exactly two
					' tabs.
					If EmptyString(mvarRoughnessDB) Then
						tempstr.Append(vbTab & "Unspecified")
					Else
						tempstr.Append(vbTab & mvarRoughnessDB)
					End If
					' Types 2 and 5 to 9 are named methods with no number. They write the name in
					' the value position and end with a bare tab, which keeps the second cell
					' empty.
					Select Case mvarRoughnessType
						Case 0
							If UnitsExist(RoughnessUnits) Then
								tempstr.Append(vbTab & ToSTR(Roughness))
								tempstr.Append(vbTab & GetCustomDisplayUnit(10, RoughnessUnits))
							Else
								tempstr.Append(vbTab & vbTab)
							End If
						Case 1
							' Type 1 shows the stored relative roughness with the fixed label
							' "Eps/D" instead of a unit lookup.
							tempstr.Append(vbTab & ToSTR(mvarRoughness))
							tempstr.Append(vbTab & "Eps/D")
						Case 2
							tempstr.Append(vbTab & "Smooth" & vbTab)
						Case 3
							' For types 3 and 4, a zero or negative mvarRoughness leaves the value
							' cell blank, but the method label is still written.
							If mvarRoughness > 0 Then
								tempstr.Append(vbTab & ToSTR(mvarRoughness))
							Else
								tempstr.Append(vbTab)
							End If
							tempstr.Append(vbTab & "C Hazen-Williams")
						Case 4
							If mvarRoughness > 0 Then
								tempstr.Append(vbTab & ToSTR(mvarRoughness))
							Else
								tempstr.Append(vbTab)
							End If
							tempstr.Append(vbTab & "Explicit f")
						Case 5
							tempstr.Append(vbTab & "MIT Crude Oil" & vbTab)
						Case 6
							tempstr.Append(vbTab & "Miller Turbulent" & vbTab)
						Case 7
							tempstr.Append(vbTab & "Frictionless" & vbTab)
						Case 8
							tempstr.Append(vbTab & "Weymouth" & vbTab)
						Case 9
							tempstr.Append(vbTab & "Panhandle" & vbTab)
						Case 10
							' Type 10 reads Roughness like type 0, but asks GetCustomDisplayUnit
							' for family 18 instead of 10.
							If UnitsExist(RoughnessUnits) Then
								tempstr.Append(vbTab & ToSTR(Roughness))
								tempstr.Append(vbTab & GetCustomDisplayUnit(18, RoughnessUnits))
							Else
								tempstr.Append(vbTab & vbTab)
							End If
						Case Else
							tempstr.Append(vbTab & vbTab)
					End Select

				Case 12
					' The parallel pipe count as a single cell.
					tempstr.Append(vbTab & ToSTR(mvarNumParallelPipes))

				Case 13
					' With equivalent lengths shown, code 13 writes two cells (length and unit).
					' Otherwise it writes one cell of loss data, so its width depends on
					' ShowEquivalentLengths.
					If ShowEquivalentLengths Then
						' Value and unit each take a cell. "####0.00" turns 12.5 into "12.50".
						If PipeTotalEquivLengthFeet > 0 Then
							' PipeTotalEquivLengthFeet is held in feet and converted by
							' multiplying by the factor for EquivLengthUnits. A total of zero or
							' less writes two empty cells.
							equivLength = Convert_From_Feet(EquivLengthUnits) * PipeTotalEquivLengthFeet
							tempstr.Append(vbTab & Format(equivLength, "####0.00"))
							tempstr.Append(vbTab & GetCustomDisplayUnit(0, EquivLengthUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						' When losses change during the run, the fixed text "Variable" replaces
						' the stored mvarLosses value.
						If PipeHasDynamicLosses() Then
							tempstr.Append(vbTab & "Variable")
						Else
							tempstr.Append(vbTab & ToSTR(mvarLosses))
						End If
					End If

				Case 14
					' A FluidType of 0 with a name shows the name with an "Alias: " prefix, e.g.
					' "Alias: Water". Other types show the bare name. An empty name gives an empty
					' cell.
					If FluidType = 0 And Not EmptyString(FluidName) Then
						tempstr.Append(vbTab & "Alias: " & FluidName)
					Else
						If Not EmptyString(FluidName) Then
							tempstr.Append(vbTab & FluidName)
						Else
							tempstr.Append(vbTab)
						End If
					End If

				Case 15
					' Codes 15 to 19 share one pattern: a value and its unit in two cells when the
					' units exist, otherwise two empty cells. Only the unit family index passed to
					' GetCustomDisplayUnit differs.
					If UnitsExist(FluidPressureUnits) Then
						tempstr.Append(vbTab & ToSTR(FluidPressure))
						tempstr.Append(vbTab & GetCustomDisplayUnit(12, FluidPressureUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 16
					If UnitsExist(FluidTemperatureUnits) Then
						tempstr.Append(vbTab & ToSTR(FluidTemperature))
						tempstr.Append(vbTab & GetCustomDisplayUnit(7, FluidTemperatureUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 17
					If UnitsExist(FluidDensityUnits) Then
						tempstr.Append(vbTab & ToSTR(FluidDensity))
						tempstr.Append(vbTab & GetCustomDisplayUnit(8, FluidDensityUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 18
					If UnitsExist(FluidViscosityUnits) Then
						tempstr.Append(vbTab & ToSTR(FluidViscosity))
						tempstr.Append(vbTab & GetCustomDisplayUnit(19, FluidViscosityUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 19
					If UnitsExist(FluidVaporPressureUnits) Then
						tempstr.Append(vbTab & ToSTR(FluidVaporPressure))
						tempstr.Append(vbTab & GetCustomDisplayUnit(12, FluidVaporPressureUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 20
					' The bulk modulus is shown only when its units exist and
					' SystemData.VariableProperties is 1. VB's And evaluates both sides here.
					If UnitsExist(FluidBulkModulusUnits) And SystemData.VariableProperties = 1 Then
						tempstr.Append(vbTab & ToSTR(FluidBulkModulus))
						tempstr.Append(vbTab & GetCustomDisplayUnit(12, FluidBulkModulusUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If


				Case 25
					' Each listed HT model maps to one label cell. A model not listed here appends
					' nothing.
					Select Case HeatTransferModel
						Case HT.Adiabatic
							tempstr.Append(vbTab & "Adiabatic")
						Case HT.Isothermal
							tempstr.Append(vbTab & "Isothermal")
						Case HT.Convection
							tempstr.Append(vbTab & "Convective Heat Transfer")
						Case HT.HeatFlux
							tempstr.Append(vbTab & "Heat Flux")
						Case HT.FixedHeatRate
							tempstr.Append(vbTab & "Heat Rate")
						Case HT.Convection_HeatFlux
							tempstr.Append(vbTab & "Conv. Heat Transfer and Heat Flux")
						Case HT.Convection_HeatTrace
							tempstr.Append(vbTab & "Conv. Heat Transfer with Heat Tracing")
						Case HT.BuriedPipe
							tempstr.Append(vbTab & "Buried Pipe")
					End Select

				Case 26
					If UnitsExist(AmbientTemperatureUnits) Then
						tempstr.Append(vbTab & ToSTR(AmbientTemperature) & vbTab & GetCustomDisplayUnit(7, AmbientTemperatureUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 27
					' Code 27 always writes two cells. Convection_HeatFlux uses
					' HeatFluxWithConvection with family 14. HeatFlux and FixedHeatRate both show
					' U, with families 14 and 25 respectively. Every other model, or missing
					' U_Units, gives two empty cells.
					If HeatTransferModel = HT.Convection_HeatFlux Then
						If UnitsExist(HeatFluxWithConvectionUnits) Then
							tempstr.Append(vbTab & CStr(HeatFluxWithConvection) & vbTab & GetCustomDisplayUnit(14, HeatFluxWithConvectionUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					ElseIf UnitsExist(U_Units) Then
						If HeatTransferModel = HT.HeatFlux Then
							tempstr.Append(vbTab & ToSTR(U) & vbTab & GetCustomDisplayUnit(14, U_Units))
						ElseIf HeatTransferModel = HT.FixedHeatRate Then
							tempstr.Append(vbTab & ToSTR(U) & vbTab & GetCustomDisplayUnit(25, U_Units))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & vbTab)
					End If


				Case 28
					' The flow is formatted before the units check. Its unit family comes from
					' GetInitialFlowUnitFamily rather than a fixed index.
					GridString = FormattedNumber(InitialFlow, InitialFlow, InitialFlow, OutputData.Digits)
					If UnitsExist(InitialFlowUnits) Then
						tempstr.Append(vbTab & GridString & vbTab & GetCustomDisplayUnit(GetInitialFlowUnitFamily(), InitialFlowUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 30
					' Only flag values 5, 3, 2 and 1 have their own text. Every other value,
					' including 0 and 4, reads "Not Sized".
					If mvarOptimizeFlag = 5 Then
						tempstr.Append(vbTab & "Sized")
					ElseIf mvarOptimizeFlag = 3 Then
						tempstr.Append(vbTab & "Cost in Sizing")
					ElseIf mvarOptimizeFlag = 2 Then
						tempstr.Append(vbTab & "Cost Report Only")
					ElseIf mvarOptimizeFlag = 1 Then
						tempstr.Append(vbTab & "Dependent Design Case")
					Else
						tempstr.Append(vbTab & "Not Sized")
					End If

				Case 31
					' The size range name is meaningful only for discrete or dependent pipes.
					' Other pipes show "N/A".
					If IsPipeDiscreteOrDependent Then
						tempstr.Append(vbTab & PipeSizeRangeName)
					Else
						tempstr.Append(vbTab & "N/A")
					End If

				Case 32
					' Constraint names are joined from index 1 with ", ", e.g. two constraints A
					' and B give "A, B".
					If mvarNumConstraints = 0 Then
						tempstr.Append(vbTab & "None")
					Else
						GridString = ""
						For i = 1 To mvarNumConstraints
							If i > 1 Then GridString = GridString & ", "
							GridString = GridString & mvarConstraintName(i)
						Next
						tempstr.Append(vbTab & GridString)
					End If

				Case 33
					' The pipe's Number is turned into a pipe index with PipeIndexFromTag before
					' the group lookup. The returned text "None" is shown as "Not in Group".
					SizeGroupName = GetPipeCommonSizeGroupName(PipeIndexFromTag(Number))
					If SizeGroupName = "None" Then
						tempstr.Append(vbTab & "Not in Group")
					Else
						tempstr.Append(vbTab & SizeGroupName)
					End If

				Case 34
					' Codes 34 to 38 share the gate: with full cost info hidden, the cell reads
					' "N/A", and only mvarOptimizeFlag 2 shows real values. For other flags, code
					' 34 writes "N/A" while codes 35 to 38 write "None".
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag = 2 Then
							If IsAllCostDBsSelected Then
								tempstr.Append(vbTab & "All")
							Else
								tempstr.Append(vbTab & "Selected")
							End If
						Else
							tempstr.Append(vbTab & "N/A")
						End If
					End If

				Case 35
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag = 2 Then
							' When mvarCostMultUnits is "Percent", the material multiplier gets a
							' trailing "%". Codes 36 to 38 do the same for manufacturing,
							' installation and maintenance costs.
							If mvarCostMultUnits = "Percent" Then
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial)) & "%")
							Else
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial)))
							End If
						Else
							tempstr.Append(vbTab & "None")
						End If
					End If

				Case 36
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag = 2 Then
							If mvarCostMultUnits = "Percent" Then
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeManufacturing)) & "%")
							Else
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeManufacturing)))
							End If
						Else
							tempstr.Append(vbTab & "None")
						End If
					End If

				Case 37
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag = 2 Then
							If mvarCostMultUnits = "Percent" Then
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation)) & "%")
							Else
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation)))
							End If
						Else
							tempstr.Append(vbTab & "None")
						End If
					End If

				Case 38
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag = 2 Then
							If mvarCostMultUnits = "Percent" Then
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance)) & "%")
							Else
								tempstr.Append(vbTab & ToSTR(GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance)))
							End If
						Else
							tempstr.Append(vbTab & "None")
						End If
					End If

				' Code 39 writes no cell in this grid.
				Case 39
					'Not in grid

				Case 40
					GridString = ""
					' The upstream and downstream junction labels go into one cell, separated by
					' ", ". A label of 0 or less reads "None", e.g. upstream 3 with no downstream
					' junction gives "3, None".
					If UpstreamJctLabel > 0 Then
						GridString = ToSTR(UpstreamJctLabel) & ", "
					Else
						GridString = "None" & ", "
					End If
					If DownstreamJctLabel > 0 Then
						GridString = GridString & ToSTR(DownstreamJctLabel)
					Else
						GridString = GridString & "None"
					End If
					tempstr.Append(vbTab & GridString)

				Case 41
					' Only ShowOnWorkspace values 0 and 5 are mapped, to Not Shown and Shown.
					Select Case ShowOnWorkspace
						Case 0
							GridString = "Not Shown"
						Case 5
							GridString = "Shown"
					End Select
					tempstr.Append(vbTab & GridString)

				Case 42
					' Only ShowInOutput values -1 and 0 are mapped, to Shown and Not Shown.
					Select Case ShowInOutput
						Case -1
							GridString = "Shown"
						Case 0
							GridString = "Not Shown"
					End Select
					tempstr.Append(vbTab & GridString)

				Case 51
					' Codes 51 to 54 each write one plain numeric cell. Code 52 shows the
					' NumDesignAlerts count.
					tempstr.Append(vbTab & ToSTR(DesignFactorHeatTransfer))

				Case 52
					GridString = ToSTR(NumDesignAlerts)
					tempstr.Append(vbTab & GridString)

				Case 53
					tempstr.Append(vbTab & ToSTR(DesignFactor(diaChangeEnum.diaInput)))

				Case 54
					tempstr.Append(vbTab & ToSTR(DesignFactorLosses))

				Case 55
					' Codes 55 to 67 show a non-cylinder dimension only when Geometry equals the
					' value tested in that case: 1 for 55 and 56, 2 for 57 and 58, 3 for 59, and 4
					' for 66 and 67. Any other geometry gives two empty cells.
					If UnitsExist(NonCylinderDimension1Units) And Geometry = 1 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension1))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension1Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 56
					If UnitsExist(NonCylinderDimension2Units) And Geometry = 1 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension2))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension2Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 57
					If UnitsExist(NonCylinderDimension1Units) And Geometry = 2 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension1))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension1Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 58
					If UnitsExist(NonCylinderDimension2Units) And Geometry = 2 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension2))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension2Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 59
					If UnitsExist(NonCylinderDimension1Units) And Geometry = 3 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension1))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension1Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 66
					If UnitsExist(NonCylinderDimension1Units) And Geometry = 4 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension1))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension1Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 67
					If UnitsExist(NonCylinderDimension2Units) And Geometry = 4 Then
						tempstr.Append(vbTab & ToSTR(NonCylinderDimension2))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, NonCylinderDimension2Units))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 70
					' Code 70 writes a resistance-layer table in one of three layouts. If heat
					' transfer is modeled, the layout depends on whether the model is convective.
					' If it is not modeled, a short layout covers layer 3 only.
					If IsHeatTransferModeled() Then
						' Convective models and BuriedPipe write the resistance geometry text and
						' three unit cells (U, conductivity, thickness), then the cells for layers
						' 1 to 6 from mvarHTResistance.
						If HeatTransferModel = HT.Convection Or HeatTransferModel = HT.Convection_HeatFlux Or HeatTransferModel = HT.Convection_HeatTrace Or HeatTransferModel = HT.BuriedPipe Then
							tempstr.Append(vbTab & GetResistanceText(ResistanceGeometry))
							tempstr.Append(vbTab & GetCustomDisplayUnit(14, U_Units))
							tempstr.Append(vbTab & GetCustomDisplayUnit(15, ConductivityUnits))
							tempstr.Append(vbTab & GetCustomDisplayUnit(10, ThicknessUnits))

							'The first four values are now for the interior layer (advective layer).  Not saved in pipe
							tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(1).Applied))
							' Layer 1 writes the Applied cell and then two more: the area ratio
							' and the convection model. An unapplied layer writes two empty cells
							' so the width stays at three.
							If mvarHTResistance(1).Applied = 0 Then
								tempstr.Append(vbTab & vbTab)
							Else
								tempstr.Append(vbTab & ToSTR(mvarHTResistance(1).HTAreaRatio))
								If mvarHTResistance(1).ConductivitySourceType = 1 Then
									' When ConductivitySourceType is 1, the coefficient is read as
									' a model selector, and only the Dittus-Boelter and Gnielinski
									' values produce a name. Otherwise the coefficient is written
									' as a number.
									Select Case mvarHTResistance(1).ConvectionCoeff
										Case pipeIntConvectionEnum.pipeIntConvectionDittusBoelter
											tempstr.Append(vbTab & GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionDittusBoelter))
										Case pipeIntConvectionEnum.pipeIntConvectionGnielinski
											tempstr.Append(vbTab & GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionGnielinski))
									End Select
								Else
									tempstr.Append(vbTab & ToSTR(mvarHTResistance(1).ConvectionCoeff))
								End If
							End If

							'Next row asks for Conductivity - who cares?

							tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(2).Applied))
							' Layer 2 writes Applied, then the area ratio and either a numeric
							' conductivity (source type 0) or the trimmed source name.
							If mvarHTResistance(2).Applied = 0 Then
								tempstr.Append(vbTab & vbTab)
							Else
								tempstr.Append(vbTab & ToSTR(mvarHTResistance(2).HTAreaRatio))
								If mvarHTResistance(2).ConductivitySourceType = 0 Then
									tempstr.Append(vbTab & ToSTR(mvarHTResistance(2).Conductivity))
								Else
									tempstr.Append(vbTab & mvarHTResistance(2).ConductivitySourceName.Trim())
								End If
							End If

							'Next row asks for Roughness.  Don't ask another question, the user input is first layer after pipe wall roughness

							'Now the next three rows of data are for layers 3-5 - if they exist
							For rowCtr = 3 To 5
								' Layers 3 to 5 each take five cells: Applied, Internal or
								' External, area ratio, thickness and conductivity. An unapplied
								' layer writes Applied plus four empty cells.
								tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(rowCtr).Applied))
								If mvarHTResistance(rowCtr).Applied = 0 Then
									tempstr.Append(vbTab & vbTab & vbTab & vbTab)
								Else
									' An InternalResistanceFlag of -1 marks the layer Internal.
									' Any other value shows External.
									If mvarHTResistance(rowCtr).InternalResistanceFlag = -1 Then
										tempstr.Append(vbTab & "Internal")
									Else
										tempstr.Append(vbTab & "External")
									End If
									tempstr.Append(vbTab & ToSTR(mvarHTResistance(rowCtr).HTAreaRatio))
									tempstr.Append(vbTab & ToSTR(mvarHTResistance(rowCtr).Thickness))
									If mvarHTResistance(rowCtr).ConductivitySourceType = 0 Then
										tempstr.Append(vbTab & ToSTR(mvarHTResistance(rowCtr).Conductivity))
									Else
										tempstr.Append(vbTab & mvarHTResistance(rowCtr).ConductivitySourceName.Trim())
									End If
								End If
							Next rowCtr

							'Now the last row should be the convective coeff AND outside layer.  We no longer allow buried pipe.
							tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(6).Applied))
							' Layer 6 takes three cells: Applied, area ratio and the outside
							' coefficient. BuriedPipe leaves the third cell blank.
							If mvarHTResistance(6).Applied = 0 Then
								tempstr.Append(vbTab & vbTab)
							Else
								tempstr.Append(vbTab & ToSTR(mvarHTResistance(6).HTAreaRatio))
								If HeatTransferModel = HT.BuriedPipe Then
									tempstr.Append(vbTab)
								Else
									If HTResistance(6).ConductivitySourceType = 0 Then
										tempstr.Append(vbTab & ToSTR(mvarHTResistance(6).ConvectionCoeff))
									Else
										' For a non-zero source type, the stored coefficient is
										' passed through NearInteger to get the value that
										' GetExternalConvectionModelText turns into a model name.
										tempstr.Append(vbTab & GetExternalConvectionModelText(NearInteger(mvarHTResistance(6).ConvectionCoeff, True)))
									End If
								End If
							End If

						Else
							'Not a heat transfer model that has more than on resistance layer.  Just fill in widths for rows with units
							tempstr.Append(vbTab & vbTab & vbTab)
							' This layout matches the convective layout's widths. Three empty
							' cells plus the thickness unit fill the four header cells, and the
							' two triple-tab runs below stand in for layers 1 and 2.
							tempstr.Append(vbTab & GetCustomDisplayUnit(10, ThicknessUnits))
							'Draw an empty colspan for the missing columns/rows
							tempstr.Append(New String(vbTab, 3))
							tempstr.Append(New String(vbTab, 3))

							'Not a heat transfer model that has more than on resistance layer.  Just fill in the material/thickness for first outside layer
							For rowCtr = 3 To 5
								' Only layer 3 is written here, with five cells as in the
								' convective layout. Layers 4 and 5 become five empty cells each,
								' so later columns keep their positions.
								If rowCtr = 3 Then
									tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(rowCtr).Applied))
									If mvarHTResistance(rowCtr).Applied = 0 Then
										tempstr.Append(vbTab & vbTab & vbTab & vbTab)
									Else
										If mvarHTResistance(rowCtr).InternalResistanceFlag = -1 Then
											tempstr.Append(vbTab & "Internal")
										Else
											tempstr.Append(vbTab & "External")
										End If
										tempstr.Append(vbTab & mvarHTResistance(rowCtr).HTAreaRatio)
										tempstr.Append(vbTab & mvarHTResistance(rowCtr).Thickness)
										If mvarHTResistance(rowCtr).ConductivitySourceType = 0 Then
											' In this layout, a user-entered conductivity is shown
											' as the text "User Specified" rather than its number.
											tempstr.Append(vbTab & "User Specified")
										Else
											tempstr.Append(vbTab & mvarHTResistance(rowCtr).ConductivitySourceName.Trim())
										End If
									End If
								Else
									tempstr.Append(New String(vbTab, 5))
								End If
							Next rowCtr

							'Again, the last row is the false bit for unusued buried pipe
							tempstr.Append(New String(vbTab, 3))
						End If
					Else
						' When heat transfer is not modeled, the row gets the thickness unit and
						' layer 3 only. That is Applied plus three cells (Internal/External,
						' thickness, conductivity source), or Applied plus three empty cells when
						' unapplied.
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, ThicknessUnits))
						'Not a heat transfer model that has more than on resistance layer.  Just fill in the material/thickness for first layer
						For rowCtr = 3 To 3
							tempstr.Append(vbTab & GetAppliedYesNo(mvarHTResistance(rowCtr).Applied))
							If mvarHTResistance(rowCtr).Applied = 0 Then
								tempstr.Append(vbTab & vbTab & vbTab)
							Else
								If mvarHTResistance(rowCtr).InternalResistanceFlag = -1 Then
									tempstr.Append(vbTab & "Internal")
								Else
									tempstr.Append(vbTab & "External")
								End If
								tempstr.Append(vbTab & ToSTR(mvarHTResistance(rowCtr).Thickness))
								If mvarHTResistance(rowCtr).ConductivitySourceType = 0 Then
									tempstr.Append(vbTab & "User Specified")
								Else
									tempstr.Append(vbTab & mvarHTResistance(rowCtr).ConductivitySourceName.Trim())
								End If
							End If
						Next rowCtr
					End If

				Case 121
					' A PartialFullPct of zero or less reads "Not used".
					If PartialFullPct > 0 Then
						tempstr.Append(vbTab & ToSTR(PartialFullPct))
					Else
						tempstr.Append(vbTab & "Not used")
					End If

				Case 136
					' A WavespeedSource of 0 means user specified. Any other value shows
					' "Calculated".
					If WavespeedSource = 0 Then
						tempstr.Append(vbTab & "User Specified")
					Else
						tempstr.Append(vbTab & "Calculated")
					End If

				Case 135
					If UnitsExist(WavespeedUnits) Then
						tempstr.Append(vbTab & ToSTR(Wavespeed()) & vbTab & GetCustomDisplayUnit(3, WavespeedUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 137
					' When B is positive, the impedance value and the unit text from
					' ImpedanceUserUnits fill two cells. Otherwise both are empty.
					If B > 0 Then
						tempstr.Append(vbTab & ToSTR(ImpedanceUserValue()) & vbTab & ImpedanceUserUnits())
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 142
					tempstr.Append(vbTab & AmbientFluidName)

				Case 141
					If UnitsExist(AmbientFluidVelocityUnits) Then
						tempstr.Append(vbTab & ToSTR(AmbientFluidVelocity) & vbTab & GetCustomDisplayUnit(3, AmbientFluidVelocityUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 146
					' Codes 146, 144, 147 and 148 show heat tracing data only for the
					' Convection_HeatTrace model. Code 146 is one cell and the other three are two
					' cells each.
					If HeatTransferModel = HT.Convection_HeatTrace Then
						If TraceType = TraceTypeEnum.Flux Then
							tempstr.Append(vbTab & "Flux")
						Else
							tempstr.Append(vbTab & "Power and Number Turns")
						End If
					Else
						tempstr.Append(vbTab)
					End If

				Case 144
					If HeatTransferModel = HT.Convection_HeatTrace Then
						If UnitsExist(HeatFluxWithConvectionUnits) Then
							tempstr.Append(vbTab & CStr(HeatFluxWithConvection) & vbTab & GetCustomDisplayUnit(14, HeatFluxWithConvectionUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 147
					If HeatTransferModel = HT.Convection_HeatTrace Then
						If UnitsExist(PowerPerLenUnits) Then
							tempstr.Append(vbTab & CStr(PowerPerLen) & vbTab & GetCustomDisplayUnit(43, PowerPerLenUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 148
					If HeatTransferModel = HT.Convection_HeatTrace Then
						If UnitsExist(NumTurnsPerLenUnits) Then
							' The unit cell is built by putting "turns/" in front of the length
							' unit for NumTurnsPerLenUnits.
							tempstr.Append(vbTab & CStr(NumTurnsPerLen) & vbTab & "turns/" & GetCustomDisplayUnit(0, NumTurnsPerLenUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 143
					' Code 143 writes four cells. Layer 6's Conductivity and its Thickness, shown
					' as soil depth with PipeSoilDepthUnits, each get a value and a unit.
					If UnitsExist(ConductivityUnits) Then
						tempstr.Append(vbTab & ToSTR(HTResistance(6).Conductivity) & vbTab & GetCustomDisplayUnit(15, ConductivityUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If
					If UnitsExist(PipeSoilDepthUnits) Then
						tempstr.Append(vbTab & ToSTR(HTResistance(6).Thickness) & vbTab & GetCustomDisplayUnit(0, PipeSoilDepthUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 130
					If UnitsExist(WallThicknessUnits) Then
						tempstr.Append(vbTab & ToSTR(WallThickness))
						tempstr.Append(vbTab & GetCustomDisplayUnit(10, WallThicknessUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 131
					If UnitsExist(ModulusElasticityUnits) Then
						tempstr.Append(vbTab & ToSTR(ModulusElasticity))
						tempstr.Append(vbTab & GetCustomDisplayUnit(12, ModulusElasticityUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 132
					' Codes 132 and 134 write a single cell that stays blank when the value is
					' zero or negative.
					If PoissonRatio > 0 Then
						tempstr.Append(vbTab & ToSTR(PoissonRatio))
					Else
						tempstr.Append(vbTab)
					End If

				Case 133
					tempstr.Append(vbTab & GetRestraintText(RestraintType, False))

				Case 134
					If RestraintValue > 0 Then
						tempstr.Append(vbTab & ToSTR(RestraintValue))
					Else
						tempstr.Append(vbTab)
					End If

				Case 145
					' Soil rigidity is shown only for RestraintType 7, 8 or 9. Other types fill
					' both cells with "N/A".
					If RestraintType = 7 Or RestraintType = 8 Or RestraintType = 9 Then
						If UnitsExist(RockSoilRigidityUnits) Then
							tempstr.Append(vbTab & ToSTR(RockSoilRigidity))
							tempstr.Append(vbTab & GetCustomDisplayUnit(12, RockSoilRigidityUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & "N/A")
						tempstr.Append(vbTab & "N/A")
					End If

				Case 156
					If RestraintType = 10 Then
						' Only RestraintType 10 uses this cell. Because the test is >= 0, a
						' percentage of 0 is still shown, while a negative value leaves the cell
						' blank.
						If BuriedPipePercentWavespeedIncreased >= 0 Then
							tempstr.Append(vbTab & ToSTR(BuriedPipePercentWavespeedIncreased))
						Else
							tempstr.Append(vbTab)
						End If
					Else
						tempstr.Append(vbTab & "N/A")
					End If

				Case 157
					tempstr.Append(vbTab & GetFillingDrainingInitialStateText(False))

				Case 159
					' Codes 159 and 160 apply to every initial state except empty. Choosing
					' ambient pressure (or liquid temperature in 160) writes that label and leaves
					' the unit cell empty.
					If (Not FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseEmpty) Then
						If FillingDrainingGasUsesAmbientPressure Then
							tempstr.Append(vbTab & "Ambient Pressure")
							tempstr.Append(vbTab)
						ElseIf UnitsExist(FillingDrainingGasInitialUserSpecifiedPressureUnits) Then
							tempstr.Append(vbTab & ToSTR(FillingDrainingGasInitialUserSpecifiedPressure))
							tempstr.Append(vbTab & GetCustomDisplayUnit(12, FillingDrainingGasInitialUserSpecifiedPressureUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & "N/A")
						tempstr.Append(vbTab & "N/A")
					End If

				Case 160
					If (Not FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseEmpty) Then
						If FillingDrainingGasUsesLiquidTemperature Then
							tempstr.Append(vbTab & "Liquid Temperature")
							tempstr.Append(vbTab)
						ElseIf UnitsExist(FillingDrainingGasInitialUserSpecifiedTemperatureUnits) Then
							tempstr.Append(vbTab & ToSTR(FillingDrainingGasInitialUserSpecifiedTemperature))
							tempstr.Append(vbTab & GetCustomDisplayUnit(7, FillingDrainingGasInitialUserSpecifiedTemperatureUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & "N/A")
						tempstr.Append(vbTab & "N/A")
					End If

				Case 158
					' The interface location is shown only for the two interface states. Its unit
					' family is derived from the unit name itself with
					' GetUnitFamilyIndexFromUnitName.
					If (FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid) Or (FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas) Then
						If UnitsExist(FillingDrainingInitialInterfaceLocationUnits) Then
							tempstr.Append(vbTab & ToSTR(FillingDrainingInitialInterfaceLocation))
							tempstr.Append(vbTab & GetCustomDisplayUnit(GetUnitFamilyIndexFromUnitName(FillingDrainingInitialInterfaceLocationUnits), FillingDrainingInitialInterfaceLocationUnits))
						Else
							tempstr.Append(vbTab & vbTab)
						End If
					Else
						tempstr.Append(vbTab & "N/A")
						tempstr.Append(vbTab & "N/A")
					End If

				Case 139
					If UnitsExist(ReferencePressureUnits) Then
						' Code 139 takes three cells: value, unit and location. A
						' ReferencePressureLocation of 1 gives "Upstream", and any other value
						' gives "Downstream". Without units, the cells are "None" and two empty
						' cells.
						If ReferencePressureLocation = 1 Then
							GridString = ReferencePressure.ToString & vbTab & GetCustomDisplayUnit(GetReferencePressureUnitFamily(), ReferencePressureUnits) & vbTab & "Upstream"
						Else
							GridString = ReferencePressure.ToString & vbTab & GetCustomDisplayUnit(GetReferencePressureUnitFamily(), ReferencePressureUnits) & vbTab & "Downstream"
						End If
					Else
						GridString = "None" & vbTab & vbTab
					End If
					tempstr.Append(vbTab & GridString)

				Case 110
					If ZeroCostIfOptIsInitial Then
						tempstr.Append(vbTab & "Yes")
					Else
						tempstr.Append(vbTab & "No")
					End If

				Case 101
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						' Codes 101 and 102 write one cell in which the value and unit are joined
						' by a space. It is blank for flags below 2 or when the stored value is
						' the -9999 marker.
						If mvarOptimizeFlag < 2 Then
							tempstr.Append(vbTab)
						Else
							If ServiceStart <> -9999 Then
								tempstr.Append(vbTab & ToSTR(ServiceStart) & " " & GetCustomDisplayUnit(35, ServiceUnits))
							Else
								tempstr.Append(vbTab)
							End If
						End If
					End If

				Case 102
					If Not ShowFullCostInfo Then
						tempstr.Append(vbTab & "N/A")
					Else
						If mvarOptimizeFlag < 2 Then
							tempstr.Append(vbTab)
						Else
							If ServiceEnd <> -9999 Then
								tempstr.Append(vbTab & ToSTR(ServiceEnd) & " " & GetCustomDisplayUnit(35, ServiceUnits))
							Else
								tempstr.Append(vbTab)
							End If
						End If
					End If

				Case 104
					tempstr.Append(vbTab & ToSTR(ScalingFactor(diaChangeEnum.diaInput)))

				Case 105
					If UnitsExist(IDUnits) Then
						' A positive ScalingFactor is treated as a percent reduction of mvarID.
						' For example, an ID of 10 with a factor of 20 gives 10 × 80 / 100 = 8. A
						' factor of zero or less shows mvarID unchanged.
						If ScalingFactor(diaChangeEnum.diaInput) > 0 Then
							diameter = CSng(mvarID * (100.0 - ScalingFactor(diaChangeEnum.diaInput)) / 100.0)
						Else
							diameter = mvarID
						End If
						tempstr.Append(vbTab & ToSTR(diameter) & vbTab & GetCustomDisplayUnit(10, IDUnits))
					Else
						tempstr.Append(vbTab & vbTab)
					End If

				Case 150
					If isJctConnector Then
						tempstr.Append(vbTab & "Yes")
					Else
						tempstr.Append(vbTab & "No")
					End If

				Case 152
					' The cell shows one less than the segment count, e.g. 3 segments give "2". A
					' count of 1 or less reads "None".
					If mvarNumLengthSegments > 1 Then
						tempstr.Append(vbTab & (mvarNumLengthSegments - 1).ToString)
					Else
						tempstr.Append(vbTab & "None")
					End If

				Case 154
					tempstr.Append(vbTab & If(ShowEquivalentLengths, "Yes", "No"))

				Case 155
					' Code 155 writes its unit cell only when equivalent lengths are shown.
					' Otherwise it adds no cell.
					If ShowEquivalentLengths Then
						tempstr.Append(vbTab & GetCustomDisplayUnit(0, EquivLengthUnits))
					End If

				Case Else

			End Select

		Next

		' For an Integer, Nothing compares equal to 0, so a GridRow of 0 (the usual call) appends
		' a new row. Any other value overwrites that row.
		If GridRow = Nothing Then
			With LocalGrid
				.AddItem(tempstr.ToString)
				' .Rows - 1 is the index of the row AddItem just created. Its cell data is
				' initialized before PipeIndex is stored on it.
				.InitCellDataStructForRow(.Rows - 1)
				.RowData(.Rows - 1) = PipeIndex
			End With
		Else
			With LocalGrid
				' The selection runs from column 0 to .Cols - 1 on GridRow. The row text is
				' assigned to Clip for that range, and RowData again records PipeIndex so the row
				' maps back to this pipe.
				.RowSel = GridRow
				.Row = GridRow
				.Col = 0
				.ColSel = .Cols - 1
				.Clip = tempstr.ToString
				.RowData(.Row) = PipeIndex
			End With
		End If

	End Sub

End Class
