' Holds part of the valve junction's instance logic: changing valve-specific parameters by ID,
' reading diameter-based multipliers from the loss multiplier dataset, working out the base area,
' keeping constraint names, listing property definitions, and saving and restoring the
' junction-type MD parameters. Each Get*MultiplierFromDiameter function scales its diameter by
' lossMultDiamUnitFactor, which SetLossMultDiamUnitFactor sets from that dataset's x units.
' ResetJctTypeMDToTempSettings replays the snapshot that MakeTempJctTypeMDSettings stores in
' mvarMDStore. GetPropertyDefinedString works as a cursor: the caller passes PrevLineNumber back
' in on each call to walk the definition list.
Option Strict Off
Option Explicit On

Partial Friend Class Valve
	
	'Valve jct (specific) variables
	
	Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
		' Every parameter ID follows one pattern: copy the current value into a local, let
		' ChangeSingleValue or ChangeIntegerValue apply ChangeCode with the new value, then
		' range-check the local and store it only if it passes. The result is chngerrNone,
		' chngerrParamValueInvalid, chngerrParamConflict (the parameter does not apply to the
		' current loss type or settings) or chngerrInvalidParamID. When EXE_Mode is set, runtime
		' errors are skipped and execution continues with the next statement.
		If EXE_Mode Then On Error Resume Next
		Dim loc_SingleParam As Single
		Dim loc_IntParam As Integer
		Dim Error_Num As ChangeObjErrorEnum
		Error_Num = ChangeObjErrorEnum.chngerrNone
		
		Select Case PrameterID
			' Special condition only checks that NewIntParam is 0 or 1 and writes no field, so a
			' valid value leaves the valve unchanged.
			Case ChangeParamsEnum.prmPipeSpecialCond
				loc_IntParam = NewIntParam
				If (loc_IntParam = 0 Or loc_IntParam = 1) Then
					Error_Num = ChangeObjErrorEnum.chngerrNone
				Else
					Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmPipeOptLevel
				' An OptimizeFlag of -1 blocks any change. Otherwise only 0, 2 and 3 are stored,
				' so a result of 1 is rejected even when ChangeIntegerValue succeeded.
				If (OptimizeFlag <> -1) Then
					loc_IntParam = OptimizeFlag
					ChangeIntegerValue(ChangeCode, NewIntParam, loc_IntParam, Error_Num)
					If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
						Select Case loc_IntParam
							Case 0, 2, 3
								OptimizeFlag = loc_IntParam
							Case Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
						End Select
					End If
				Else
					Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvLossValue
				Select Case LossType
					Case LossTypeEnum.lsValveCurve, LossTypeEnum.lsCdA, LossTypeEnum.lsValveOpenSpec
						' SetInfo gets the value from before the change here and the final
						' LossValueUser afterwards. When the change is rejected, that final value
						' is still the old one.
						If Not (SetInfo Is Nothing) Then SetInfo.ParamPreviousValue = LossValueUser
						loc_SingleParam = LossValueUser
						ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
						If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
							If (loc_SingleParam > 0) Then
								LossValueUser = loc_SingleParam
							Else
								' Zero is allowed only for the CdA loss type; curve and open-spec
								' values must be strictly positive. For example, 0 with
								' lsValveCurve returns chngerrParamValueInvalid and keeps
								' LossValueUser as it was.
								If ((loc_SingleParam = 0) And (LossType = LossTypeEnum.lsCdA)) Then
									LossValueUser = loc_SingleParam
								Else
									Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
								End If
							End If
						End If
						If Not (SetInfo Is Nothing) Then SetInfo.ParamInfo.Value = CStr(LossValueUser)
					Case Else
						Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End Select
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvRestrictArea
				' Units are set before the value is checked, so RestrictedAreaUnits changes even
				' if the value is then rejected. With no units given, valid existing units are
				' kept; otherwise the solver units at index 1 are used.
				If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
					If Not (UnitsExist(RestrictedAreaUnits)) Then
						RestrictedAreaUnits = SolverUnits(1)
					End If
				Else
					RestrictedAreaUnits = NewUnitsParam
				End If
				loc_SingleParam = RestrictedArea
				ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
				If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
					If (loc_SingleParam > 0) Then
						RestrictedArea = loc_SingleParam
					Else
						Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvOpenPercentage
				If ((ValveSource = valveSourceEnum.valveSourceUser) Or (ValveSource = valveSourceEnum.valveSourceCharacteristic)) And ((LossType = LossTypeEnum.lsValveCurve) Or (LossType = LossTypeEnum.lsValveOpenSpec)) Then
					' Percent open can change only for user or characteristic valve data, a curve
					' or open-spec loss type, and CvKvFromTable equal to 1. A value in (0, 100]
					' also replaces LossValueUser with the OpenPctInfo column 1 value interpolated
					' at that percentage.
					If (CvKvFromTable = 1) Then
						loc_SingleParam = PctOpen
						ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
						If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
							If (loc_SingleParam > 0 And loc_SingleParam <= 100) Then
								PctOpen = loc_SingleParam
								LossValueUser = OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0)
							Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
							End If
						End If
					Else
						Error_Num = ChangeObjErrorEnum.chngerrParamConflict
					End If
				Else
					Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvBackPres
				' Back pressure applies only when ExitType is -1; any other exit type returns a
				' conflict.
				If (ExitType = -1) Then
					If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
						If Not (UnitsExist(BackPressureUnits)) Then
							BackPressureUnits = SolverUnits(6)
						End If
					Else
						BackPressureUnits = NewUnitsParam
					End If
					loc_SingleParam = BackPressure
					ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
					If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
						If (loc_SingleParam > 0) Then
							BackPressure = loc_SingleParam
						Else
							' A non-positive entry is still accepted when its conversion to psia
							' is positive, which allows units whose zero is not absolute. The
							' stored value stays in the entered units, not psia.
							Dim LocalBackPres As Single
							LocalBackPres = ConvertPressure(loc_SingleParam, BackPressureUnits, "psia", -1)
							If (LocalBackPres > 0) Then
								BackPressure = loc_SingleParam
							Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
							End If
						End If
					End If
				Else
					Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvBackTemp
				' Back temperature needs both heat transfer modeled and ExitType -1.
				If (IsHeatTransferModeled() And ExitType = -1) Then
					If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
						If Not (UnitsExist(BackTemperatureUnits)) Then
							BackTemperatureUnits = SolverUnits(7)
						End If
					Else
						BackTemperatureUnits = NewUnitsParam
					End If
					loc_SingleParam = BackTemperature
					ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
					If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
						If (loc_SingleParam > 0) Then
							BackTemperature = loc_SingleParam
						Else
							Dim LocalBackTemp As Single
							' The same rule as back pressure, using Rankine. For example, 0 in
							' deg. F converts to a positive Rankine value, so 0 is stored as
							' entered.
							LocalBackTemp = ConvertTemperature(loc_SingleParam, BackTemperatureUnits, "deg. R")
							If (LocalBackTemp > 0) Then
								BackTemperature = loc_SingleParam
							Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
							End If
						End If
					End If
				Else
					Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End If
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvXt
				Select Case LossType
					Case LossTypeEnum.lsValveCurve, LossTypeEnum.lsValveOpenSpec
						' XT is read and written through its diaInput variant. XtSet does the
						' storing, not a direct field write.
						loc_SingleParam = XT(diaChangeEnum.diaInput)
						ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
						If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
							If (loc_SingleParam > 0) Then
								XtSet(loc_SingleParam, diaChangeEnum.diaInput)
							Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
							End If
						End If
					Case Else
						Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End Select
				ChangeJctSpecificParams = Error_Num
				
			Case ChangeParamsEnum.prmJctVlvCdA
				Select Case LossType
					Case LossTypeEnum.lsCdA, LossTypeEnum.lsDimRatio
						' Writes the same RestrictedArea and RestrictedAreaUnits as
						' prmJctVlvRestrictArea, but only for the CdA and dimension-ratio loss
						' types.
						If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
							If Not (UnitsExist(RestrictedAreaUnits)) Then
								RestrictedAreaUnits = SolverUnits(1)
							End If
						Else
							RestrictedAreaUnits = NewUnitsParam
						End If
						loc_SingleParam = RestrictedArea
						ChangeSingleValue(ChangeCode, NewSingleParam, loc_SingleParam, Error_Num)
						If (Error_Num = ChangeObjErrorEnum.chngerrNone) Then
							If (loc_SingleParam > 0) Then
								RestrictedArea = loc_SingleParam
							Else
								Error_Num = ChangeObjErrorEnum.chngerrParamValueInvalid
							End If
						End If
					Case Else
						Error_Num = ChangeObjErrorEnum.chngerrParamConflict
				End Select
				ChangeJctSpecificParams = Error_Num
				
			Case Else
				Error_Num = ChangeObjErrorEnum.chngerrInvalidParamID
				ChangeJctSpecificParams = Error_Num
		End Select
	End Function
	
	Function RemoveNonCustomData(ByRef InString As String) As String
		If EXE_Mode Then On Error Resume Next
		Dim stringPos As Integer
		Dim i As Integer
		
		RemoveNonCustomData = InString
		'Trim off defined curve fit parameters
		stringPos = 23 + NumCurveFitConsts
		' Empties two adjacent comma-separated fields, at position 23 + NumCurveFitConsts and the
		' next one. For example, with NumCurveFitConsts = 5, fields 28 and 29 (as
		' NullFieldInString counts them) are nulled and the rest of the string is kept.
		RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, stringPos, sepTypeEnum.SepTypeComma)
		i = stringPos + 1
		RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, i, sepTypeEnum.SepTypeComma)
	End Function
	
	Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
		If EXE_Mode Then On Error Resume Next
		Dim ReturnValueFT As Single
		Dim LocalDiam As Single
		' The factor turns feet into the dataset's x units. It is set by
		' SetLossMultDiamUnitFactor, so that must run again whenever mvarLossMultipliers or its x
		' units change.
		LocalDiam = lossMultDiamUnitFactor * LocalDiamFt
		'%%%** Need to interogate valve's mvarLossMultipliers dataset to find the units for the diameter data
		'%%%** The problem is that the dataset can have more than x and Loss Multiplier Data columns.
		'%%%** Also, the x units may not be feet. Therefore need to assume that fractional units between
		'%%%**    the x variables are the same.
		ReturnValueFT = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 1, True, False, 0)
		
		' Results below the GetSpecialOutputFlags(0, True) threshold are returned as
		' GetSpecialOutputFlags(3, False). Other negative results are clamped to 0, and
		' non-negative results pass through unchanged.
		If (ReturnValueFT < GetSpecialOutputFlags(0, True)) Then
			GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		Else
			If (ReturnValueFT < 0) Then
				GetLossMultiplierFromDiameter = 0
			Else
				GetLossMultiplierFromDiameter = ReturnValueFT
			End If
		End If
	End Function
	
	''' <summary>
	''' Same lookup and clamping as GetLossMultiplierFromDiameter, but reading column 3 of
	''' mvarLossMultipliers instead of column 1.
	''' </summary>
	Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		If EXE_Mode Then On Error Resume Next
		
		Dim ReturnValueCDAFT As Single
		Dim LocalDiam As Single
		LocalDiam = lossMultDiamUnitFactor * LocalDiamFt
		'%%%** Need to interogate valve's mvarLossMultipliers dataset to find the units for the diameter data
		'%%%** The problem is that the dataset can have more than x and Loss Multiplier Data columns.
		'%%%** Also, the x units may not be feet. Therefore need to assume that fractional units between
		'%%%**    the x variables are the same.
		ReturnValueCDAFT = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 3, True, False, 0)
		
		If (ReturnValueCDAFT < GetSpecialOutputFlags(0, True)) Then
			GetCdAMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		Else
			If (ReturnValueCDAFT < 0) Then
				GetCdAMultiplierFromDiameter = 0
			Else
				GetCdAMultiplierFromDiameter = ReturnValueCDAFT
			End If
		End If
	End Function
	
	''' <summary>
	''' Same lookup and clamping, reading column 5.
	''' </summary>
	Function GetFLMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		If EXE_Mode Then On Error Resume Next
		
		Dim ReturnValueFLFT As Single
		Dim LocalDiam As Single
		LocalDiam = lossMultDiamUnitFactor * LocalDiamFt
		'%%%** Need to interogate valve's mvarLossMultipliers dataset to find the units for the diameter data
		'%%%** The problem is that the dataset can have more than x and Loss Multiplier Data columns.
		'%%%** Also, the x units may not be feet. Therefore need to assume that fractional units between
		'%%%**    the x variables are the same.
		ReturnValueFLFT = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 5, True, False, 0)
		
		If (ReturnValueFLFT < GetSpecialOutputFlags(0, True)) Then
			GetFLMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		Else
			If (ReturnValueFLFT < 0) Then
				GetFLMultiplierFromDiameter = 0
			Else
				GetFLMultiplierFromDiameter = ReturnValueFLFT
			End If
		End If
	End Function
	
	''' <summary>
	''' Same lookup and clamping, reading column 7.
	''' </summary>
	Function GetIDMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		If EXE_Mode Then On Error Resume Next
		
		Dim ReturnVal As Single
		Dim LocalDiam As Single
		LocalDiam = lossMultDiamUnitFactor * LocalDiamFt
		'%%%** Need to interogate valve's mvarLossMultipliers dataset to find the units for the diameter data
		'%%%** The problem is that the dataset can have more than x and Loss Multiplier Data columns.
		'%%%** Also, the x units may not be feet. Therefore need to assume that fractional units between
		'%%%**    the x variables are the same.
		ReturnVal = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 7, True, False, 0)
		
		If (ReturnVal < GetSpecialOutputFlags(0, True)) Then
			GetIDMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		Else
			If (ReturnVal < 0) Then
				GetIDMultiplierFromDiameter = 0
			Else
				GetIDMultiplierFromDiameter = ReturnVal
			End If
		End If
	End Function
	
	Sub SetLossMultDiamUnitFactor()
        Dim lowCalcData As RawDataSet

        lowCalcData = mvarLossMultipliers
        ' When the dataset's x units are not recognised, the factor is 1, so diameters in feet go
        ' to the table unscaled.
        If UnitsExist(lowCalcData.XUnits) Then
            lossMultDiamUnitFactor = Convert_From_Feet(lowCalcData.XUnits)
        Else
            lossMultDiamUnitFactor = 1
        End If

        lowCalcData = Nothing
	End Sub
	
	Private Sub CalcBaseArea()
        ' Skipped during file load and when the parent junction index is 0.
        If LoadFlag Then Exit Sub			'Exit when reading in from file
		Dim pipeIndex As Integer
		Dim pipetag As Integer
		Dim LocalJunctionIndex As Integer
		Dim LocalBaseArea As Single
        Dim originalBaseAreaSqFt As Single
        originalBaseAreaSqFt = BaseAreaSqFt
        ' Starts at -1, so invalid user units or an unresolved pipe tag leave BaseAreaSqFt at -1
        ' unless it already held that value.
        LocalBaseArea = -1
		LocalJunctionIndex = System.Math.Abs(ParentJctIndex) 'Store local junction index value
		If (LocalJunctionIndex = 0) Then Exit Sub
		
		Select Case mvarBaseAreaType
			Case MinorLossBaseAreaEnum.mlbUser 'user specified
				If (UnitsExist(mvarBaseAreaUnits)) Then
					LocalBaseArea = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
				End If
			Case MinorLossBaseAreaEnum.mlbUserDiam 'user specified
				If (UnitsExist(mvarBaseAreaUnits)) Then
					' 0.785398175 is pi/4, so the area is pi*d^2/4 in square feet. For example, a
					' 2 ft diameter gives about 3.14 sq ft.
					LocalBaseArea = CSng(0.785398175 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2)
				End If
			Case MinorLossBaseAreaEnum.mlbAttSolverArea, MinorLossBaseAreaEnum.mlbAttReducedArea 'attached pipe actual area
				' Uses the first pipe in the junction's pipe list. Its tag may be signed, so the
				' absolute value is looked up.
				pipetag = System.Math.Abs(JctObj(LocalJunctionIndex).PipeNumber(1))
				pipeIndex = PipeIndexFromTag(pipetag) 'attached pipe index
				If (pipeIndex <> 0) Then
					If (mvarBaseAreaType = MinorLossBaseAreaEnum.mlbAttSolverArea) Then
						LocalBaseArea = PipeObj(pipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = MinorLossBaseAreaEnum.mlbAttReducedArea Then
                        LocalBaseArea = PipeObj(pipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
				End If
				' For pipe-derived area types, the user value and units are reset so that no stale
				' user input remains.
				mvarBaseAreaValue = 0
				mvarBaseAreaUnits = "None"
				
			Case MinorLossBaseAreaEnum.mlbMaxSolverArea, MinorLossBaseAreaEnum.mlbMaxReducedArea 'attached pipe max actual area
				' With two or more pipes, the pipe in slot 2 supplies the area; otherwise slot 1
				' does.
				If (JctObj(LocalJunctionIndex).NumberOfPipes > 1) Then
					pipetag = Math.Abs(JctObj(LocalJunctionIndex).PipeNumber(2)) 'Use maximum of the 2 or 3 pipes
				Else
					pipetag = Math.Abs(JctObj(LocalJunctionIndex).PipeNumber(1)) 'Use maximum of the 2 or 3 pipes
				End If
				pipeIndex = PipeIndexFromTag(pipetag) 'attached pipe index
				If (pipeIndex <> 0) Then
					If (mvarBaseAreaType = MinorLossBaseAreaEnum.mlbMaxSolverArea) Then
						LocalBaseArea = PipeObj(pipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = MinorLossBaseAreaEnum.mlbMaxReducedArea Then
                        LocalBaseArea = PipeObj(pipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
				End If
				mvarBaseAreaValue = 0
				mvarBaseAreaUnits = "None"

        End Select

        ' Assigns only on a change, so an unchanged area does not trigger a write to BaseAreaSqFt.
        If LocalBaseArea <> originalBaseAreaSqFt Then BaseAreaSqFt = LocalBaseArea
	End Sub
	
	Public Sub AddConstraint(ByRef Name As String)
		If EXE_Mode Then On Error Resume Next
		
		' Null or empty names are ignored. Other names are trimmed and appended even if the same
		' name is already there.
		If (String.IsNullOrEmpty(Name)) Then
			Exit Sub
		End If
		
		mvarNumConstraints = mvarNumConstraints + 1
		' Names are stored from index 1 to mvarNumConstraints, and index 0 is unused. ReDim
		' Preserve grows the array by one slot per call.
		ReDim Preserve mvarConstraintName(mvarNumConstraints)
		mvarConstraintName(mvarNumConstraints) = Name.Trim()
	End Sub
	Public Sub ClearConstraints()
		mvarNumConstraints = 0
        ' Resets the count to 0 and reallocates the array, discarding all stored names.
        ReDim mvarConstraintName(1)
	End Sub
	
	Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		If EXE_Mode Then On Error Resume Next
		Dim Line As Integer
		Dim AssignedCount As Integer
		
		' A PrevLineNumber of -2 clears the list. Any other negative value counts the matching
		' entries and returns that count in PrevLineNumber. A value of 0 or more returns the next
		' matching entry after it, or 0 and an empty string at the end. A ReturnStatus of 2
		' matches every status.
		If PrevLineNumber = -2 Then
			mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
			
		Else
			If PrevLineNumber < 0 Then
				Line = 1
			Else
				Line = PrevLineNumber + 1
			End If
			If Line > mvarNumPropDefs Then
				PrevLineNumber = 0
				DefinedString = ""
			Else
				AssignedCount = 0
				' For example, with statuses (1, 0, 1), ReturnStatus 1 and PrevLineNumber 1, entry
				' 2 is skipped and entry 3 is returned with PrevLineNumber set to 3. The next call
				' starts at 4, beyond the count, and returns 0.
				For Line = Line To mvarNumPropDefs
					If (mvarPropDefStatus(Line) = ReturnStatus) Or (ReturnStatus = 2) Then
						If PrevLineNumber < 0 Then
							AssignedCount = AssignedCount + 1
						Else
							If DefinitionOnly Then
								DefinedString = mvarPropDefString(Line)
							Else
								If mvarPropDefStatus(Line) = 0 Then
									DefinedString = mvarPropDefString(Line) & " = Undefined"
								Else
									DefinedString = mvarPropDefString(Line) & " = Defined"
								End If
							End If
							PrevLineNumber = Line
							Exit For
						End If
					Else
						' Reaching the last entry without a match signals the end of the walk.
						' This happens only in walk mode, not count mode.
						If Line = mvarNumPropDefs And PrevLineNumber >= 0 Then
							PrevLineNumber = 0
							DefinedString = ""
						End If
					End If
				Next Line
				If PrevLineNumber < 0 Then
					PrevLineNumber = AssignedCount
					DefinedString = ""
				End If
			End If
		End If
	End Sub
	
	
	Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
		If EXE_Mode Then On Error Resume Next
		
        Dim i As Integer

        ' ClearTempOnly just discards the snapshot. A full reset clears every parameter, then
        ' replays each stored element through SetJctTypeMDParam, so MakeTempJctTypeMDSettings must
        ' have run first.
        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If

        ClearAllJctTypeMDParams() 'Clear all parameters

        'reset all parameters
        With mvarMDStore
            For i = 1 To .NumElements
                SetJctTypeMDParam(.Element(i), True)
            Next i
        End With
	End Sub
	
	' This sub stores the current JctType MD Param settings in a temporary dynamic array
	Public Sub MakeTempJctTypeMDSettings()
		If EXE_Mode Then On Error Resume Next
		
		Dim i As Integer

        mvarMDStore = Nothing

        ' The snapshot is a fresh DynamicArray holding elements 1 to mvarNumMDParameters, in
        ' order.
        mvarMDStore = New DynamicArray
        With mvarMDStore
            For i = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(i), -1)
            Next i
        End With
	End Sub
	
	Public Sub TransferMDSettings()
		If EXE_Mode Then On Error Resume Next
		
        Dim i As Integer
        With AllJctTypeObj.JValve
            ' Copies from AllJctTypeObj.JValve and replaces this valve's list entirely; ReDim
            ' without Preserve discards the previous entries.
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For i = 1 To mvarNumMDParameters
                mvarMDParameters(i) = .MDParam(i)
            Next i
        End With
	End Sub
End Class
