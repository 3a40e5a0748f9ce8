Option Strict Off
Option Explicit On

Imports C1.Win

Imports DevExpress.Utils

Imports ParametricDataDotNetStandard
Partial Module SolveMod


	''' <summary>
	''' Converts one junction's loss curve constants from user units into JctConstant row JctIndex.
	''' CurveFitConstants needs indices 0 to 4, and JctConstant's second dimension needs at least 5
	''' entries.
	''' </summary>
	Friend Sub SetupJctVarLoss(ByRef JctIndex As Integer, ByRef LossType As Integer, ByRef FlowType As Integer, ByRef FlowUnits As String, ByRef PressureType As Integer, ByRef PressureUnits As String, ByRef CurveFitConstants() As Single)

		'DESCRIPTION:   This subroutine converts the junction loss parameters to the units of
		'use in the solution.  The junction loss equations have up to five constants
		'defined in component data.  These constants were input in the user's units
		'of measure and must be converted to the units used in the solution.

		Dim i As Integer

		Select Case LossType
			Case eJunctionLoss.Polynomial
				For i = 0 To 2
					Select Case FlowType
						Case eFlowOption.Mass
							' A term C*Q^i keeps its value when Q is in internal units if C is
							' divided by the factor^i. For example, with a factor of 2, C2 = 8
							' becomes 8/4 = 2.
							JctConstant(JctIndex, i) = CurveFitConstants(i) / Units_Mod.Convert_To_CFS(FlowUnits) ^ i

						Case eFlowOption.Volumetric
							JctConstant(JctIndex, i) = CurveFitConstants(i) / Units_Mod.Convert_To_lbm_s(FlowUnits, -1, JctIndex) ^ i

						Case eFlowOption.Velocity
							JctConstant(JctIndex, i) = CurveFitConstants(i) / Units_Mod.Convert_to_FPS(FlowUnits) ^ i

						Case eFlowOption.PercentOfDesign
							JctConstant(JctIndex, i) = CurveFitConstants(i)
					End Select
				Next i
				' The exponent has to be stored before constant 3 is scaled, because the next
				' block raises the flow factor to this power.
				JctConstant(JctIndex, 4) = CurveFitConstants(4)
				Select Case FlowType
					Case eFlowOption.Mass
						' Constant 3 is the coefficient of a Q^C4 term, so it is divided by the
						' factor raised to C4 rather than to its index.
						JctConstant(JctIndex, 3) = CurveFitConstants(3) / Units_Mod.Convert_To_CFS(FlowUnits) ^ JctConstant(JctIndex, 4)

					Case eFlowOption.Volumetric
						JctConstant(JctIndex, 3) = CurveFitConstants(3) / Units_Mod.Convert_To_lbm_s(FlowUnits, -1, JctIndex) ^ JctConstant(JctIndex, 4)

					Case eFlowOption.Velocity
						JctConstant(JctIndex, 3) = CurveFitConstants(3) / Units_Mod.Convert_to_FPS(FlowUnits) ^ JctConstant(JctIndex, 4)

					Case eFlowOption.PercentOfDesign
						' Percent of design is dimensionless, so the flow constants are left as
						' entered.
						JctConstant(JctIndex, 3) = CurveFitConstants(3)
				End Select

			Case eJunctionLoss.Coefficient, eJunctionLoss.VelocityConcentrationCorrelation, eJunctionLoss.KPipeScheme

				Select Case PressureType
					' The row for this junction is left unchanged here.
					Case ePressureOption.NONE
						'These losses are hard coded, so pressure constants are not needed
					Case ePressureOption.PressureDrop
						For i = 0 To 4
							Select Case FlowType
								Case eFlowOption.Mass
									' The pressure value is converted first, then the flow scaling
									' is removed for each power of flow.
									JctConstant(JctIndex, i) = Units_Mod.ConvertPressure(CurveFitConstants(i), PressureUnits, "", -1) / Units_Mod.Convert_To_CFS(FlowUnits) ^ i

								Case eFlowOption.Volumetric
									JctConstant(JctIndex, i) = Units_Mod.ConvertPressure(CurveFitConstants(i), PressureUnits, "", -1) / Units_Mod.Convert_To_lbm_s(FlowUnits, -1, -1) ^ i

								Case eFlowOption.Velocity
									JctConstant(JctIndex, i) = Units_Mod.ConvertPressure(CurveFitConstants(i), PressureUnits, "", -1) / Units_Mod.Convert_to_FPS(FlowUnits) ^ i

								Case eFlowOption.PercentOfDesign
									JctConstant(JctIndex, i) = Units_Mod.ConvertPressure(CurveFitConstants(i), PressureUnits, "", -1)
							End Select
						Next i
				End Select
		End Select

	End Sub

	Friend Sub SetupSolutionControl()
		Dim PressureUnits As String
		Dim PressureAbsValue As Single

		With ComponentData.SolutionData

			'Initialize all tolerances to a very large number
			AbsPressureTolerance = 1.0E+30
			RelPressureTolerance = 1.0E+30
			AbsFlowTolerance = 1.0E+30
			RelFlowTolerance = 1.0E+30
			AbsTemperatureEnthalpyTolerance = 1.0E+30
			RelTemperatureEnthalpyTolerance = 1.0E+30
			AbsConcentrationTolerance = 1.0E+30
			RelConcentrationTolerance = 1.0E+30

			Flow_Tol_Factor_Abs = 1.0
			Pressure_Tol_Factor_Abs = 1.0
			Enthalpy_Tol_Factor_Abs = 1.0
			'Convert Flow tolerance to internal units (CFS, lbm/s, FPS or % capacity)
			If .FlowType <> eToleranceType.ValueInSystemUnits And UnitsExist(.FlowUnits) Then
				If ComponentData.SolutionData.AbsFlowType = eToleranceType.ValueInSystemUnits Then
					' The volume tolerance times density gives a mass tolerance in lbm/s.
					AbsFlowTolerance = ComponentData.SystemData.Density * Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits) * .AbsFlow * Convert_To_CFS(.FlowUnits)
				Else
					AbsFlowTolerance = .AbsFlow * Convert_To_lbm_s(.FlowUnits, -1, -1)
				End If
				If AbsFlowTolerance > 0 Then
					' The factor maps internal units back to the user's units. For example, 10
					' user units equal to 5 internal units gives 2. A zero or negative result
					' leaves the factor at 1 and flags an error.
					Flow_Tol_Factor_Abs = .AbsFlow / AbsFlowTolerance
				Else
					SolverError = SolverErrorEnum.SOLUTION_CONTROL_ERROR
				End If
			Else  'Maybe this is a solve MDOT problem, and tolerance is an output
				If ComponentData.ParameterData.FlowType = eFlowOption.Mass Then
					Flow_Tol_Factor_Abs = Convert_From_CFS(ComponentData.ParameterData.PreferredUnits(eTVIndex.VariableFlow)) / (ComponentData.SystemData.Density * Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits))
				Else
					Flow_Tol_Factor_Abs = Convert_from_lbm_s(ComponentData.ParameterData.PreferredUnits(eTVIndex.PercentDesign), -1, -1, -1)
				End If
			End If

			If .FlowType <> eToleranceType.NotUsed Then
				RelFlowTolerance = .RelFlow
			End If

			If .PressureType <> eToleranceType.ValueInSystemUnits And UnitsExist(.PressureUnits) Then
				If ComponentData.SolutionData.AbsPressureType = eToleranceType.ValueInSystemUnits Then
				Else
					'Always create a local copy of pressure units to ensure that
					'absolute pressure is consistent with unit specification.
					CnvToAbsPress(1.0, .PressureUnits, PressureAbsValue, PressureUnits)
					' The units held in SolutionData are replaced by the absolute form, so the
					' change outlasts this call.
					.PressureUnits = PressureUnits
					AbsPressureTolerance = ConvertPressure(.AbsPressure, .PressureUnits, "", -1)
				End If
				If AbsPressureTolerance > 0 Then
					Pressure_Tol_Factor_Abs = .AbsPressure / AbsPressureTolerance
				Else
					SolverError = SolverErrorEnum.SOLUTION_CONTROL_ERROR
				End If
			Else  'Must be a problem solve for pressure and tolerance is an output
				If ComponentData.ParameterData.PressureType = ePressureOption.NONE Then
					'Do nothing. This case only happens on initial model load before solution control is setup.
				Else
					If IsPressAbsolute(ComponentData.ParameterData.PreferredUnits(eTVIndex.Pressure)) Then
						PressureUnits = ComponentData.ParameterData.PreferredUnits(eTVIndex.Pressure) 'Make global units absolute pressure
					Else
						CnvToAbsPress(1, ComponentData.ParameterData.PreferredUnits(eTVIndex.Pressure), PressureAbsValue, PressureUnits)
					End If
					' Factor from internal pressure to the preferred absolute units.
					Pressure_Tol_Factor_Abs = ConvertPressure(1.0, "", PressureUnits, -1)
				End If
			End If

			If .PressureType <> eToleranceType.NotUsed Then
				RelPressureTolerance = .RelPressure
			End If

			If .TemperatureEnthalpyType <> eToleranceType.ValueInSystemUnits And UnitsExist(.TemperatureEnthalpyUnits) Then
				AbsTemperatureEnthalpyTolerance = .AbsTemperatureEnthalpy * Convert_To_Btu_p_lbm(.TemperatureEnthalpyUnits)
				If AbsTemperatureEnthalpyTolerance > 0 Then
					Enthalpy_Tol_Factor_Abs = .AbsTemperatureEnthalpy / AbsTemperatureEnthalpyTolerance
				Else
					SolverError = SolverErrorEnum.SOLUTION_CONTROL_ERROR
				End If
			Else
				Enthalpy_Tol_Factor_Abs = Convert_From_Btu_p_lbm(ComponentData.ParameterData.PreferredUnits(eTVIndex.CircuitEnthalpyTemperature))
			End If
			If .TemperatureEnthalpyType <> eToleranceType.NotUsed Then
				RelTemperatureEnthalpyTolerance = .RelTemperatureEnthalpy
			End If

			If .ConcentrationType <> eToleranceType.ValueInSystemUnits Then
				AbsConcentrationTolerance = .AbsConcentration
			End If
			If .ConcentrationType <> eToleranceType.NotUsed Then
				RelConcentrationTolerance = .RelConcentration
			End If

		End With

		' Must come before the check below, which reads PressureRelax.
		Call SetRelaxationParams(False)

		If ComponentData.SolutionData.UseExhaustivePressureTolerance = False Then
			If RelPressureTolerance > 0 And RelFlowTolerance > 0 Then
				' Only tightens pressure when it is not already tighter than flow and relaxation
				' is active.
				If RelPressureTolerance >= RelFlowTolerance And PressureRelax < 1.0 Then
					'Change the pressure tolerance setting
					RelPressureTolerance = CDbl(0.01) * RelFlowTolerance * PressureRelax
					' With RelFlow 1E-04 and relax 0.5, the result is 5E-07, so it falls back to
					' RelFlow instead.
					If RelPressureTolerance < 0.000001 Then
						RelPressureTolerance = RelFlowTolerance
					End If
				End If
			End If
		End If

		SegmentLength = 0 'ft
		If UnitsExist(ComponentData.SolutionData.LengthSegmentUnits) Then
			SegmentLength = ComponentData.SolutionData.LengthSegments * Convert_To_Feet(ComponentData.SolutionData.LengthSegmentUnits) 'British units
		End If

		If ComponentData.SolutionData.SolutionMethod = eSolutionMethod.constant_density Then
			If UnitsExist(ComponentData.SolutionData.IsothermalTemperatureUnits) Then
				ComponentData.SolutionData.IsothermalTemperatureDegR = ConvertTemperature(ComponentData.SolutionData.IsothermalTemperature, ComponentData.SolutionData.IsothermalTemperatureUnits, "")
			Else
				SolverError = SolverErrorEnum.GENERAL_ERROR
			End If
		End If

		With ComponentData.SolutionData
			' Pipes are numbered from 1, so index 0 is not set up.
			For tmppipeindex As Integer = 1 To GlobalDeclarations.MaxPipeIndex
				With PipeObj(tmppipeindex)
					If ComponentData.SolutionData.SolutionMethod = eSolutionMethod.isenthalpic _
						Or ComponentData.SolutionData.SolutionMethod = eSolutionMethod.constant_density Then
						.NumCompSectionsMin = ComponentData.SolutionData.NumInternalSectionsForSimpliedMethods
					Else
						If SegmentLength = 0 Then
							' Without length units, LengthSegments is read as a section count, not
							' a length.
							.NumCompSectionsMin = CInt(ComponentData.SolutionData.LengthSegments)
						ElseIf SegmentLength >= .LengthTotalFeet Then  'only 1 pipe section is used
							.NumCompSectionsMin = 1
						Else
							' CInt rounds halves to even, so the small offset rounds them up. A 25
							' ft pipe with 10 ft segments gives 3 rather than 2. The ratio is
							' above 1 here, so the result is at least 1.
							.NumCompSectionsMin = CInt(1.0E-06 + .LengthTotalFeet / SegmentLength)
						End If
					End If
					' The working section count is reset to the minimum on every setup.
					.NumCompSections = .NumCompSectionsMin
				End With
			Next tmppipeindex
		End With

		'Setup the guards for the pressures temp enthalpy and temp (if needed)
		'with the current fluid properties. Used in the ReverseLookupPropertiesTP method.

		SetupTPLimits()

		'Set the iteration error limit
		maxIter = ComponentData.SolutionData.MaxIterations


	End Sub

	End Module
