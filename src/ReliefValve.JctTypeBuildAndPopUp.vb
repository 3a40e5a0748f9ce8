Option Strict Off
Option Explicit On

Imports System.Text
Partial Friend Class ReliefValve
	
	' 2- State Relief Valves            19 data type variables
	
	'=============================================================================
	'ID        Variable        Description
	'-------   --------------  --------------------------------------------------
	' 0        ValveType       Valve type (Internal, Exit, etc.)
	' 1        LossType        Flow equation type number
	' 2        PressureType    Pressure inputs: Gage or absolute
	' 3        PressureUnits   Pressure units
	' 4        FlowType        Mass flow or Standard Volumetric flow
	' 5        FlowUnits       Mass flow or Standard Volumetric flow units
	' 6        MaxGraphX       Relief Valve curve fit data max flow
	' 7        CurveFitType    Interpolated or Curve fit type
	' 8        NumCurveFitConsts   number of curve fit constants
	' 9        CurveFitConstant()   array of relief valve curve fit constants
	'10        ValveState      State after relief
	'11        CrackPressureType  Pressure inputs: Gage or absolute
	'12        CrackPressure   Valve pop-up pressure
	'13        CrackPressureUnits   Pressure units
	'14        BackPressure    Back pressure present/Exit pressure
	'15        BackPressureUnits   Pressure units on back pressure
	'16        UserLossValue   Optional Cv value entered by user
	'17        BaseAreaType    Use base area defined elsewhere
	'                          or Use Pipe Diameters as base
	'18        BaseAreaValue   User or program defined base area value
	'                          or Base Diameter
	'19        BaseAreaUnits   Base Area or diameter input units
	'20        LossMultipliers  x,y dataset of Kratio vs flow for fully open relief valve trim inlet/outlet pipe sizes
	'21        JctCostDBDesc    cost description for this device
	'22        RefDensityType     Type of temperature correction to apply
	'29        FromRatePercent/ToRatePercent   From/To Percent information for each rate data point
	'31        MaxUserOpeningRate()      maximum opening rate allowed by user
	'32        MaxUserClosingRate()     maximum closing rate allowed by user
	'33        Number of data points required for opening and closing rate data
	'34        ApplyOpeningRate  Apply user specified opening rates to this junction
	'35        ApplyClosingRate  Apply user specified closing rates to this junction
	'-------------- optimization data------------------------------------------------
	'36        mvarOptimizeFlag     1 if cost optimization is to be done
	'37        mvarNumConstraints   number of constraints
	'38        mvarConstraintName() name of constraint group
	'39        FlowArea         Flow Area
	'39a       FlowAreaUnits    units
	'39b       CdADataSource   Source of CdA Data (UserDefine, API526)
	'39c       API526Designation   API 526 Designation (D, E, F etc.)
	'
	'40        JctHasPipeValues         true-has PipeValues entries
	'41        JctHasRestrictedArea     true-has Restricted area entries
	'42        JctHasConstraints        true-has sizing constraints
	'43        JctHasEvents             true-has transient event information
	'44        JctHasCostData           true-has cost analysis data
	'45        JctSupportsSpecialCondition   'True-valve special conditions supported
	'46        JctSupportsTransientData true-has transient data
	'47        JctSupportsTransientDataInOutfile true-transient data written to out file
	'48        JctSupportsReferencePressure  'True-reference pressure supported
	'49        JctDirectionalType   true-uses Branchfrom and BranchTo variables
	'50        NumTransientDataTypes number of transient data parameters
	'51        NumTransientOutput   number of transient output parameters written to .out file
	'52        JctTypeName      name of junction type
	'53        mvarMaxNumPipes  maximum number of pipes associated with junction
	'54        NumJctTypePopUpLines   current number of lines in popup text
	'55        mvarLossMultiplierValue
	'56        mvarUserCvKv_XtInfo  number of Cv/Kv/Xt entries
	'56a   FillingDrainingVentable
	'56b   FillingDrainingCdArea
	'56c   FillingDrainingCdAreaUnits
	'56d   FillingDrainingExternalTemperature
	'56e   FillingDrainingExternalTemperatureUnits
	' Initialize relief valve 2-state data
	'
	' Returns:
	'   JctName     name of junction type
	'   MaxNumPipes   maximum number of pipes associated with junction
	'   SpcCond     initial special condition (from pipedata.mod)
	
	Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
		
		' In EXE_Mode a failing step is skipped and the remaining defaults are still applied.
		If EXE_Mode Then On Error Resume Next
		LoadFlag = False
		'Return information about junction type
		JctName = JctTypeName 'return name of junction type
		' JctTypeName and mvarMaxNumPipes are returned, not set here, so they must already hold
		' their values before this call.
		MaxNumPipes = mvarMaxNumPipes 'return maximum number of pipes associated with junction
		SpcCond = 0 'initial special condition value
		ValveType = 1 'Internal pipe segment type
		LossType = 0 'Default loss type
		PressureType = ParameterData.PressureType 'use default pressure type
		PressureUnits = "None" 'pressure units are not defined
		FlowType = ParameterData.FlowType 'use default flow type specified in parameter data file
		FlowUnits = "None" 'flow units are not defined
		MaxGraphX = -1 'no relief valve curve fit data
		CurveFitType = 1 'assume constant calc. Kr to derive all others
		NumCurveFitConsts = 5 'required number of curve fitting constants
		' With 5 constants this gives indices 0 to 4, matching the loop below and the writer loop.
		ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
		For I_Object As Integer = 0 To NumCurveFitConsts - 1
			mvarCurveFitConstant(I_Object) = 0 'default values of curve fitting constants
		Next I_Object
		ValveState = 0 'valve is initially open
		CrackPressureType = ParameterData.PressureType 'pressure type for valve pop-up pressure
		CrackPressure = 0 'valve pop-up pressure
		CrackPressureUnits = "None" 'crack pressure units are not defined
		BackPressure = 0 'no back pressure defined
		BackPressureUnits = "None" 'back pressure units are not defined
		RestrictedArea = 0 'default relief valve area set to zero
		RestrictedAreaUnits = "None" 'relief valve area units are not defined
		ExitTemperature = 0 'default relief valve exit temp is zero
		ExitTemperatureUnits = "None" 'no units for exit temperature
		LossValueUser = 0 'no user defined loss coefficient
		mvarBaseAreaType = 0 'base area same as inlet pipe area
		mvarBaseAreaValue = 0 'no base area inputs needed
		mvarBaseAreaUnits = "None" 'no base area value set
		mvarBaseAreaSqFt = 0
		IDUnits = "None" 'no ID value, therefore no units
		FD = 0 'no inlet diameter value
		FL = 0 'no outlet diameter value
		ID = 0 'no inlet or outlet pipe ID
		' The loss multiplier set gets two Y groups. The pop-up shows "Losses Change with
		' Diameter" only once it holds data points.
		mvarLossMultipliers = New RawDataSet
		With mvarLossMultipliers 'default to one set of x-y data
			.ResetNumYGroups(2)
			.XUnits = "None"
			.YUnits(1) = "None"
			.YUnits(2) = "None"
		End With
		' A multiplier of 1 leaves losses unscaled until the user enters another value.
		mvarLossMultiplierValue = 1.0#
		mvarUserCvKv_XtInfo = New RawDataSet
		With mvarUserCvKv_XtInfo 'default to one set of x-y data
			.ResetNumYGroups(1)
			.YUnits(1) = "None"
		End With
		mvarOptimizeFlag = 0 'costs not optimized
		ClearConstraints() 'no constraints
		JctCostDBDesc = "NA"
		'set properties to default values
		RefDensityType = refdensityEnum.NoCorrection 'default to no specific gravity corrections
		RefDensityUserUnits = "None" 'no defaults or units
		PctDependentValues = 0 'Not applicable
		TransientSpecialCondition = 0 'no transient special condition value
		'type of output to be written to transient output file
		mvarTransientData(0) = New RawDataSet
		With mvarTransientData(0)
			.ResetNumYGroups(1)
			.XUnits = ParameterData.PreferredUnits(24) 'output in Time units
			.YUnits(1) = "None" 'default units not specified
		End With
		mvarTransientData(1) = New RawDataSet
		With mvarTransientData(1)
			.ResetNumYGroups(1)
			.XUnits = ParameterData.PreferredUnits(24) 'output in Time units
			.YUnits(1) = "None" 'default units not specified
		End With
		AbsoluteTime = 1 'use absolute time (rather than time from start)
		' Slot 0 carries the repetition increment and slot 1 is unused.
		mvarRepeatTransient(0) = 0 'repetition increment
		mvarRepeatTransient(1) = 0 'not used
		JctHasPipeValues = False 'Valve has no pipe values (lengths, diameters etc.)
		JctHasRestrictedArea = True 'Restricted area applies
		JctHasConstraints = True 'sizing contraints are applicable
		JctHasEvents = False 'no additonal junction events
		JctHasCostData = True 'cost data applies
		JctSupportsSpecialCondition = True 'Special condition applies
		JctSupportsTransientData = False 'No transient junction events
		JctSupportsTransientDataInOutfile = False 'Transient events not written to out file
		JctSupportsReferencePressure = False 'reference pressure doesn't apply
		JctDirectionalType = True 'Relief Valve uses branchfrom and BranchTo variables
		NumTransientOutput = 0 'no junction output required for transient files
		NumTransientDataTypes = 0 'requires 0 data values
		OpeningType = 0
		ClosingType = 0
		PresetProfileType = 0
		Balanced = True
		VariableDataType = 0
		OverPressure = 0
		OverPressureUnits = "None"
		BlowdownPressure = 0
		BlowdownPressureUnits = "None"
		UseRemoteSensing = False
		RemoteLocationType = 0
		UseSurgeAnticipation = False
		RemoteSetpointHigh = 0
		RemoteSetpointHighUnits = "None"
		RemoteSetpointLow = 0
		RemoteSetpointLowUnits = "None"
		ApplyOpeningRate_SurgeAnticipationOnly = False
		CdADataSource = effectiveorfareaSourceEnum.API526
		API526Designation = api526DesignationEnum.D
		mvarFlowArea = 0
		mvarFlowAreaUnits = "None"
		SwitchRVToPressureControl = False
		' Start with a single rate point. ReDim without Preserve clears any earlier rate data and
		' sets the max rates to 0.
		NumberofRateDataPoints = 1
		ReDim FromRatePercent(NumberofRateDataPoints)
		ReDim ToRatePercent(NumberofRateDataPoints)
		ReDim MaxUserClosingRate(NumberofRateDataPoints)
		ReDim MaxUserOpeningRate(NumberofRateDataPoints)
		' The single default point runs from 100 percent down to 0 percent.
		FromRatePercent(1) = 100.0#
		ToRatePercent(1) = 0.0#
		ApplyClosingRate = False
		ApplyOpeningRate = False
		FillingDrainingVentable = False
		FillingDrainingCdArea = ZERO_
		FillingDrainingCdAreaUnits = "None"
		FillingDrainingExternalTemperature = ZERO_
		FillingDrainingExternalTemperatureUnits = "None"
	End Sub
	''' <summary>
	''' Constraint names are 1-based. Index 0, or an index past mvarNumConstraints, is ignored
	''' without error.
	''' </summary>
	Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
		If Index > 0 And Index <= mvarNumConstraints Then mvarConstraintName(Index) = NewName
	End Sub
	''' <summary>
	''' Zero constraints means BuildJctTypeData writes no names. ReDim(1) keeps slot 1 so the
	''' pop-up's single-name lookup stays in range.
	''' </summary>
	Sub ClearConstraints()
		mvarNumConstraints = 0
		ReDim mvarConstraintName(1)
	End Sub
	' Clear all transient data for particular curve fit number
	' or completely terminate the object
	Public Overloads Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
		' After termination this slot is Nothing. It must be recreated before BuildJctTypeData
		' writes full data, which reads both slots.
		If TerminateObject Then
			mvarTransientData(Index) = Nothing
		Else
			With mvarTransientData(Index)
				.ClearAllXYData()
				.ResetNumYGroups(1)
				.XUnits = ParameterData.PreferredUnits(24)
				.YUnits(1) = "None"
			End With
		End If
	End Sub
	
	''' <summary>
	''' A reset gives three Y groups to match the three groups AddCvXtDataRow writes.
	''' </summary>
	Public Sub ClearAllCvXtData(Optional ByRef TerminateObject As Boolean = FALSE_)
		If TerminateObject Then
			mvarUserCvKv_XtInfo = Nothing
		Else
			With mvarUserCvKv_XtInfo
				.ClearAllXYData()
				.ResetNumYGroups(3)
				.XUnits = "None"
				.YUnits(1) = "None"
				.YUnits(2) = "None"
				.YUnits(3) = "None"
			End With
		End If
	End Sub
	''' <summary>
	''' Each row stores xT, Pct and Area as Y groups 1, 2 and 3 against Cv as X. The index returned
	''' by each AddXYData call is passed to the next, so the three values go together.
	''' </summary>
	Public Sub AddCvXtDataRow(ByVal Cv As Single, ByVal xT As Single, Optional ByVal Pct As Single = ZERO_, Optional ByVal Area As Single = ZERO_)
		
		If EXE_Mode Then On Error Resume Next
		Dim Index As Integer = 0
		With mvarUserCvKv_XtInfo
			Index = .AddXYData(Cv, xT, 1, -2, False)
			Index = .AddXYData(Cv, Pct, 2, Index, False)
			Index = .AddXYData(Cv, Area, 3, Index, False)
		End With
	End Sub
	
	'return a reference to the raw data
	Friend Function GetCvXtRawData() As RawDataSet
		' This returns the live data set, not a copy, so changes made by the caller affect this
		' junction.
		Return mvarUserCvKv_XtInfo
	End Function
	
	
	
	''' <summary>
	''' Writes one field per value, each preceded by a comma, so the result starts with a comma. For
	''' example, defaults begin ",1,0," for ValveType and LossType. A reader depends on position, so
	''' fields must not be reordered. CustomJctDataOnly drops the optimisation, constraint, cost,
	''' transient, remote sensing and surge anticipation fields, so the reader must know which form
	''' was written.
	''' </summary>
	Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = FALSE_) As String
		Dim CD As New StringBuilder
		Dim Index As Integer
		
		If EXE_Mode Then On Error Resume Next
		CD.Append("")
		CD.Append("," & CDecimalWrite(ToSTR(ValveType)))
		CD.Append("," & CDecimalWrite(ToSTR(LossType)))
		CD.Append("," & CDecimalWrite(ToSTR(PressureType)))
		CD.Append("," & PressureUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(FlowType)))
		CD.Append("," & FlowUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
		CD.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
		' The count goes before the constants so a reader knows how many values follow. The same
		' pattern is used for constraints and rate data points.
		CD.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
		For I_Object As Integer = 0 To NumCurveFitConsts - 1
			CD.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(I_Object))))
		Next I_Object
		CD.Append("," & CDecimalWrite(ToSTR(ValveState)))
		CD.Append("," & CDecimalWrite(ToSTR(CrackPressureType)))
		CD.Append("," & CDecimalWrite(ToSTR(CrackPressure)))
		CD.Append("," & CrackPressureUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(BackPressure)))
		CD.Append("," & BackPressureUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
		CD.Append("," & RestrictedAreaUnits.Trim)
		'===========================================================================
		'Extended Data Starts Here
		CD.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
		CD.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
		CD.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
		CD.Append("," & mvarBaseAreaUnits.Trim)
		CD.Append("," & mvarLossMultipliers.BuildDataSetData(True))
		If Not CustomJctDataOnly Then
			CD.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
			' Names follow their count. Only slots 1 to mvarNumConstraints are written.
			CD.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
			For I_Object As Integer = 1 To mvarNumConstraints
				CD.Append("," & RemoveFluidComma(mvarConstraintName(I_Object), "", True))
			Next I_Object
			CD.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
		End If
		CD.Append("," & CDecimalWrite(ToSTR(FD)))
		CD.Append("," & CDecimalWrite(ToSTR(FL)))
		CD.Append("," & CDecimalWrite(ToSTR(ID)))
		CD.Append("," & IDUnits.Trim)
		If Not CustomJctDataOnly Then
			CD.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
			CD.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
			CD.Append("," & mvarTransientData(0).BuildDataSetData(True))
			CD.Append("," & mvarTransientData(1).BuildDataSetData(True))
			
		End If
		CD.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
		CD.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
		CD.Append("," & RefDensityUserUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(OpeningType)))
		CD.Append("," & CDecimalWrite(ToSTR(ClosingType)))
		CD.Append("," & CBooleanWrite(Balanced))
		CD.Append("," & CDecimalWrite(VariableDataType))
		CD.Append("," & CDecimalWrite(ToSTR(OverPressure)))
		CD.Append("," & OverPressureUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(BlowdownPressure)))
		CD.Append("," & BlowdownPressureUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(PresetProfileType)))
		If Not CustomJctDataOnly Then
			CD.Append("," & CBooleanWrite(UseRemoteSensing))
			CD.Append("," & CDecimalWrite(ToSTR(RemotePipeNumber)))
			CD.Append("," & CDecimalWrite(ToSTR(RemoteLocationType)))
		End If
		
		CD.Append("," & CDecimalWrite(ToSTR(ApplyClosingRate)))
		CD.Append("," & CDecimalWrite(ToSTR(ApplyOpeningRate)))
		' Each rate point writes four values in order: from percent, to percent, max closing rate,
		' max opening rate. One point adds five fields including the count.
		CD.Append("," & CDecimalWrite(ToSTR(NumberofRateDataPoints)))
		For Index = 1 To NumberofRateDataPoints
			CD.Append("," & CDecimalWrite(ToSTR(FromRatePercent(Index)))) 'They may change later....
			CD.Append("," & CDecimalWrite(ToSTR(ToRatePercent(Index))))
			CD.Append("," & CDecimalWrite(ToSTR(MaxUserClosingRate(Index))))
			CD.Append("," & CDecimalWrite(ToSTR(MaxUserOpeningRate(Index))))
		Next Index
		
		If Not CustomJctDataOnly Then
			CD.Append("," & CBooleanWrite(UseSurgeAnticipation))
			CD.Append("," & CDecimalWrite(ToSTR(RemoteSetpointHigh)))
			CD.Append("," & RemoteSetpointHighUnits)
			CD.Append("," & CDecimalWrite(ToSTR(RemoteSetpointLow)))
			CD.Append("," & RemoteSetpointLowUnits)
			CD.Append("," & ApplyOpeningRate_SurgeAnticipationOnly)
		End If
		
		CD.Append("," & ToSTR(CInt(CdADataSource)))
		CD.Append("," & ToSTR(CInt(API526Designation)))
		CD.Append("," & CDecimalWrite(ToSTR(mvarFlowArea)))
		CD.Append("," & mvarFlowAreaUnits.Trim)
		CD.Append("," & mvarUserCvKv_XtInfo.BuildDataSetData(True))
		CD.Append("," & CDecimalWrite(ToSTR(ExitTemperature)))
		CD.Append("," & ExitTemperatureUnits.Trim)
		
		CD.Append("," & CBooleanWrite(CBool(ToSTR(FillingDrainingVentable))))
		CD.Append("," & CDecimalWrite(ToSTR(FillingDrainingCdArea)))
		CD.Append("," & FillingDrainingCdAreaUnits.Trim)
		CD.Append("," & CDecimalWrite(ToSTR(FillingDrainingExternalTemperature)))
		CD.Append("," & FillingDrainingExternalTemperatureUnits.Trim)
		Return CD.ToString
	End Function
	
	''' <summary>
	''' Keeps the shared raw data reference in step with LossType. Loss types 2 and 3 always use raw
	''' data. Types 5 and 8 use it only when VariableDataType is nonzero. Every other type drops the
	''' reference. RawDataKey is ByRef, and becomes "None" whenever the reference is dropped or
	''' cannot be added.
	''' </summary>
	Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
		Dim Success As Integer
		
		If EXE_Mode Then On Error Resume Next
		' With no key there is nothing to add or remove.
		If EmptyString(RawDataKey) Then Exit Sub
		Select Case LossType
			Case 2, 3
				Success = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
				' A zero result means the reference was not added, so the junction stops pointing
				' at the key.
				If Success = 0 Then RawDataKey = "None"
			Case 5, 8
				If VariableDataType = 0 Then
					RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
					RawDataKey = "None"
				Else
					Success = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
					If Success = 0 Then RawDataKey = "None"
				End If
			Case Else
				RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
				RawDataKey = "None"
		End Select
	End Sub
	
	
	
	''' <summary>
	''' Builds the pop-up or label lines in slots 1 to NumLines of a 31-slot array. Slot 0 stays
	''' empty. TypeFlag 2 adds the detail-only lines: special condition None, FD, FL, valve
	''' diameter, loss multiplier, and the pipe-based base area texts.
	''' </summary>
	Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
		Dim UnknownText As String
		Dim SepChar As String
		Dim MaxLines As Integer
		Dim Index As Integer
		Dim NumLines As Integer
		If EXE_Mode Then On Error Resume Next
		' The separator in the constants list must differ from the decimal mark. The comma type is
		' used unless it equals DecimalSymbol, in which case the colon type is used.
		If DecimalSymbol <> GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma) Then
			SepChar = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
		Else
			SepChar = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
		End If
		
		UnknownText = "Unspecified"
		
		'Set maximum number of lines in pop-up text
		MaxLines = 30 'set here...keep track of number lines in routine below
		
		Dim JctPopUpText(MaxLines) As String
		Dim LineId(MaxLines) As Integer
		
		'Start building popup!
		NumLines = 0
		' Special condition 0 is shown only in the detailed form. Other unlisted values add no
		' line.
		Select Case Parent.SpecialCondition
			Case 0
				If TypeFlag = 2 Then
					NumLines = NumLines + 1
					JctPopUpText(NumLines) = "Special Condition: None"
					LineId(NumLines) = 101
				End If
			Case 2
				NumLines = NumLines + 1
				JctPopUpText(NumLines) = "Special Condition: Failed Open"
				LineId(NumLines) = 101
			Case 1
				NumLines = NumLines + 1
				JctPopUpText(NumLines) = "Special Condition: Closed"
				LineId(NumLines) = 101
				
			Case 5
				NumLines = NumLines + 1
				JctPopUpText(NumLines) = "Special Condition: Ignore"
				LineId(NumLines) = 101
				
		End Select
		
		Select Case ValveType
			Case 1
				NumLines = NumLines + 1
				LineId(NumLines) = 106
				JctPopUpText(NumLines) = "Valve Type: Relief Valve (Internal)"
			Case 2
				NumLines = NumLines + 1
				LineId(NumLines) = 106
				JctPopUpText(NumLines) = "Valve Type: Relief Valve (At Exit)"
			Case 3
				NumLines = NumLines + 1
				LineId(NumLines) = 106
				JctPopUpText(NumLines) = "Valve Type: Relief Valve (Inline Exit)"
				
		End Select
		If UnitsExist(BackPressureUnits) Then
			NumLines = NumLines + 1
			LineId(NumLines) = 108
			JctPopUpText(NumLines) = "Exit Pressure= " & ToSTR(BackPressure) & _
				" " & Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily(), BackPressureUnits)
		End If
		
		If UnitsExist(ExitTemperatureUnits) Then
			NumLines = NumLines + 1
			LineId(NumLines) = 134
			JctPopUpText(NumLines) = "Exit Temperature= " & ToSTR(ExitTemperature) & _
				" " & Units_Mod.GetCustomDisplayUnit(7, ExitTemperatureUnits)
		End If
		
		NumLines = NumLines + 1
		LineId(NumLines) = 125
		' This line is always added, whatever the other settings.
		If Balanced Then
			JctPopUpText(NumLines) = "Constant Backpressure (balanced): Yes"
		Else
			JctPopUpText(NumLines) = "Constant Backpressure (balanced): No"
		End If
		
		If UnitsExist(OverPressureUnits) Then
			NumLines = NumLines + 1
			LineId(NumLines) = 127
			JctPopUpText(NumLines) = "Overpressure= " & ToSTR(OverPressure) & " " & OverPressureUnits
		End If
		
		
		If UnitsExist(CrackPressureUnits) Then
			NumLines = NumLines + 1
			LineId(NumLines) = 107
			JctPopUpText(NumLines) = "Set  Pressure= " & ToSTR(CrackPressure) & _
				" " & CrackPressureUnits
		End If
		If UnitsExist(BlowdownPressureUnits) Then
			NumLines = NumLines + 1
			LineId(NumLines) = 127
			JctPopUpText(NumLines) = "Blowdown Pressure= " & ToSTR(BlowdownPressure) & _
				" " & BlowdownPressureUnits
		End If
		Select Case LossType
			Case 0, 7
				' A value below zero hides the line, so a negative user value means not entered.
				If mvarUserLossValue >= ZERO_ Then
					NumLines = NumLines + 1
					LineId(NumLines) = 102
					If LossType = 0 Then
						JctPopUpText(NumLines) = "Cv= " & ToSTR(mvarUserLossValue)
					Else
						JctPopUpText(NumLines) = "Kv= " & ToSTR(mvarUserLossValue)
					End If
				End If
				
			Case 1
				If mvarUserLossValue >= ZERO_ Then
					NumLines = NumLines + 1
					LineId(NumLines) = 102
					JctPopUpText(NumLines) = "K= " & ToSTR(mvarUserLossValue)
				End If
			Case 2, 3, 5, 8 'kvalue = f(flow), kvalue = f(reynolds)
				NumLines = NumLines + 1
				LineId(NumLines) = 102
				JctPopUpText(NumLines) = Junction_Mod.PopupCommonString(LossType,  _
					PressureType,  _
					FlowType, Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits),  _
					Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits))
				NumLines = NumLines + 1
				LineId(NumLines) = 105
				' CurveFitType 1 and -2 list the constants. Type 2 shows interpolated data
				' instead. Any other type leaves this counted line empty.
				If CurveFitType = 1 Or CurveFitType = -2 Then
					If NumCurveFitConsts = ZERO_ Then
						JctPopUpText(NumLines) = "Constants= " & UnknownText
					Else
						JctPopUpText(NumLines) = "Constants= " & ToSTR(CurveFitConstant(0))
						For Index = 1 To NumCurveFitConsts - 1
							JctPopUpText(NumLines) = JctPopUpText(NumLines) & SepChar & ToSTR(CurveFitConstant(Index))
						Next Index
					End If
				ElseIf CurveFitType = 2 Then 
					JctPopUpText(NumLines) = "Loss Data: X-Y Interpolated"
				End If
		End Select
		
		Select Case LossType
			Case 0, 5, 7, 8
				' For these loss types the restricted area field is shown as xT. The CdA line
				' further down is separate.
				If mvarRestrictedArea >= ZERO_ Then
					NumLines = NumLines + 1
					JctPopUpText(NumLines) = "xT= " & ToSTR(mvarRestrictedArea)
					LineId(NumLines) = 109
				End If
				
				
				'Extended junction data included in popup only if formed by juncs - popups
				'Filled by Screen Labels when the screen is formed
				If TypeFlag = 2 Then
					If FD >= ZERO_ Then
						NumLines = NumLines + 1
						JctPopUpText(NumLines) = "FD= " & ToSTR(FD)
						LineId(NumLines) = 115
					End If
					
					If FL >= ZERO_ Then
						NumLines = NumLines + 1
						JctPopUpText(NumLines) = "FL= " & ToSTR(FL)
						LineId(NumLines) = 116
					End If
					
					If UnitsExist(IDUnits) Then
						NumLines = NumLines + 1
						JctPopUpText(NumLines) = "Valve Diameter= " & ToSTR(ID) & " " & Units_Mod.GetCustomDisplayUnit(10, IDUnits)
						LineId(NumLines) = 117
					End If
					
					'----------------------------------------------------
					
				End If
		End Select
		If TypeFlag = 2 Then
			' add loss multiplier if entered
			If mvarLossMultipliers.NumDataPoints > ZERO_ Then
				NumLines = NumLines + 1
				LineId(NumLines) = 112
				JctPopUpText(NumLines) = "Losses Change with Diameter"
			End If
		End If
		' A user base area or diameter (types 2 and 3) always shows. Pipe-based types show only in
		' the detailed form.
		If mvarBaseAreaType = 2 Or mvarBaseAreaType = 3 Or TypeFlag = 2 Then
			NumLines = NumLines + 1
			LineId(NumLines) = 110
			Select Case BaseAreaType
				Case 2
					JctPopUpText(NumLines) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits)
				Case 3
					JctPopUpText(NumLines) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits)
				Case 0
					If TypeFlag = 2 Then JctPopUpText(NumLines) = "Base Area= Upstream Pipe Area"
				Case 1
					If TypeFlag = 2 Then JctPopUpText(NumLines) = "Base Area= Downstream Pipe Area"
				Case 4
					If TypeFlag = 2 Then JctPopUpText(NumLines) = "Base Area= Upstream Pipe Area Reduced"
				Case 5
					If TypeFlag = 2 Then JctPopUpText(NumLines) = "Base Area= Downstream Pipe Area Reduced"
			End Select
		End If
		
		' If no CdA units are set, a placeholder appears only for loss type 1 in the detailed
		' form.
		If UnitsExist(RestrictedAreaUnits) Then
			NumLines = NumLines + 1
			JctPopUpText(NumLines) = "CdA= " & ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
			LineId(NumLines) = 109
		ElseIf TypeFlag = 2 Then 
			Select Case LossType
				Case 1
					NumLines = NumLines + 1
					JctPopUpText(NumLines) = "CdA= " & UnknownText
					LineId(NumLines) = 109
			End Select
		End If
		
		' With sizing active, flag 5 shows Sized, 3 shows Cost Used in Sizing, 2 shows Cost Report
		' Only, and anything else shows None. Without sizing, only the cost report status is
		' shown, and only when full cost info is enabled.
		If IsAutomatedSizingUsedAny() Then
			Select Case mvarOptimizeFlag
				Case 5
					NumLines = NumLines + 1
					LineId(NumLines) = 111
					JctPopUpText(NumLines) = "Sizing Level= Sized"
				Case 2, 3
					NumLines = NumLines + 1
					LineId(NumLines) = 111
					If mvarOptimizeFlag = 3 Then
						JctPopUpText(NumLines) = "Sizing Level= Cost Used in Sizing"
					Else
						JctPopUpText(NumLines) = "Sizing Level= Cost Report Only"
					End If
				Case Else
					NumLines = NumLines + 1
					LineId(NumLines) = 111
					JctPopUpText(NumLines) = "Sizing Level= None"
			End Select
			
			NumLines = NumLines + 1
			LineId(NumLines) = 113
			JctPopUpText(NumLines) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
			' A constraint name is added only when there is exactly one, taken from slot 1.
			If NumConstraints = 1 Then JctPopUpText(NumLines) = JctPopUpText(NumLines) & " (" & mvarConstraintName(1) & ")"
		Else
			If ShowFullCostInfo() Then
				Select Case mvarOptimizeFlag
					Case 2
						NumLines = NumLines + 1
						LineId(NumLines) = 111
						JctPopUpText(NumLines) = "Cost Report= Included"
					Case Else
						NumLines = NumLines + 1
						LineId(NumLines) = 111
						JctPopUpText(NumLines) = "Cost Report= Not Included"
				End Select
			End If
		End If
		
		' Callers read slots 1 to NumJctTypePopUpLines of the returned array. The array is always
		' 31 slots long, whatever the count.
		NumJctTypePopUpLines = NumLines
		FillJctTypePopUp = JctPopUpText
		
	End Function
End Class
