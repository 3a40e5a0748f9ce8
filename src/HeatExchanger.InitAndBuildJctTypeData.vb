' Resets a heat exchanger junction's type data to defaults, writes that data out as one
' comma-separated string, keeps raw data references in step with the loss type, and picks unit
' families for the flow and pressure types. InitializeJctType fills the fields, and
' BuildJctTypeData later reads them back in a fixed order. Some blocks of that string appear only
' for LossType 4 or only when CustomJctDataOnly is False. Inserting or moving a field shifts the
' position of every field written after it.
Option Strict Off
Option Explicit On

Partial Friend Class HeatExchanger
#Region " Common Data "



	'Flow Solver

#End Region

#Region " Flow Solver Subs "

	Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
		' In EXE_Mode any failing statement is skipped and execution goes on, so a field whose
		' assignment fails keeps whatever value it held before.
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim I As Integer
		LoadFlag = False
		' The three ByRef parameters return the junction's name, pipe limit and special condition
		' (always 0) to the caller.
		JctName = JctTypeName
		MaxNumPipes = mvarMaxNumPipes
		SpcCond = (0)

		'Component Data
		LossType = 1
		PressureType = ComponentData.ParameterData.PressureType
		PressureUnits = "None"
		FlowType = ComponentData.ParameterData.FlowType
		FlowUnits = "None"
		MaxGraphX = -1
		CurveFitType = 1
		NumCurveFitConsts = 5
		' The upper bound is the count minus one, so 5 constants gives indices 0 to 4, and the
		' loop zeroes each one.
		ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
		For I = 0 To NumCurveFitConsts - 1
			mvarCurveFitConstant(I) = 0
		Next


		HeatRateUnits = "None"
		SecondFlowRateUnits = "None"
		SecondSpecificHeatUnits = "None"
		SecondInletTempUnits = "None"
		SecondAreaUnits = "None"
		SecondConvCoefficientUnits = "None"

		OverallUCalculationMode = OverallUMode.Constant
		MetalConductivity = 0
		MetalConductivityUnits = "None"
		MetalThickness = 0
		MetalThicknessUnits = "None"
		ConvectionCoeff_Ref = 0
		ConvectionCoeffUnits_Ref = "None"
		MassFlow_Ref = 0
		MassFlowUnits_Ref = "None"
		DynamicViscosity_Ref = 0
		DynamicViscosityUnits_Ref = "None"
		ReynoldsNumber_Ref = 0
		' The exponent is set again further down to 0.8, and that later value is the one the
		' method leaves in place.
		ReynoldsRatioExponent = 0
		SecondConvectionCoefficient = 0
		SecondConvectionCoefficientUnits = "None"
		ReynoldsRatioExponent = 0.8


		DesignFactorHeatTransfer = ComponentData.ParameterData.DesignFactorHeatTransfer
		LossValueUser = CType(-1, Single)
		mvarBaseAreaType = 0
		mvarBaseAreaValue = 0
		mvarBaseAreaUnits = "None"
		mvarBaseAreaSqFt = 0

		' Each call builds a new set with four Y groups, whose units are indexed 1 to 4 rather
		' than from 0.
		mvarLossMultipliers = New RawDataSet
		With mvarLossMultipliers
			.ResetNumYGroups(4)
			.XUnits = "None"
			.YUnits(1) = "None"
			.YUnits(2) = "None"
			.YUnits(3) = "None"
			.YUnits(4) = "None"
		End With
		mvarLossMultiplierValue = 1
		' Index 0 and index 1 each get their own transient data set and event slot, and -1 marks
		' each event field as not set.
		For I = 0 To 1
			mvarTransientData(I) = New RawDataSet
			With mvarTransientData(I)
				.ResetNumYGroups(1)
				.XUnits = ComponentData.ParameterData.PreferredUnits(24)
				.YUnits(1) = "None"
			End With

			mvarEventParameter(I) = -1
			mvarEventOperator(I) = -1
			mvarEventValueUnits(I) = "None"
			mvarEventFirstLocation(I) = -1
			mvarEventFirstObject(I) = -1
			mvarEventSecondLocation(I) = -1
			mvarEventSecondObject(I) = -1

		Next I

		PctDependentValues = 0
		' This is overwritten to -1 at the end of the method, so -1 is the value the method
		' leaves.
		TransientSpecialCondition = (0)
		mvarRepeatTransient(0) = 0
		mvarRepeatTransient(1) = 0
		AbsoluteTime = 0

		mvarOptimizeFlag = 0
		JctCostDBDesc = "NA"
		RefDensityType = refdensityEnum.NoCorrection
		RefDensityUserUnits = "None"

		' Version 2 is the first value written in the tube block of BuildJctTypeData.
		TubeInfoVersion = 2
		TubeMaterial = "None"
		TubeSize = "None"
		TubeType = "None"
		TubeIDUnits = "None"
		RoughnessDB = "None"
		RoughnessType = ComponentData.ParameterData.LossType
		RoughnessUnits = "None"
		ScaleFactor = 0
		TotalNumTubes = 0
		NumPasses = 0
		PctBlockedTubes = 0
		TubeLengthPerPass = 0
		TubeLengthUnits = "None"
		AdditionalLossFactor = 0

		HeatRateRawDataFileName = "None"
		HeatRateCurveUnits = "None"
		HeatRateFlowUnits = "None"
		HeatRateFlowType = 1

		HeatRateCurveFitType = 1
		NumHeatRateCurveFitConsts = 5
		ReDim mvarHeatRateCurveFitConstant(NumHeatRateCurveFitConsts - 1)
		For I = 0 To NumHeatRateCurveFitConsts - 1
			mvarHeatRateCurveFitConstant(I) = CDbl(0)
		Next I
		' The solver copy is sized from the same count as the heat rate constants, so both arrays
		' hold the same number of entries.
		ReDim mvarHeatRateCurveFitConstantSolver(NumHeatRateCurveFitConsts - 1)
		For I = 0 To NumHeatRateCurveFitConsts - 1
			mvarHeatRateCurveFitConstantSolver(I) = CDbl(0)
		Next I

		' -1 for both the number and the index means no thermal link to another exchanger.
		LinkThermalToHexNumber = -1
		LinkThermalToHexIndex = -1
		NumThermalHexSections = 10
		JctHasPipeValues = False
		JctHasRestrictedArea = False
		JctHasCostData = True
		JctHasConstraints = False
		JctSupportsSpecialCondition = True
		NumTransientOutput = 0
		NumTransientDataTypes = 0

		JctSupportsTransientData = True
		JctSupportsTransientDataInOutfile = False
		JctHasEvents = True
		JctDirectionalType = True

		JctSupportsReferencePressure = False
		TransientSpecialCondition = -1

	End Sub

	''' <summary>
	''' Appends every field behind a leading comma, so the result begins with a comma; for example,
	''' HexType 2 and LossType 1 start the string as ",2,1". CustomJctDataOnly leaves out the
	''' optimize flag, cost description, thermal link and all transient and event data.
	''' </summary>
	Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
		Dim I As Integer
		Dim OutStr As System.Text.StringBuilder = New System.Text.StringBuilder
		If EXE_Mode Then
			On Error Resume Next
		End If
		OutStr.Append("")


		OutStr.Append("," & CDecimalWrite(ToSTR(HexType)))
		OutStr.Append("," & CDecimalWrite(ToSTR(LossType)))
		OutStr.Append("," & CDecimalWrite(ToSTR(PressureType)))
		OutStr.Append("," & PressureUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(FlowType)))
		OutStr.Append("," & FlowUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
		OutStr.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
		OutStr.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
		' The count goes out before the constants, so with the default of 5 the string holds the
		' count and then exactly five values.
		For I = 0 To NumCurveFitConsts - 1
			OutStr.Append("," & CDecimalWrite(ToSTR(CurveFitConstant(I))))
		Next I
		OutStr.Append("," & CDecimalWrite(ToSTR(HeatRate)))
		OutStr.Append("," & HeatRateUnits.Trim)

		OutStr.Append("," & CDecimalWrite(ToSTR(SecondFlowRate)))
		OutStr.Append("," & SecondFlowRateUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(SecondSpecificHeat)))
		OutStr.Append("," & SecondSpecificHeatUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(SecondInletTemp)))
		OutStr.Append("," & SecondInletTempUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(SecondArea)))
		OutStr.Append("," & SecondAreaUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(SecondConvCoefficient)))
		OutStr.Append("," & SecondConvCoefficientUnits.Trim)

		OutStr.Append("," & CDecimalWrite(ToSTR(DesignFactorHeatTransfer)))
		OutStr.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
		OutStr.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
		OutStr.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
		OutStr.Append("," & mvarBaseAreaUnits.Trim)
		' The multiplier set writes its own text inline, so its length decides where every later
		' field falls.
		OutStr.Append("," & mvarLossMultipliers.BuildDataSetData(True))

		' The optimize flag and cost description are written only for a full write.
		If CustomJctDataOnly = False Then
			OutStr.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
			OutStr.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
		End If

		' The tube block appears only for LossType 4, so after InitializeJctType, which sets
		' LossType to 1, these seventeen fields are absent.
		If LossType = 4 Then
			OutStr.Append("," & CDecimalWrite(ToSTR(TubeInfoVersion)))
			OutStr.Append("," & TubeMaterial.Trim)
			OutStr.Append("," & TubeSize.Trim)
			OutStr.Append("," & TubeType.Trim)
			OutStr.Append("," & CDecimalWrite(ToSTR(TubeID)))
			OutStr.Append("," & TubeIDUnits.Trim)
			OutStr.Append("," & RoughnessDB.Trim)
			OutStr.Append("," & CDecimalWrite(ToSTR(RoughnessType)))
			OutStr.Append("," & CDecimalWrite(ToSTR(Roughness)))
			OutStr.Append("," & RoughnessUnits.Trim)
			OutStr.Append("," & CDecimalWrite(ToSTR(ScaleFactor)))
			OutStr.Append("," & CDecimalWrite(ToSTR(TotalNumTubes)))
			OutStr.Append("," & CDecimalWrite(ToSTR(NumPasses)))
			OutStr.Append("," & CDecimalWrite(ToSTR(PctBlockedTubes)))
			OutStr.Append("," & CDecimalWrite(ToSTR(TubeLengthPerPass)))
			OutStr.Append("," & TubeLengthUnits.Trim)
			OutStr.Append("," & CDecimalWrite(ToSTR(AdditionalLossFactor)))
		End If


		OutStr.Append("," & HeatRateRawDataFileName.Trim)
		OutStr.Append("," & HeatRateCurveUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(HeatRateFlowType)))
		OutStr.Append("," & HeatRateFlowUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(HeatRateMaxGraphX)))
		OutStr.Append("," & CDecimalWrite(ToSTR(HeatRateCurveFitType)))
		OutStr.Append("," & CDecimalWrite(ToSTR(NumHeatRateCurveFitConsts)))

		' Same pattern as the loss curve: the heat rate constant count is written first, then that
		' many constants.
		For I = 0 To NumHeatRateCurveFitConsts - 1
			OutStr.Append("," & CDecimalWrite(ToSTR(HeatRateCurveFitConstant(I))))
		Next I

		If CustomJctDataOnly = False Then
			OutStr.Append("," & CDecimalWrite(ToSTR(LinkThermalToHexNumber)))
		End If

		OutStr.Append("," & CDecimalWrite(ToSTR(NumThermalHexSections)))
		OutStr.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
		OutStr.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
		OutStr.Append("," & RefDensityUserUnits.Trim)

		' Transient and event data belong to the full write only, and they come after the
		' reference density fields.
		If CustomJctDataOnly = False Then
			OutStr.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
			OutStr.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
			OutStr.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
			OutStr.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
			OutStr.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))

			' Eight values for each of the two event slots, sixteen fields in total.
			For I = 0 To 1
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(I))))
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(I))))
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventValue(I))))
				OutStr.Append("," & mvarEventValueUnits(I).Trim)
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(I))))
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(I))))
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(I))))
				OutStr.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(I))))
			Next I

			OutStr.Append("," & mvarTransientData(0).BuildDataSetData(True))
			OutStr.Append("," & mvarTransientData(1).BuildDataSetData(True))

		End If


		' The U calculation mode goes through CEnumWrite rather than CDecimalWrite, as the only
		' field written that way.
		OutStr.Append("," & CEnumWrite(CInt(OverallUCalculationMode)))
		OutStr.Append("," & CDecimalWrite(ToSTR(MetalConductivity)))
		OutStr.Append("," & MetalConductivityUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(MetalThickness)))
		OutStr.Append("," & MetalThicknessUnits.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(ConvectionCoeff_Ref)))
		OutStr.Append("," & ConvectionCoeffUnits_Ref.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(MassFlow_Ref)))
		OutStr.Append("," & MassFlowUnits_Ref.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(DynamicViscosity_Ref)))
		OutStr.Append("," & DynamicViscosityUnits_Ref.Trim)
		OutStr.Append("," & CDecimalWrite(ToSTR(ReynoldsRatioExponent)))
		OutStr.Append("," & CDecimalWrite(ToSTR(SecondConvectionCoefficient)))
		OutStr.Append("," & SecondConvectionCoefficientUnits.Trim)

		Return OutStr.ToString

	End Function
	''' <summary>
	''' For a non-empty key, the junction's reference for the current scenario is added when the
	''' loss type uses raw data, or removed when it does not. RawDataKey is passed ByRef and set to
	''' "None" whenever no reference remains.
	''' </summary>
	Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
		Dim RetVal As Integer

		If EXE_Mode Then
			On Error Resume Next
		End If

		' An empty key has no reference to add or remove, so nothing is done.
		If CommonStrings.EmptyString(RawDataKey) = False Then
			If LossType = losstypeEnum.UserSpecLoss Or LossType = losstypeEnum.HeadLoss Then
				' Only the UserSpecLoss and HeadLoss types keep a reference, which is registered
				' under the current scenario number.
				RetVal = ComponentData.RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, 1)
				' A return of 0 means the reference was not added, so the caller's key is cleared
				' to "None".
				If RetVal = 0 Then
					'reference was not added because it was not in database
					'the raw data must have become corrupted or something, set to none.
					RawDataKey = "None"
				End If
			Else
				' For any other loss type the reference is dropped and the key cleared, so no
				' reference remains for a loss type that does not use it.
				ComponentData.RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber)
				RawDataKey = "None"
			End If
		End If


	End Sub
	''' <summary>
	''' Maps volume flow, mass flow and velocity to their unit families; any other FlowType leaves
	''' the result at the Integer default of 0.
	''' </summary>
	Private Function GetFlowUnitFamily() As Integer

		If FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW Then
			GetFlowUnitFamily = VOLFLOWRATE_UNITS
		ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
			GetFlowUnitFamily = MASSFLOWRATE_UNITS
		ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VELOCITY Then
			GetFlowUnitFamily = VELOCITY_UNITS
		End If

	End Function
	''' <summary>
	''' HeadLoss is measured in length units, and every other pressure type uses pressure units.
	''' </summary>
	Private Function GetPressureUnitFamily() As Integer
		If PressureType = pressureEnum.HeadLoss Then
			GetPressureUnitFamily = LENGTH_UNITS
		Else
			GetPressureUnitFamily = PRESSURE_UNITS
		End If
	End Function


#End Region


End Class
