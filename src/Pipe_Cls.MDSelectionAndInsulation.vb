' Works out a pipe's hydraulic diameter after internal insulation narrows the flow path, and
' builds the table of multiple-data parameter codes and their display labels. The label table
' changes with the complexity level, whether heat transfer is modeled, automated sizing use and
' the cost display setting. FillMDSelection loads that table, taken from the shared general pipe
' data object, into a checked list box and ticks the parameters already selected. ClearAllMDParams
' empties the selection by resetting the count and the parameter array.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports ArrayExt

Partial Friend Class Pipe_Cls


#Region "Pipe Class (partial)"

	''' <summary>
	''' Starts from the input or the solver inner diameter, picked by diaChangeType, then takes off
	''' insulation by geometry. Any other diaChangeType leaves the start at zero. ErrorFlag is only
	''' ever set True here, so the caller must reset it. A diameter that would be non-positive
	''' becomes 0.001 ft, which keeps later division finite.
	''' </summary>
	Private Function ReducedHydraulicDiameterForInternalInsulation(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver, Optional ByRef ErrorFlag As Boolean = False) As Single

		' In EXE mode a failing statement is skipped and the function returns whatever InnerDia
		' holds at that point.
		If EXE_Mode Then On Error Resume Next

		Dim InnerDia As Single

		'inner diameter
		Select Case diaChangeType
			Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
				InnerDia = mvarIDFeet
			Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
				InnerDia = mvarSolverIDFeet
		End Select

		'calculate insulation thickness for geometries
		'   that don't use equivalent diameters

		'inner surface must be blocked
		Select Case mvarGeometry
			Case pipeGeometries.Cylinder, pipeGeometries.Coil
				' Insulation lines both sides of the bore, so twice its thickness comes off. For
				' example, 0.5 ft minus 2 × 0.1 ft gives 0.3 ft.
				InnerDia = InnerDia - 2 * InternalInsulationTotalThicknessFt()
				If InnerDia <= 0 Then
					InnerDia = 0.001
					ErrorFlag = True
				End If

				'rectangles with only one side blocked
			Case pipeGeometries.Rectangle
				' Without units on both dimensions, this case leaves the diameter unchanged.
				If UnitsExist(mvarNonCylinderDimension1Units) And UnitsExist(mvarNonCylinderDimension2Units) Then
					Dim Dim1Feet As Single = Convert_To_Feet(mvarNonCylinderDimension1Units) * mvarNonCylinderDimension1
					' Only resistance layers 3 to 5 are checked. A layer counts when it is flagged
					' internal and its Applied state is not False, so an indeterminate state still
					' counts.
					For i As Integer = 3 To 5
						With mvarHTResistance(i)
							If .InternalResistanceFlag = CheckBoxEnum.Checked And .Applied <> TriStateEnum.False Then
								Dim1Feet = Dim1Feet - 2 * .ThicknessFeet(diaChangeEnum.diaSolver)
							End If
						End With
					Next
					Dim Dim2Feet As Single = Convert_To_Feet(mvarNonCylinderDimension2Units) * mvarNonCylinderDimension2
					InnerDia = Dim1Feet - Dim2Feet
					If InnerDia <= 0 Then
						InnerDia = 0.001
						ErrorFlag = True
					End If
				End If

			' Open rectangular geometry keeps the unreduced diameter.
			Case pipeGeometries.Open_Rectangular

			Case pipeGeometries.Closed_Rectangular
				Dim gWidth As Single = ReducedDuctDimensionForInternalInsulation(mvarSolverDuctWidthFeet)
				Dim gHeight As Single = ReducedDuctDimensionForInternalInsulation(mvarSolverDuctHeightFeet)
				' Uses the hydraulic diameter of a rectangle, 4A/P = 2wh/(w+h). For example, w = 2
				' and h = 1 gives 4/3 ≈ 1.333 ft. The checks below overwrite this result whenever
				' either side is non-positive.
				InnerDia = 2 * gWidth * gHeight / (gWidth + gHeight)
				If gWidth <= 0 Then
					InnerDia = 0.001
					ErrorFlag = True
				End If
				If gHeight <= 0 Then
					InnerDia = 0.001
					ErrorFlag = True
				End If

		End Select

		ReducedHydraulicDiameterForInternalInsulation = InnerDia

	End Function

	Friend Sub ClearAllDesignLimits_DEAD()

	End Sub


    ''' <summary>
    ''' Maps each parameter code to its label for display. Key -1 is a pseudo-parameter.
    ''' Dictionary.Add throws on a repeated key, so each code is added in one branch only.
    ''' </summary>
    Friend Function GetMDParamDictionary() As Dictionary(Of Integer, String)

		Dim retval As New Dictionary(Of Integer, String)

		If EXE_Mode Then On Error Resume Next

		With retval
			.Add(-1, "_Exists in Scenario")
			.Add(MDParameterNames.PipeName, "Name")
			.Add(MDParameterNames.Defined, "Pipe Defined")
			.Add(MDParameterNames.ZeroLengthConnectorFlag, "Zero-Length Connector")
			.Add(MDParameterNames.Length, "Length")
			.Add(MDParameterNames.HydraulicDiameter, "Hydraulic Diameter")
			.Add(MDParameterNames.Roughness, "Roughness")
			' The same Losses code takes a different label depending on ShowEquivalentLengths.
			If ShowEquivalentLengths Then
				.Add(MDParameterNames.Losses, "Added Equivalent Length")
			Else
				.Add(MDParameterNames.Losses, "Losses (K)")
			End If
			.Add(MDParameterNames.DesignFactor, "Design Factor")
			.Add(MDParameterNames.DesignFactorForLosses, "Design Factor For Losses")
			' Parameters guarded by ComplexityLevel >= 100 are left out at those levels. These are
			' the heat transfer, scaling, parallel pipe and design alert items.
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.DesignFactorForHeatTransfer, "Design Factor Heat Transfer")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.ScaleFactor, "Scaling Factor")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.ScaledHydraulicDiameter, "Scaled Hydraulic Diameter")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.NumParallel, "Number Parallel Pipes")

			.Add(MDParameterNames.InitFlow, "Initial Flow Guess")
			.Add(MDParameterNames.ConnectedJunctions, "Connected Junctions")
			.Add(MDParameterNames.Geometry, "Geometry")
			.Add(MDParameterNames.Material, "Material")
			.Add(MDParameterNames.Size, "Size")
			.Add(MDParameterNames.PipeType, "Type")

			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.HTModel, "HT Model/Thermal Boundary")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.AmbientTemp, "Ambient Temperature")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.AmbientFluid, "Ambient Fluid")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.AmbientFluidVelocity, "Ambient Fluid Velocity")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.SpecifiedHeatFlux, "Heat Flux/Rate")

			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.HeatTraceType, "Heat Trace Type")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.HeatTraceFlux, "Heat Trace Flux")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.HeatTracePowerPerLength, "Heat Trace Power Per Length")
			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.HeatTraceNumberTurns, "Heat Trace Number of Turns")

			If Not ComplexityLevel >= 100 Then
				If IsHeatTransferModeled() Then
					.Add(MDParameterNames.InsulationData, "Heat Transfer Resistance Data")
				Else
					.Add(MDParameterNames.InsulationData, "Insulation Data")
				End If
				.Add(MDParameterNames.BuriedData, "Buried Pipe Information")
			End If

			.Add(MDParameterNames.OuterPipeID, "Outer Pipe ID")
			.Add(MDParameterNames.InnerPipeOD, "Inner Pipe OD")
			.Add(MDParameterNames.DuctWidth, "Duct Width")
			.Add(MDParameterNames.DuctHeight, "Duct Height")

			.Add(MDParameterNames.FlowArea, "Flow Area")
			.Add(MDParameterNames.WettedPerimiter, "Wetted Perimiter")
			.Add(MDParameterNames.CoilDiameter, "Coil Diameter")
			.Add(MDParameterNames.SpecialCondition, "Special Condition")

			If Not ComplexityLevel >= 100 Then .Add(MDParameterNames.NumDesignLimits, "Number of Design Alerts")

			.Add(MDParameterNames.Visible, "Show Number/Name/Size/Schedule")
			.Add(MDParameterNames.OnWorkspace, "Show On Workspace")
			.Add(MDParameterNames.OnOutput, "Show In Output")
			.Add(MDParameterNames.OnVisualReport, "Show On Visual Report")
			.Add(MDParameterNames.ShowEquivalentLengths, "Show Equivalent Length Fittings")
			.Add(MDParameterNames.EquivalentLengthUnits, "Equivalent Length Units")

			' AutomatedSizingLevel is listed as sizing data when automated sizing is used
			' anywhere. Otherwise it appears as "Cost Report", and only when full cost info is
			' shown.
			If IsAutomatedSizingUsedAny() Then

				.Add(MDParameterNames.AutomatedSizingLevel, "Sizing Level")
				.Add(MDParameterNames.CommonSizeGroup, "Common Size Group")
				.Add(MDParameterNames.CandidateSet, "Candidate Set")
				.Add(MDParameterNames.DesignRequirementList, "Design Requirement List")
				.Add(MDParameterNames.ZeroCostElementIntialize, "Zero Cost If Intitial")

			Else

				If ShowFullCostInfo Then .Add(MDParameterNames.AutomatedSizingLevel, "Cost Report")

			End If

			If ShowFullCostInfo Then
				.Add(MDParameterNames.CostLibrary, "Cost Libraries Used")
				.Add(MDParameterNames.CostMult_Material, "Material Multipliers")
				.Add(MDParameterNames.CostMult_Installation, "Installation Multipliers")
				.Add(MDParameterNames.CostMult_Maintenance, "Maintenance Multipliers")
				.Add(MDParameterNames.CostMult_Fittings, "Fittings & Losses Multipliers")
				.Add(MDParameterNames.ServiceStartTime, "Service Start")
				.Add(MDParameterNames.ServiceEndTime, "Service End")
			End If

		End With

		Return retval

	End Function

	''' <summary>
	''' The list comes from GeneralPipeDataObj's dictionary, not this instance's, so that object's
	''' settings decide which entries appear.
	''' </summary>
	Friend Sub FillMDSelection(ByRef LocalList As RENVEVIACheckedListBox)

		Dim i As Integer

		If EXE_Mode Then On Error Resume Next

		With LocalList
			' BindStart and BindEnd bracket the adds, so the list is filled as one batch.
			.BindStart()
			Dim Dict As Dictionary(Of Integer, String) = GeneralPipeDataObj.GetMDParamDictionary()
			' Drops the scenario-existence pseudo-entry and the visual report entry, since neither
			' is offered here.
			If Dict.ContainsKey(-1) Then Dict.Remove(-1)
			If Dict.ContainsKey(MDParameterNames.OnVisualReport) Then Dict.Remove(MDParameterNames.OnVisualReport)
			For Each k As Integer In Dict.Keys
				Dim v As String = Dict(k)
				.RENVEVIAListAdd(v, k)
			Next
			.BindEnd()
		End With

		For i = 0 To LocalList.RENVEVIAList.Count - 1
			' A parameter counts as selected when MDParamIndex returns a positive position. Items
			' are only ever checked here, never unchecked.
			Dim Selected As Boolean = (MDParamIndex(LocalList.RENVEVIAList(i).Value) > 0)
			If Selected Then LocalList.SetItemChecked(i, Selected)
		Next

		' Clears the highlighted row so no item starts out selected.
		LocalList.SelectedIndex = -1

	End Sub

	Friend Sub ClearAllMDParams()

		If EXE_Mode Then On Error Resume Next

		'erases all Multiple Data Parameters
		mvarNumMDParameters = 0
		' ReDim without Preserve discards every stored parameter, leaving a fresh array with
		' bounds 0 to 1.
		ReDim mvarMDParameters(1)

	End Sub


#End Region

End Class
