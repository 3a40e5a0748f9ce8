' Extends the partial SolutionInfo structure with a field-by-field copy routine and with routines
' that turn its solver settings into readable multi-line text, one block per parameter category.
' It also defines OutputStyle, which holds the per-table display-order arrays with their counts
' plus report formatting options, and has its own copy routine. A caller first gets a dictionary
' mapping category IDs to captions, then passes each ID to GetSolutionControlParameterValue to get
' that category's text; the four tolerance lines share one helper, GetToleranceTypeString. Option
' Strict Off lets enum values go in as Integer keys and lets the Object results of IIf join
' strings without casts.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports System.Collections.Generic
Imports System.Reflection

Partial Module ComponentData

	'SCENARIO STRUCTURES AGGREGATION STRUCTURE......................................
	Partial Public Structure SolutionInfo
		'Enums......................................................................
		Friend Enum SolutionControlParameterID
			''' <summary>
			''' These values are both the dictionary keys and the selector in
			''' GetSolutionControlParameterValue. IDs 1 to 3 are returned by
			''' GetSolutionControlParamDictionary; ID 4 is returned only by GetMiscParamDictionary.
			''' </summary>
			SysPropIDSolutionMethod = 1
			SysPropIDTolerance = 2
			SysPropIDGeneral = 3
			SysPropIDSpecialControls = 4
		End Enum

		'Set Properties From_____________________________________________________________________________________________
		Friend Sub CopyMeFrom(ByRef OtherSystemData As SolutionInfo)
			' Assigns each listed setting from OtherSystemData onto this instance. OtherSystemData
			' is passed ByRef but only read. Any setting not listed here keeps this instance's
			' current value, so a new setting must also be added to this list to be carried over.
			PressureType = OtherSystemData.PressureType
			AbsPressureType = OtherSystemData.AbsPressureType
			AbsPressure = OtherSystemData.AbsPressure
			PressureUnits = OtherSystemData.PressureUnits
			RelPressure = OtherSystemData.RelPressure
			UseExhaustivePressureTolerance = OtherSystemData.UseExhaustivePressureTolerance
			TemperatureEnthalpyType = OtherSystemData.TemperatureEnthalpyType
			AbsTemperatureEnthalpy = OtherSystemData.AbsTemperatureEnthalpy
			TemperatureEnthalpyUnits = OtherSystemData.TemperatureEnthalpyUnits
			RelTemperatureEnthalpy = OtherSystemData.RelTemperatureEnthalpy
			FlowType = OtherSystemData.FlowType
			AbsFlowType = OtherSystemData.AbsFlowType
			AbsFlow = OtherSystemData.AbsFlow
			FlowUnits = OtherSystemData.FlowUnits
			RelFlow = OtherSystemData.RelFlow
			ConcentrationType = OtherSystemData.ConcentrationType
			AbsConcentration = OtherSystemData.AbsConcentration
			ConcentrationUnits = OtherSystemData.ConcentrationUnits
			RelConcentration = OtherSystemData.RelConcentration
			UseRecommendedMethod = OtherSystemData.UseRecommendedMethod
			SolutionMethod = OtherSystemData.SolutionMethod
			IncremType = OtherSystemData.IncremType
			LengthSegmentUnits = OtherSystemData.LengthSegmentUnits
			LengthSegments = OtherSystemData.LengthSegments
			MachSize = OtherSystemData.MachSize
			IsothermalTemperature = OtherSystemData.IsothermalTemperature
			IsothermalTemperatureUnits = OtherSystemData.IsothermalTemperatureUnits
			IsothermalTemperatureDegR = OtherSystemData.IsothermalTemperatureDegR
			UsePipeIsothermalWhenAvailable = OtherSystemData.UsePipeIsothermalWhenAvailable
			UseLumpedMethodToInitialize = OtherSystemData.UseLumpedMethodToInitialize
			RelaxationType = OtherSystemData.RelaxationType
			FlowRelaxation = OtherSystemData.FlowRelaxation
			PressureRelaxation = OtherSystemData.PressureRelaxation
			ResistanceRelaxation = OtherSystemData.ResistanceRelaxation
			MaxTemperatureLimit = OtherSystemData.MaxTemperatureLimit
			MinTemperatureLimit = OtherSystemData.MinTemperatureLimit
			MaxMinTemperatureLimitUnits = OtherSystemData.MaxMinTemperatureLimitUnits
			MaxPressureLimit = OtherSystemData.MaxPressureLimit
			MinPressureLimit = OtherSystemData.MinPressureLimit
			MaxMinPressureLimitUnits = OtherSystemData.MaxMinPressureLimitUnits
			FlowBalance = OtherSystemData.FlowBalance
			EnergyBalance = OtherSystemData.EnergyBalance
			ConcentrationBalance = OtherSystemData.ConcentrationBalance
			MaxIterations = OtherSystemData.MaxIterations
			Max_Local_Iterations = OtherSystemData.Max_Local_Iterations
			MaxLocalIterationRetries = OtherSystemData.MaxLocalIterationRetries
			NumInternalSectionsForSimpliedMethods = OtherSystemData.NumInternalSectionsForSimpliedMethods
			ToleranceOnLocalIteration = OtherSystemData.ToleranceOnLocalIteration
			SolverNonProgressIterations = OtherSystemData.SolverNonProgressIterations
			KeepHistory = OtherSystemData.KeepHistory
			MatrixMethod = OtherSystemData.MatrixMethod
			GSRelax = OtherSystemData.GSRelax
			MaxIterBetweenFlowChangeLowering = OtherSystemData.MaxIterBetweenFlowChangeLowering
			UseAutoRelaxWhenFixed = OtherSystemData.UseAutoRelaxWhenFixed
			VsmMultiplier = OtherSystemData.VsmMultiplier
			NumPipeThermSections = OtherSystemData.NumPipeThermSections
			NumHEXThermSections = OtherSystemData.NumHEXThermSections
			CheckRelaxResistance = OtherSystemData.CheckRelaxResistance
			ResistanceTol = OtherSystemData.ResistanceTol
			DisableEnthalpyMatchLogic = OtherSystemData.DisableEnthalpyMatchLogic
			UseImprovedStagStaticMethod = OtherSystemData.UseImprovedStagStaticMethod
			PressureMinAllowed = OtherSystemData.PressureMinAllowed
			KnownCvxTTurbulentTolerance = OtherSystemData.KnownCvxTTurbulentTolerance
		End Sub

		'Solution Parameters Dictionaries________________________________________________________________________________
		Friend Function GetSolutionControlParamDictionary() As Dictionary(Of Integer, String)
			' Builds the three main category captions keyed by enum value. When EXE_Mode is true,
			' an error inside the With block, such as a duplicate key, is skipped and the
			' dictionary built so far is returned. When EXE_Mode is false, the error propagates to
			' the caller.
			Dim ReturnedDictionary = New Dictionary(Of Integer, String)
			If EXE_Mode Then On Error Resume Next
			With ReturnedDictionary
				.Add(SolutionControlParameterID.SysPropIDSolutionMethod, "Solution Method")
				.Add(SolutionControlParameterID.SysPropIDTolerance, "Tolerance")
				.Add(SolutionControlParameterID.SysPropIDGeneral, "General")
			End With
			Return ReturnedDictionary
		End Function
		''' <summary>
		''' Special Controls is kept apart from the main three, so a caller has to ask for this
		''' dictionary to list that category as well.
		''' </summary>
		Friend Function GetMiscParamDictionary() As Dictionary(Of Integer, String)
			Dim d As New Dictionary(Of Integer, String)
			d.Add(SolutionControlParameterID.SysPropIDSpecialControls, "Special Controls")
			Return d
		End Function

		'Solution Parameters Values______________________________________________________________________________________
		Friend Function GetSolutionControlParameterValue(ByVal SysPropID As SolutionControlParameterID, _
									  Optional ByVal AnalysisSetup As Boolean = False) As Object
			' Each case builds a String and returns it as Object. An ID that matches none of the
			' four cases drops out of the Select and the function returns Nothing.
			Select Case SysPropID
				Case SolutionControlParameterID.SysPropIDSolutionMethod
					Dim msg As String = "Method = "
					' Only values 2 to 7 add a method name. Any other value leaves the text as
					' "Method = " but still runs the checks below, so it still gets the
					' initialization line.
					Select Case SolutionMethod
						Case 2 : msg &= "Mach Number March"
						Case 3 : msg &= "Length March"
						Case 4 : msg &= "Mach Number March With Mach Number Limits"
						Case 5 : msg &= "Length March With Mach Number Limits"
						Case 6 : msg &= "Lumped Adiabatic"
						Case 7 : msg &= "Lumped Isothermal - " & _
						  "Temp = " & IsothermalTemperature & " " & IsothermalTemperatureUnits
					End Select
					' Methods 3, 4 and 5 add a segment line. When UnitsExist accepts
					' LengthSegmentUnits, LengthSegments is shown as a length in those units;
					' otherwise it is shown as a count of segments per pipe.
					If (SolutionMethod = 3 Or SolutionMethod = 5 Or SolutionMethod = 4) Then
						If UnitsExist(LengthSegmentUnits) Then
							msg &= _
							  ControlChars.NewLine & "Segment Length = " & LengthSegments & " " & LengthSegmentUnits
						Else
							msg &= _
							  ControlChars.NewLine & "Segments Per Pipe = " & LengthSegments
						End If
					End If
					' Methods 2, 4 and 5 add the Mach increment. So method 4 or 5 gets both a
					' segment line and a Mach line, method 3 gets only the segment line, and
					' method 2 gets only the Mach line.
					If SolutionMethod = 5 Or SolutionMethod = 2 Or SolutionMethod = 4 Then _
					  msg &= ControlChars.NewLine & "Mach Number Increment = " & MachSize
					' Every method except the lumped ones, 6 and 7, reports whether the lumped
					' adiabatic result seeds the march. This includes unnamed method values.
					If SolutionMethod <> 6 And SolutionMethod <> 7 Then _
					  msg &= ControlChars.NewLine & "Use Lumped Adiabatic Method to Obtain Initial Marching Point = " & IIf(UseLumpedMethodToInitialize, "Yes", "No")
					Return msg
				' Writes one line per quantity, each formatted by GetToleranceTypeString from that
				' quantity's type, absolute value, units and relative value. Only the pressure
				' line gets the exhaustive-tolerance suffix, and no line ends with a trailing
				' newline.
				Case SolutionControlParameterID.SysPropIDTolerance
					Dim msg As String = ""
					msg &= "Pressure Tolerance = "
					msg &= GetToleranceTypeString(PressureType, AbsPressure, PressureUnits, RelPressure)
					msg &= " - Exhaustive Tolerance = " & IIf(UseExhaustivePressureTolerance, "Yes", "No")
					msg &= ControlChars.NewLine
					msg &= "Flow Rate Tolerance = "
					msg &= GetToleranceTypeString(FlowType, AbsFlow, FlowUnits, RelFlow)
					msg &= ControlChars.NewLine
					msg &= "Enthalpy Tolerance = "
					msg &= GetToleranceTypeString(TemperatureEnthalpyType, AbsTemperatureEnthalpy, TemperatureEnthalpyUnits, RelTemperatureEnthalpy)
					msg &= ControlChars.NewLine
					msg &= "Concentration Tolerance = "
					msg &= GetToleranceTypeString(ConcentrationType, AbsConcentration, ConcentrationUnits, RelConcentration)
					Return msg
				Case SolutionControlParameterID.SysPropIDGeneral
					Dim msg As String = ""
					msg &= "Relaxation = "
					' Zero means automatic relaxation. Any other value lists the three fixed
					' factors. The closing parenthesis comes from the IIf text, giving for example
					' "Fixed - (Flow Rate = 0.5, Pressure = 0.5, Resistance = 1, Auto. Relaxation
					' Reduction = No)".
					If RelaxationType = 0 Then
						msg &= "Automatic"
					Else
						msg &= "Fixed - (Flow Rate = " & FlowRelaxation
						msg &= ", Pressure = " & PressureRelaxation
						msg &= ", Resistance = " & ResistanceRelaxation
						msg &= ", Auto. Relaxation Reduction = " & IIf(UseAutoRelaxWhenFixed = True, "Yes)", "No)")
					End If
					' When AnalysisSetup is True, both the temperature and pressure limit lines
					' are left out, and the text goes straight from relaxation to the matrix
					' method.
					If Not AnalysisSetup Then
						msg &= ControlChars.NewLine & "Temperature Limits - "
						' A limit of -1 or below is shown as N/A. For example, Max = -1 and Min =
						' 50 produce "Max = N/A, Min = 50". The units suffix is added only when
						' UnitsExist accepts the units string.
						If MaxTemperatureLimit > -1 Then
							msg &= "Max = " & MaxTemperatureLimit & ", "
						Else
							msg &= "Max = N/A, "
						End If
						If MinTemperatureLimit > -1 Then
							msg &= "Min = " & MinTemperatureLimit
						Else
							msg &= "Min = N/A"
						End If
						If UnitsExist(MaxMinTemperatureLimitUnits) Then _
						  msg &= " (" & MaxMinTemperatureLimitUnits & ")"
						msg &= ControlChars.NewLine & "Pressure Limits - "
						' Uses the same -1 sentinel and units rule as the temperature limits
						' above.
						If MaxPressureLimit > -1 Then
							msg &= "Max = " & MaxPressureLimit & ", "
						Else
							msg &= "Max = N/A, "
						End If
						If MinPressureLimit > -1 Then
							msg &= "Min = " & MinPressureLimit
						Else
							msg &= "Min = N/A"
						End If
						If UnitsExist(MaxMinPressureLimitUnits) Then _
						  msg &= " (" & MaxMinPressureLimitUnits & ")"
					End If
					' The matrix method text comes from GaussElim_Mod, so this summary follows
					' that module's naming for each MatrixMethod value.
					msg &= ControlChars.NewLine & "Matrix Method = " & GaussElim_Mod.GetMatrixMethodText(MatrixMethod)
					' Span shows MaxIterBetweenFlowChangeLowering next to the overall iteration
					' cap, and the local limit is added on the same line.
					msg &= ControlChars.NewLine & "Iteration Limit - Max = " & MaxIterations & ", Span = " & MaxIterBetweenFlowChangeLowering
					msg &= ", Local Iterations = " & Max_Local_Iterations
					' Only a KeepHistory value of exactly 1 reads as Yes; zero and every other
					' value read as No.
					msg &= ControlChars.NewLine & "Track Iteration History = " & IIf(KeepHistory = 1, "Yes", "No")
					msg &= ControlChars.NewLine & "Max Retries for Local Convergence = " & MaxLocalIterationRetries
					msg &= ControlChars.NewLine & "Allowable Tolerance Violation = " & ToleranceOnLocalIteration
					Return msg
				Case SolutionControlParameterID.SysPropIDSpecialControls
					Dim msg As String = ""
					' The NewLine at the end of this line and the NewLine at the start of the next
					' together leave a blank line after the heat exchanger entry.
					msg &= "Heat Exchanger Thermal Sections = " & NumHEXThermSections & ControlChars.NewLine
					msg &= ControlChars.NewLine & "Check Relaxation = " & IIf(CheckRelaxResistance, "Yes", "No")
					msg &= ControlChars.NewLine & "Relative Tolerance = " & ResistanceTol
					' FlowBalance and EnergyBalance are reported inverted because the caption says
					' "Disable". A True balance flag prints "Disable Global Mass Balance = No".
					msg &= ControlChars.NewLine & "Disable Global Mass Balance = " & IIf(FlowBalance, "No", "Yes")
					msg &= ControlChars.NewLine & "Disable Global Energy Balance = " & IIf(EnergyBalance, "No", "Yes")
					' This flag already means "disable", so it prints directly, unlike the two
					' balance flags above.
					msg &= ControlChars.NewLine & "Disable Enthalpy Match Logic = " & IIf(DisableEnthalpyMatchLogic, "Yes", "No")
					msg &= ControlChars.NewLine & "Use Improved Stag./Static Method = " & IIf(UseImprovedStagStaticMethod, "Yes", "No")
					msg &= ControlChars.NewLine & "Min. Pressure Allowed = " & PressureMinAllowed
					msg &= ControlChars.NewLine & "Known Cv/xT Turbulent Tolerance = " & KnownCvxTTurbulentTolerance

					Return msg
			End Select
		End Function
		''' <summary>
		''' Builds the mode name, then the absolute part, then the relative part; only the relative
		''' branch closes the parenthesis. Type 0 with AbsValue 0.5 and AbsUnits "u" gives "Absolute
		''' (Abs. = 0.5 u, Rel. = N/A)". Type 1 with RelValue 0.01 gives "Relative (Abs. = N/A, Rel.
		''' = 0.01)". Types 2 and 3 show both values.
		''' </summary>
		Private Function GetToleranceTypeString(ByVal ToleranceType As Integer, ByVal AbsValue As Single, _
									 ByVal AbsUnits As String, ByVal RelValue As Single) As String
			Dim msg As String = ""
			' A type outside 0 to 3 adds no name, but both the absolute and the relative value are
			' still shown because it is neither 0 nor 1.
			Select Case ToleranceType
				Case 0 : msg &= "Absolute "
				Case 1 : msg &= "Relative "
				Case 2 : msg &= "Either Absolute or Relative "
				Case 3 : msg &= "Both Absolute and Relative "
			End Select
			If ToleranceType <> 1 Then
				msg &= "(Abs. = " & AbsValue & " " & AbsUnits
			Else
				msg &= "(Abs. = N/A"
			End If
			If ToleranceType <> 0 Then
				msg &= ", Rel. = " & RelValue & ")"
			Else
				msg &= ", Rel. = N/A)"
			End If
			Return msg
		End Function

	End Structure

	''' <summary>
	''' Each output table pairs a NumXxxParamsUsed count with a DisplayOrderXxx array. Entries are
	''' read from index 1 through the count; CopyMeFrom never writes index 0.
	''' </summary>
	Public Structure OutputStyle

		'Output Parameters for Each Component Type......................................
		Public NumPipeParamsUsed As Integer
		''' <summary>
		''' Sized so that its upper bound equals NumPipeParamsUsed; the other DisplayOrder arrays
		''' follow the same rule with their own counts.
		''' </summary>
		Public DisplayOrderPipe() As OutputDisplayStruct

		Public NumJctParamsUsed As Integer
		Public DisplayOrderJct() As OutputDisplayStruct

		Public NumPipeTransParamsUsed As Integer
		Public DisplayOrderPipeTrans() As OutputDisplayStruct

		Public NumJctTransParamsUsed As Integer
		Public DisplayOrderJctTrans() As OutputDisplayStruct

		Public NumPumpSumParamsUsed As Integer
		Public DisplayOrderPumpSum() As OutputDisplayStruct

		Public NumValveSumParamsUsed As Integer
		Public DisplayOrderValveSum() As OutputDisplayStruct

		Public NumHexSumParamsUsed As Integer
		Public DisplayOrderHexSum() As OutputDisplayStruct

		Public NumTankSumParamsUsed As Integer
		Public DisplayOrderTankSum() As OutputDisplayStruct

		Public NumPumpTransSumParamsUsed As Integer
		Public DisplayOrderPumpTrans() As OutputDisplayStruct

		Public NumValveTransSumParamsUsed As Integer
		Public DisplayOrderValveTrans() As OutputDisplayStruct

		Public NumHexTransSumParamsUsed As Integer
		Public DisplayOrderHexTrans() As OutputDisplayStruct

		Public NumTankTransSumParamsUsed As Integer
		Public DisplayOrderTankTrans() As OutputDisplayStruct

		Public NumPipeOptParamsUsed As Integer
		Public DisplayOrderPipeOpt() As OutputDisplayStruct

		Public NumCostReportParamsUsed As Integer
		Public DisplayOrderCostReport() As OutputDisplayStruct

		Public NumPipeHTParamsUsed As Integer
		Public DisplayOrderPipeHT() As OutputDisplayStruct

		Public NumPipeInternalParamsUsed As Integer
		Public DisplayOrderPipeInternal() As OutputDisplayStruct

		Public NumSlurryParamsUsed As Integer
		Public DisplayOrderSlurry() As OutputDisplayStruct

		Public NumSlurryTransParamsUsed As Integer
		Public DisplayOrderSlurryTrans() As OutputDisplayStruct

		Public NumForceSumParamsUsed As Integer
		Public DisplayOrderForceSum() As OutputDisplayStruct

		'Output Parameters for Solution Control Data................................
		Public Digits As Integer
		''' <summary>
		''' Several on/off options below are stored as Integer rather than Boolean. CopyMeFrom
		''' copies them as plain values, without checking their range.
		''' </summary>
		Public OutputToPrinter As Integer
		Public OutputToFile As Integer
		Public Title As String
		Public OutputReference As String
		Public AutoTransfer As Integer
		Public XferValveState As Integer
		Public SaveModel As Integer
		Public DecAlign As Integer
		Public Limit As Integer
		Public Exponential As Integer
		Public WrapHeaders As Integer
		Public ShowOptOnly As Integer
		Public HighlightOpt As Integer
		Public DontShowZeroCost As Integer
		Public GroupPipeCosts As Integer
		Public ShowSubTotalsOnly As Integer
		Public UnitStyle As Integer
		Public SubtotalNumDecimal As Integer
		Public ItemsNumDecimal As Integer
		Public TimeFormat As String
		Public TimeFormatIndex As Integer
		Public BalanceDetail As Integer
		Public DetailedOptControls As Integer
		Public IsThereOutput As Integer
		Public NeedToCheckChildOutput As Boolean
		Public ShowControlValves As Integer
		Public ShowReliefValves As Integer
		Public ShowCheckValves As Integer
		Public ShowRegularValves As Integer
		Public ShowThreeWayValves As Integer
		Public DesignAlertReverseColors As Boolean
		''' <summary>
		''' Colors are copied by assignment in CopyMeFrom along with the other scalar options.
		''' </summary>
		Public DesignAlertBackColor As Color
		Public DesignAlertForeColor As Color
		Public MultiScenDisplay As Integer
		Public HeaderColor As Color
		Public FixedColColor As Color
		Public ShowGridsBW As Boolean
		Public ShowResultsDiagCol As Integer
		Public NFPAGroupName As String
		Public MaxMinTransientType As Integer
		Public MaxMesagesPerJct As Integer
		Public ForceIncFriction As Boolean
		Public ForceIncMomemtum As Boolean
		Public ShowJctConnectors As Boolean

		''' <summary>
		''' This is called first by CopyMeFrom, so any reset placed here runs before the copy and
		''' can be overwritten by it.
		''' </summary>
		Friend Sub Initialize()
		End Sub
		''' <summary>
		''' For each table, CopyMeFrom sets the count, re-creates the array with the count as its
		''' upper bound, and copies elements 1 through the count. A count of 0 gives a one-element
		''' array and copies nothing. The source array must have an upper bound of at least its
		''' count, or the loop throws IndexOutOfRangeException.
		''' </summary>
		Friend Sub CopyMeFrom(ByRef OtherOutputStyle As OutputStyle)
			Initialize()
			NumPipeParamsUsed = OtherOutputStyle.NumPipeParamsUsed
			' ReDim without Preserve throws away this instance's previous pipe entries, so nothing
			' stale survives past the new count.
			ReDim DisplayOrderPipe(OtherOutputStyle.NumPipeParamsUsed)
			Dim i As Integer
			' With a count of 3, the array gets slots 0 to 3, the loop copies slots 1, 2 and 3
			' from the source, and slot 0 stays at its default.
			For i = 1 To OtherOutputStyle.NumPipeParamsUsed
				DisplayOrderPipe(i) = OtherOutputStyle.DisplayOrderPipe(i)
			Next i
			NumJctParamsUsed = OtherOutputStyle.NumJctParamsUsed
			ReDim DisplayOrderJct(OtherOutputStyle.NumJctParamsUsed)
			For i = 1 To OtherOutputStyle.NumJctParamsUsed
				DisplayOrderJct(i) = OtherOutputStyle.DisplayOrderJct(i)
			Next i
			NumPipeTransParamsUsed = OtherOutputStyle.NumPipeTransParamsUsed
			ReDim DisplayOrderPipeTrans(OtherOutputStyle.NumPipeTransParamsUsed)
			For i = 1 To OtherOutputStyle.NumPipeTransParamsUsed
				DisplayOrderPipeTrans(i) = OtherOutputStyle.DisplayOrderPipeTrans(i)
			Next i
			NumJctTransParamsUsed = OtherOutputStyle.NumJctTransParamsUsed
			ReDim DisplayOrderJctTrans(OtherOutputStyle.NumJctTransParamsUsed)
			For i = 1 To OtherOutputStyle.NumJctTransParamsUsed
				DisplayOrderJctTrans(i) = OtherOutputStyle.DisplayOrderJctTrans(i)
			Next i
			NumPumpSumParamsUsed = OtherOutputStyle.NumPumpSumParamsUsed
			ReDim DisplayOrderPumpSum(OtherOutputStyle.NumPumpSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumPumpSumParamsUsed
				DisplayOrderPumpSum(i) = OtherOutputStyle.DisplayOrderPumpSum(i)
			Next i
			NumValveSumParamsUsed = OtherOutputStyle.NumValveSumParamsUsed
			ReDim DisplayOrderValveSum(OtherOutputStyle.NumValveSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumValveSumParamsUsed
				DisplayOrderValveSum(i) = OtherOutputStyle.DisplayOrderValveSum(i)
			Next i
			NumHexSumParamsUsed = OtherOutputStyle.NumHexSumParamsUsed
			ReDim DisplayOrderHexSum(OtherOutputStyle.NumHexSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumHexSumParamsUsed
				DisplayOrderHexSum(i) = OtherOutputStyle.DisplayOrderHexSum(i)
			Next i
			NumTankSumParamsUsed = OtherOutputStyle.NumTankSumParamsUsed
			ReDim DisplayOrderTankSum(OtherOutputStyle.NumTankSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumTankSumParamsUsed
				DisplayOrderTankSum(i) = OtherOutputStyle.DisplayOrderTankSum(i)
			Next i
			NumPumpTransSumParamsUsed = OtherOutputStyle.NumPumpTransSumParamsUsed
			ReDim DisplayOrderPumpTrans(OtherOutputStyle.NumPumpTransSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumPumpTransSumParamsUsed
				DisplayOrderPumpTrans(i) = OtherOutputStyle.DisplayOrderPumpTrans(i)
			Next i
			NumValveTransSumParamsUsed = OtherOutputStyle.NumValveTransSumParamsUsed
			ReDim DisplayOrderValveTrans(OtherOutputStyle.NumValveTransSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumValveTransSumParamsUsed
				DisplayOrderValveTrans(i) = OtherOutputStyle.DisplayOrderValveTrans(i)
			Next i
			NumHexTransSumParamsUsed = OtherOutputStyle.NumHexTransSumParamsUsed
			ReDim DisplayOrderHexTrans(OtherOutputStyle.NumHexTransSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumHexTransSumParamsUsed
				DisplayOrderHexTrans(i) = OtherOutputStyle.DisplayOrderHexTrans(i)
			Next i
			NumTankTransSumParamsUsed = OtherOutputStyle.NumTankTransSumParamsUsed
			ReDim DisplayOrderTankTrans(OtherOutputStyle.NumTankTransSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumTankTransSumParamsUsed
				DisplayOrderTankTrans(i) = OtherOutputStyle.DisplayOrderTankTrans(i)
			Next i
			NumPipeOptParamsUsed = OtherOutputStyle.NumPipeOptParamsUsed
			ReDim DisplayOrderPipeOpt(OtherOutputStyle.NumPipeOptParamsUsed)
			For i = 1 To OtherOutputStyle.NumPipeOptParamsUsed
				DisplayOrderPipeOpt(i) = OtherOutputStyle.DisplayOrderPipeOpt(i)
			Next i
			NumCostReportParamsUsed = OtherOutputStyle.NumCostReportParamsUsed
			ReDim DisplayOrderCostReport(OtherOutputStyle.NumCostReportParamsUsed)
			For i = 1 To OtherOutputStyle.NumCostReportParamsUsed
				DisplayOrderCostReport(i) = OtherOutputStyle.DisplayOrderCostReport(i)
			Next i
			NumPipeHTParamsUsed = OtherOutputStyle.NumPipeHTParamsUsed
			ReDim DisplayOrderPipeHT(OtherOutputStyle.NumPipeHTParamsUsed)
			For i = 1 To OtherOutputStyle.NumPipeHTParamsUsed
				DisplayOrderPipeHT(i) = OtherOutputStyle.DisplayOrderPipeHT(i)
			Next i

			' The internal, slurry and force tables below use the same resize-then-copy pattern;
			' each depends on its own count and not on any earlier table.
			NumPipeInternalParamsUsed = OtherOutputStyle.NumPipeInternalParamsUsed
			ReDim DisplayOrderPipeInternal(OtherOutputStyle.NumPipeInternalParamsUsed)
			For i = 1 To OtherOutputStyle.NumPipeInternalParamsUsed
				DisplayOrderPipeInternal(i) = OtherOutputStyle.DisplayOrderPipeInternal(i)
			Next i

			NumSlurryParamsUsed = OtherOutputStyle.NumSlurryParamsUsed
			ReDim DisplayOrderSlurry(OtherOutputStyle.NumSlurryParamsUsed)
			For i = 1 To OtherOutputStyle.NumSlurryParamsUsed
				DisplayOrderSlurry(i) = OtherOutputStyle.DisplayOrderSlurry(i)
			Next i

			NumSlurryTransParamsUsed = OtherOutputStyle.NumSlurryTransParamsUsed
			ReDim DisplayOrderSlurryTrans(OtherOutputStyle.NumSlurryTransParamsUsed)
			For i = 1 To OtherOutputStyle.NumSlurryTransParamsUsed
				DisplayOrderSlurryTrans(i) = OtherOutputStyle.DisplayOrderSlurryTrans(i)
			Next i

			' Force summary is the last array pair copied. A new display table needs its own
			' count, ReDim and loop here, or the copy will keep the old array.
			NumForceSumParamsUsed = OtherOutputStyle.NumForceSumParamsUsed
			ReDim DisplayOrderForceSum(OtherOutputStyle.NumForceSumParamsUsed)
			For i = 1 To OtherOutputStyle.NumForceSumParamsUsed
				DisplayOrderForceSum(i) = OtherOutputStyle.DisplayOrderForceSum(i)
			Next i

			' The remaining options are plain assignments, done after all arrays are rebuilt.
			' Their order has no effect because none of them depends on another.
			Digits = OtherOutputStyle.Digits
			OutputToPrinter = OtherOutputStyle.OutputToPrinter
			OutputToFile = OtherOutputStyle.OutputToFile
			Title = OtherOutputStyle.Title
			OutputReference = OtherOutputStyle.OutputReference
			AutoTransfer = OtherOutputStyle.AutoTransfer
			XferValveState = OtherOutputStyle.XferValveState
			SaveModel = OtherOutputStyle.SaveModel
			DecAlign = OtherOutputStyle.DecAlign
			Limit = OtherOutputStyle.Limit
			Exponential = OtherOutputStyle.Exponential
			WrapHeaders = OtherOutputStyle.WrapHeaders
			ShowOptOnly = OtherOutputStyle.ShowOptOnly
			HighlightOpt = OtherOutputStyle.HighlightOpt
			DontShowZeroCost = OtherOutputStyle.DontShowZeroCost
			GroupPipeCosts = OtherOutputStyle.GroupPipeCosts
			ShowSubTotalsOnly = OtherOutputStyle.ShowSubTotalsOnly
			UnitStyle = OtherOutputStyle.UnitStyle
			SubtotalNumDecimal = OtherOutputStyle.SubtotalNumDecimal
			ItemsNumDecimal = OtherOutputStyle.ItemsNumDecimal
			TimeFormat = OtherOutputStyle.TimeFormat
			TimeFormatIndex = OtherOutputStyle.TimeFormatIndex
			BalanceDetail = OtherOutputStyle.BalanceDetail
			DetailedOptControls = OtherOutputStyle.DetailedOptControls
			IsThereOutput = OtherOutputStyle.IsThereOutput
			NeedToCheckChildOutput = OtherOutputStyle.NeedToCheckChildOutput
			ShowControlValves = OtherOutputStyle.ShowControlValves
			ShowReliefValves = OtherOutputStyle.ShowReliefValves
			ShowCheckValves = OtherOutputStyle.ShowCheckValves
			ShowRegularValves = OtherOutputStyle.ShowRegularValves
			ShowThreeWayValves = OtherOutputStyle.ShowThreeWayValves
			MultiScenDisplay = OtherOutputStyle.MultiScenDisplay
			DesignAlertReverseColors = OtherOutputStyle.DesignAlertReverseColors
			DesignAlertBackColor = OtherOutputStyle.DesignAlertBackColor
			DesignAlertForeColor = OtherOutputStyle.DesignAlertForeColor
			HeaderColor = OtherOutputStyle.HeaderColor
			FixedColColor = OtherOutputStyle.FixedColColor
			ShowGridsBW = OtherOutputStyle.ShowGridsBW
			ShowResultsDiagCol = OtherOutputStyle.ShowResultsDiagCol
			' The string options, such as Title, TimeFormat and NFPAGroupName, are assigned
			' directly, so a Nothing in the source stays Nothing here.
			NFPAGroupName = OtherOutputStyle.NFPAGroupName
			MaxMinTransientType = OtherOutputStyle.MaxMinTransientType
			MaxMesagesPerJct = OtherOutputStyle.MaxMesagesPerJct
			ForceIncFriction = OtherOutputStyle.ForceIncFriction
			ForceIncMomemtum = OtherOutputStyle.ForceIncMomemtum
			ShowJctConnectors = OtherOutputStyle.ShowJctConnectors
		End Sub

	End Structure

End Module
