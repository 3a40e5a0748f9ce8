' Holds the settings and display logic for a dead-end junction type, which is a junction that
' takes exactly one pipe. It has three jobs: the sizing/cost flag (mvarOptimizeFlag) with its cost
' library description, a selectable list of model-data parameter IDs, and a property-definition
' list. BuildJctTypeData and ParseJctTypeData write and read the two saved fields in the same
' order, and BuildJctTypeScenarioData compares those same two fields. The grid, popup and
' clipboard methods turn the flag into text. JctConnectionsOK adds entries to the definition list,
' but only after GetPropertyDefinedString has been called with -2 to reset it; later calls read
' the list back.
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Class DeadEnd
	Private mvarOptimizeFlag As Integer
	''' <summary>
	''' These IDs act as the model-data parameter IDs and as grid RowData tags. The same IDs drive
	''' the header, clipboard, popup and copy-from-grid branches.
	''' </summary>
	Private Enum jctdeadendlistItems
		jctdeadendlistSpecialCondition = 101
		jctdeadendlistOptFlag = 102
		jctdeadendlistCostDBDesc = 103
	End Enum
	Public JctCostDBDesc As String
	
	Private mvarNumMDParameters As Integer
	''' <summary>
	''' Holds the selected parameter IDs in a 1-based list, valid from slot 1 through
	''' mvarNumMDParameters. Slot 0 is never used.
	''' </summary>
	Private mvarMDParameters() As Integer
	''' <summary>
	''' Holds a snapshot of the selected parameter IDs. MakeTempJctTypeMDSettings fills it and
	''' ResetJctTypeMDToTempSettings restores from it.
	''' </summary>
	Private mvarMDStore As DynamicArray
	Private mvarTransientSpecialCondition As Integer
	Public JctHasPipeValues As Boolean
	Public JctHasRestrictedArea As Boolean
	Public JctHasConstraints As Boolean
	Public JctHasEvents As Boolean
	Public JctHasCostData As Boolean
	Public JctSupportsSpecialCondition As Boolean
	Public JctSupportsTransientData As Boolean
	
	Public JctSupportsTransientDataInOutfile As Boolean
	Public JctSupportsReferencePressure As Boolean
	Public JctDirectionalType As Boolean
	
	Public NumTransientDataTypes As Integer
	
	Public NumTransientOutput As Integer
	
	
	Public JctTypeName As String
	Public JctTypeVerNum As Integer
	Public ParentJctIndex As Integer
	Public NumJctTypePipes As Integer
	Private mvarMaxNumPipes As Integer
	Public NumJctTypePopUpLines As Integer
	Public AbsoluteTime As Integer
	Private mvarDataOrigin() As String
	Private mvarDataOriginDisplay() As String
	Private mvarNumPropDefs As Integer
	''' <summary>
	''' This array and mvarPropDefStatus run in parallel and are both 1-based. JctConnectionsOK
	''' appends to them and GetPropertyDefinedString reads them.
	''' </summary>
	Private mvarPropDefString() As String
	Private mvarPropDefStatus() As Integer
	
	Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
	Public Property TransientSpecialCondition() As Integer
		Get
			TransientSpecialCondition = mvarTransientSpecialCondition
		End Get
		Set(ByVal Value As Integer)
			mvarTransientSpecialCondition = Value
			' The new value is also pushed to the owning junction in JctObj, but only when a
			' parent index has been set (greater than 0).
			If ParentJctIndex > 0 Then
				JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
			End If
		End Set
	End Property
	
	Public ReadOnly Property NumMDParams() As Integer
		Get
			NumMDParams = mvarNumMDParameters
		End Get
	End Property
	
	Default Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
		Get
			' When EXE_Mode is True, any runtime error here is skipped and execution continues
			' with the next statement. The same guard appears at the top of most methods in this
			' class.
			If EXE_Mode = True Then On Error Resume Next
			
			' An index outside 1..count leaves the result at the Integer default of 0.
			' TransferMDSettings relies on this read.
			If Index > 0 And Index <= mvarNumMDParameters Then
				MDParam = mvarMDParameters(Index)
			End If
		End Get
	End Property
	
	Public Property OptimizeFlag() As Integer
		Get
			OptimizeFlag = mvarOptimizeFlag
		End Get
		Set(ByVal Value As Integer)
			If EXE_Mode = True Then On Error Resume Next
			
			mvarOptimizeFlag = Value
		End Set
	End Property
	
	Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
		If EXE_Mode = True Then On Error Resume Next
		
		Const PipeOptLevel As Integer = 1
		
		
		Dim ChangeErrorStatus As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone
		Select Case PrameterID
			Case ChangeParamsEnum.prmPipeOptLevel
				' An OptimizeFlag of -1 marks the flag as not changeable here, so the request is
				' rejected as an invalid value.
				If OptimizeFlag <> -1 Then
					Dim ChangeOptVar As Integer
					' ChangeIntegerValue applies ChangeCode to a copy of the flag. The result is
					' committed only after the accepted-value check, so a rejected value leaves
					' mvarOptimizeFlag as it was.
					ChangeOptVar = OptimizeFlag
					ChangeIntegerValue(ChangeCode, NewIntParam, ChangeOptVar, ChangeErrorStatus)
					If ChangeErrorStatus = ChangeObjErrorEnum.chngerrNone Then
						Select Case ChangeOptVar
							' optlevelEnum.optlevelDiscrete is not among the accepted values, so it cannot be
							' set through this call.
							Case OptimizeFlags.NoOptimization, optlevelEnum.optlevelCostReportOnly, optlevelEnum.optlevelCostInObjective
								OptimizeFlag = ChangeOptVar
							Case Else
								ChangeErrorStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
						End Select
					End If
				Else
					
					ChangeErrorStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
				End If
			Case Else
				ChangeErrorStatus = ChangeObjErrorEnum.chngerrInvalidParamID
		End Select
		ChangeJctSpecificParams = ChangeErrorStatus
	End Function
	Public Function RemoveNonCustomData(ByRef InString As String) As String
		If EXE_Mode = True Then On Error Resume Next
		
		RemoveNonCustomData = InString
	End Function
	
	''' <summary>
	''' Has three modes, chosen by PrevLineNumber. A value of -2 clears the list. Any other negative
	''' value counts the matching entries and returns that count in PrevLineNumber. A value of 0 or
	''' more returns the next match after that index, together with its index. A ReturnStatus of 2
	''' matches every status. Example with entries 1 (status 1) and 2 (status 0) and ReturnStatus 1:
	''' passing -1 returns 1; passing 0 returns entry 1 with "= Defined" and index 1; passing 1
	''' returns 0 and an empty string.
	''' </summary>
	Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		If EXE_Mode = True Then On Error Resume Next
		
		If PrevLineNumber = -2 Then
			mvarNumPropDefs = 0
			' Resizes both arrays to slots 0..10, which discards earlier entries. This call must
			' come before JctConnectionsOK writes into the arrays.
			ReDim mvarPropDefString(10)
			ReDim mvarPropDefStatus(10)
		Else
			Dim SearchStart As Integer
			If PrevLineNumber < 0 Then
				SearchStart = 1
			Else
				SearchStart = PrevLineNumber + 1
			End If
			' The list has been exhausted, or is empty. An empty list in count mode therefore also
			' returns 0 through this branch.
			If SearchStart > mvarNumPropDefs Then
				PrevLineNumber = 0
				DefinedString = ""
			Else
				Dim SearchCount As Integer
				SearchCount = 0
				Dim c1, SearchIndex As Integer
				For SearchIndex = SearchStart To mvarNumPropDefs
					If mvarPropDefStatus(SearchIndex) = ReturnStatus Or ReturnStatus = 2 Then
						If PrevLineNumber < 0 Then
							SearchCount = SearchCount + 1
						Else
							If DefinitionOnly Then
								DefinedString = mvarPropDefString(SearchIndex)
							Else
								If mvarPropDefStatus(SearchIndex) = 0 Then
									DefinedString = mvarPropDefString(SearchIndex) & " = Undefined"
								Else
									DefinedString = mvarPropDefString(SearchIndex) & " = Defined"
								End If
							End If
							PrevLineNumber = SearchIndex
							Exit For
						End If
					Else
						' The last entry did not match in iteration mode, so the end-of-list
						' signal of 0 and an empty string is returned.
						If SearchIndex = mvarNumPropDefs And PrevLineNumber >= 0 Then
							PrevLineNumber = 0
							DefinedString = ""
						End If
					End If
				Next SearchIndex
				If PrevLineNumber < 0 Then
					PrevLineNumber = SearchCount
					DefinedString = ""
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Call MakeTempJctTypeMDSettings first. When restoring, the list is cleared and each snapshot
	''' ID is re-added in its stored order through SetJctTypeMDParam. IDs already present are
	''' skipped, so duplicates do not appear.
	''' </summary>
	Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
		If EXE_Mode = True Then On Error Resume Next
		
		If ClearTempOnly = True Then
			mvarMDStore = Nothing
		Else
			ClearAllJctTypeMDParams()
			Dim ParamNumber As Integer
			With mvarMDStore
				For ParamNumber = 1 To .NumElements
					SetJctTypeMDParam(mvarMDStore(ParamNumber), True)
				Next ParamNumber
			End With
		End If
	End Sub
	
	Public Sub MakeTempJctTypeMDSettings()
		If EXE_Mode = True Then On Error Resume Next
		
		' The old snapshot is dropped before a new DynamicArray is filled, so each call replaces
		' the snapshot rather than appending to it.
		mvarMDStore = Nothing
		mvarMDStore = New DynamicArray
		Dim iMD As Integer
		
		Dim I As Integer
		With Me
			Dim endI As Integer = .mvarNumMDParameters
			For I = 1 To endI
				mvarMDStore.AddElement(.mvarMDParameters(I), -1)
			Next 
		End With
		
	End Sub
	
	''' <summary>
	''' Copies NumBefore + NumAfter IDs from CommonArray, positions 1 through that total, into a
	''' freshly sized list. For example, NumBefore 3 and NumAfter 2 copy CommonArray(1..5) into
	''' slots 1..5. CommonArray must reach that upper index.
	''' </summary>
	Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
		If EXE_Mode = True Then On Error Resume Next
		
		Dim ParamNum As Integer
		
		ParamNum = 0
		mvarNumMDParameters = NumBefore + ParamNum + NumAfter
		ReDim mvarMDParameters(mvarNumMDParameters)
		For ParamNum = 1 To NumBefore
			mvarMDParameters(ParamNum) = CommonArray(ParamNum)
		Next ParamNum
		For ParamNum = 1 To NumAfter
			mvarMDParameters(NumBefore + ParamNum) = CommonArray(NumBefore + ParamNum)
		Next ParamNum
	End Sub
	Public Sub TransferMDSettings()
		If EXE_Mode = True Then On Error Resume Next
		
		' Copies the parameter list from the shared dead-end template in AllJctTypeObj. The copy
		' goes through the MDParam indexer, one ID at a time.
		With AllJctTypeObj.JDeadEnd
			mvarNumMDParameters = .NumMDParams
			ReDim mvarMDParameters(mvarNumMDParameters)
			Dim I As Integer
			For I = 1 To mvarNumMDParameters
				mvarMDParameters(I) = .MDParam(I)
			Next I
		End With
	End Sub
	
	Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)
		If EXE_Mode = True Then On Error Resume Next
		
		' Only the sizing-level ID adds a cell, always prefixed with a tab. Any other ID appends
		' nothing to ClipSB.
		Select Case ParamNum
			Case jctdeadendlistItems.jctdeadendlistOptFlag
				If mvarOptimizeFlag = optlevelEnum.optlevelDiscrete Then
					ClipSB.Append(vbTab & "Sized")
				ElseIf mvarOptimizeFlag = optlevelEnum.optlevelCostInObjective Then 
					ClipSB.Append(vbTab & "Cost in Sizing")
				ElseIf mvarOptimizeFlag = optlevelEnum.optlevelCostReportOnly Then 
					ClipSB.Append(vbTab & "Cost Report Only")
				Else
					ClipSB.Append(vbTab & "None")
				End If
		End Select
	End Sub
	Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As String
		' Uses the same flag-to-text mapping as FillJctTypeMDGrid. For any other ModelDataID the
		' result is Nothing.
		Select Case ModelDataID
			Case jctdeadendlistItems.jctdeadendlistOptFlag
				If mvarOptimizeFlag = optlevelEnum.optlevelDiscrete Then
					GetMDParameterValue = "Sized"
				ElseIf mvarOptimizeFlag = optlevelEnum.optlevelCostInObjective Then 
					GetMDParameterValue = "Cost in Sizing"
				ElseIf mvarOptimizeFlag = optlevelEnum.optlevelCostReportOnly Then 
					GetMDParameterValue = "Cost Report Only"
				Else
					GetMDParameterValue = "None"
				End If
		End Select
	End Function
	
	Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
		If EXE_Mode = True Then On Error Resume Next
		
		' Each handled ID advances GridCol by one before writing its header, so the caller's
		' column counter stays in step. Unknown IDs leave GridCol unchanged.
		Select Case ParamNum
			Case jctdeadendlistItems.jctdeadendlistOptFlag
				GridCol = GridCol + 1
				With LocalGrid
					.Col = GridCol
					.Text = "Sizing" & vbCrLf & "Level"
					SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
				End With
			Case jctdeadendlistItems.jctdeadendlistCostDBDesc
				GridCol = GridCol + 1
				With LocalGrid
					.Col = GridCol
					.Text = "Jct. Cost" & vbCrLf & "Library"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
				End With
		End Select
	End Sub
	
	Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
		If EXE_Mode = True Then On Error Resume Next
		
		With LocalDictionary
			' Both entries are offered only when automated sizing is in use. Dictionary.Add throws
			' if either key is already present in LocalDictionary.
			If IsAutomatedSizingUsedAny() Then
				.Add(jctdeadendlistItems.jctdeadendlistOptFlag, "Sizing Level")
				.Add(jctdeadendlistItems.jctdeadendlistCostDBDesc, "Cost Library")
			End If
		End With
	End Sub
	
	Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
		' An ID counts as selected when it appears anywhere in the 1-based list. MDParamIndex
		' returns 0 when it is absent.
		JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
	End Function
	
	Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
		With LocalList
			Dim iItem As Integer
			' Each item's check state is set from whether its Value is in the selected list, so
			' items that are not in the list end up unchecked.
			For iItem = 0 To .RENVEVIAList.Count() - 1
				.SetItemChecked(iItem, JctTypeMDParamIsSelected(LocalList.RENVEVIAList.Item(iItem).Value))
			Next
		End With
	End Sub
	
	Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
		If EXE_Mode = True Then On Error Resume Next
		
		Dim ParamIndex As Integer
		Dim endI As Integer
		Dim I As Integer
		ParamIndex = MDParamIndex(Param)
		' Adding an ID that is already present does nothing, and so does removing one that is
		' absent. Additions go to the end of the list.
		If Selected = True And ParamIndex = 0 Then
			mvarNumMDParameters = mvarNumMDParameters + 1
			ReDim Preserve mvarMDParameters(mvarNumMDParameters)
			mvarMDParameters(mvarNumMDParameters) = Param
		ElseIf Selected = False And ParamIndex > 0 Then 
			' Shifts later entries down by one and then shrinks the array. Example: with
			' [101,102,103], removing 102 (index 2) moves 103 into slot 2, leaving a count of 2.
			endI = mvarNumMDParameters
			For I = ParamIndex + 1 To endI
				mvarMDParameters(I - 1) = mvarMDParameters(I)
			Next I
			mvarNumMDParameters = mvarNumMDParameters - 1
			ReDim Preserve mvarMDParameters(mvarNumMDParameters)
		End If
	End Sub
	
	Public Function MDParamIndex(ByRef Param As Integer) As Integer
		If EXE_Mode = True Then On Error Resume Next
		
		Dim Counter As Integer
		
		
		MDParamIndex = 0
		' Linear search that returns the first 1-based position where the ID is found.
		For Counter = 1 To mvarNumMDParameters
			If mvarMDParameters(Counter) = Param Then
				MDParamIndex = Counter
				Exit For
			End If
		Next Counter
	End Function
	
	Public Function GetCustomHeader() As String
		GetCustomHeader = "[Dead End List]"
	End Function
	
	Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
		If EXE_Mode = True Then On Error Resume Next
		
		Const NextSettingEnum As Integer = 1
		
		Dim TempJctDataString As String
		Dim TempTranDataString As String
		Dim TempParamDataString As String
		
		Dim TempLineString As String
		Dim TempString As String
		Dim iPipe As Integer
		Dim EndPos As Integer
		
		Dim Count As Integer
		Dim TempSingle As Single
		' Reads the flag first and the cost library description second, matching the order
		' BuildJctTypeData writes them. The Get helpers advance IPos by reference. When
		' CustomJctDataOnly is True, nothing is read and IPos is unchanged.
		If CustomJctDataOnly = False Then
			GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
			GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
			' BuildJctTypeData writes this description through RemoveFluidComma, and this read
			' passes it through AddFluidComma.
			JctCostDBDesc = AddFluidComma(TempString, True)
		End If
		
	End Sub
	
	Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
		If EXE_Mode = True Then On Error Resume Next
		
		' The name, pipe limit and special-condition code go back to the caller through the ByRef
		' arguments. The flags and cost data are then reset to defaults.
		JctName = JctTypeName
		MaxNumPipes = mvarMaxNumPipes
		SpcCond = NoSpecialConditionModel
		mvarOptimizeFlag = OptimizeFlags.NoOptimization
		
		JctCostDBDesc = "NA"
		JctHasPipeValues = False
		JctHasRestrictedArea = False
		JctHasConstraints = False
		JctHasEvents = False
		JctHasCostData = True
		JctSupportsSpecialCondition = False
		JctSupportsTransientData = False
		JctSupportsTransientDataInOutfile = False
		JctSupportsReferencePressure = False
		JctDirectionalType = False
		
		NumTransientOutput = 0
		NumTransientDataTypes = 0
		' This assignment goes through the property setter, so a junction with ParentJctIndex > 0
		' is reset as well.
		TransientSpecialCondition = NoSpecialConditionModel
	End Sub
	
	Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
		Dim i As Integer
		
		Dim TempLineString As String = ""
		Dim TempJctDataBuilder As New StringBuilder
		If EXE_Mode = True Then On Error Resume Next
		
		' Each field is preceded by a comma. The result is therefore an empty string when
		' CustomJctDataOnly is True, and otherwise two comma-led fields in the order
		' ParseJctTypeData reads them.
		TempJctDataBuilder.Append("")
		If CustomJctDataOnly = False Then
			TempJctDataBuilder.Append(","c & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
			TempJctDataBuilder.Append(","c & RemoveFluidComma(JctCostDBDesc, "", True))
		End If
		BuildJctTypeData = TempJctDataBuilder.ToString()
	End Function
	
	Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
		If EXE_Mode = True Then On Error Resume Next
		
		Dim NoneString As String = "Unspecified"
		Const MaxNumPopUps As Integer = 10
		
		Dim TestIndex As Integer
		' Popup lines are 1-based in an array with slots 0..10. NumJctTypePopUpLines receives the
		' count, which is 0 or 1 here.
		Dim JctTypePopUpStrings(MaxNumPopUps) As String
		Dim Option1Array(MaxNumPopUps) As Integer
		
		
		Dim i As Integer
		Dim TempOption As Integer
		
		
		i = 0
		If IsAutomatedSizingUsedAny() Then
			Select Case mvarOptimizeFlag
				Case optlevelEnum.optlevelCostInObjective, optlevelEnum.optlevelCostReportOnly
					i = i + 1
					Option1Array(i) = jctdeadendlistItems.jctdeadendlistOptFlag
					If mvarOptimizeFlag = optlevelEnum.optlevelCostInObjective Then
						JctTypePopUpStrings(i) = "Sizing Level= Cost Used in Sizing"
					Else
						JctTypePopUpStrings(i) = "Sizing Level= Cost Report Only"
					End If
				Case optlevelEnum.optlevelDiscrete
					i = i + 1
					Option1Array(i) = jctdeadendlistItems.jctdeadendlistOptFlag
					JctTypePopUpStrings(i) = "Sizing Level= Sized"
				Case Else
					i = i + 1
					Option1Array(i) = jctdeadendlistItems.jctdeadendlistOptFlag
					JctTypePopUpStrings(i) = "Sizing Level= None"
			End Select
		ElseIf ShowFullCostInfo = True Then 
			Select Case mvarOptimizeFlag
				Case optlevelEnum.optlevelCostReportOnly
					i = i + 1
					Option1Array(i) = jctdeadendlistItems.jctdeadendlistOptFlag
					JctTypePopUpStrings(i) = "Cost Report= Included"
				Case Else
					i = i + 1
					Option1Array(i) = jctdeadendlistItems.jctdeadendlistOptFlag
					JctTypePopUpStrings(i) = "Cost Report= Not Included"
			End Select
		End If
		NumJctTypePopUpLines = i
		FillJctTypePopUp = JctTypePopUpStrings
	End Function
	
	Public Sub CopyOptimizationData(ByRef OtherDeadEnd As DeadEnd)
		If EXE_Mode = True Then On Error Resume Next
		
		With OtherDeadEnd
			mvarOptimizeFlag = .OptimizeFlag
		End With
	End Sub
	
	Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
		If EXE_Mode = True Then On Error Resume Next
		
		' The flag is copied only from another dead end. A different junction type leaves this
		' object unchanged.
		If OtherJct.JctType = JunctionTypeEnum.DEAD_END Then
			CopyOptimizationData(OtherJct.JDeadEnd)
		End If
	End Sub
	
	Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
		
		Const PipeConnFlag As Integer = 1
		
		Dim TempFlag As Boolean
		TempFlag = True
		' A dead end passes only with exactly one connected pipe. The pipe count is recorded even
		' when the check fails.
		If Parent.NumberOfPipes <> 1 Then
			TempFlag = False
		End If
		If NumJctTypePipes <> Parent.NumberOfPipes Then
			NumJctTypePipes = Parent.NumberOfPipes
		End If
		' Appends one "Pipe Connections" entry to the definition list that
		' GetPropertyDefinedString later reads. The arrays must already exist from its -2 reset.
		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
		If TempFlag = True Then
			mvarPropDefStatus(mvarNumPropDefs) = PresentStatus
		Else
			mvarPropDefStatus(mvarNumPropDefs) = NotPresentStatus
		End If
		JctConnectionsOK = TempFlag
	End Function
	
	Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim ic As Integer
        Dim jc As Integer
        Dim jcIsGreater As Boolean
        Dim CountCriticalPipes As Integer
		
		Const OptCheckFlag As Integer = 1
		Dim TempFlag As Boolean
		TempFlag = True
		
		JctPropertiesOK = TempFlag
	End Function
	
	Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
		If EXE_Mode = True Then On Error Resume Next
		
		Const NoSpecialConditionIndex As Integer = 0
		Const TransientIndex2 As Integer = 1
		
		Dim TempString As String
		Dim PipeString As String
		Dim ParentTempString As String
		
		Dim TempID As Integer
		Dim ParentTempID As Integer
		Dim DataSource As datasourceEnum
		
		Dim i As Integer
		
		BuildJctTypeScenarioData = ""
		' A negative ScenarioAppNum, which is the default, means both strings use this type's
		' current version number.
		If ScenarioAppNum < 0 Then
			ScenarioDataVer = JctTypeVerNum
			ParentDataVer = JctTypeVerNum
		End If
		
		' Unless ActionType is 3, both strings are walked in parallel for the two fields
		' BuildJctTypeData writes. CompareDataString builds the result, which comes back through
		' the function's own return variable. With ActionType 3, the result stays empty.
		If ActionType <> 3 Then
			For i = 1 To 2
				GetStringData(ScenarioString, IPos, SepType, TempString, TempID, True)
				GetStringData(ParentString, ParentPos, SepType, ParentTempString, ParentTempID, True)
				CompareDataString(ActionType, BuildJctTypeScenarioData, TempString, ParentTempString, DataSource, JctTypeDataSource, TempID, ParentTempID, 0)
				If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then
					SetDataOrigin(i, ScenarioName)
				End If
			Next i
			
		End If
	End Function
	
	Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
		ReturnUnits = ""
	End Function
	
	Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
	End Sub
	
	Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
	End Sub
	
	Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
	End Sub
	
	Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
	End Sub
	
	Public Sub TransientUpdate()
	End Sub
	
	Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
		If EXE_Mode = True Then On Error Resume Next
		
		Return 'No Scenarios for DeadEnd Now
		Select Case SlotNumber
			Case 1
				mvarDataOrigin(2) = ScenarioName
			Case 2
				mvarDataOrigin(3) = ScenarioName
		End Select
	End Sub
	
	Private Sub Class_Initialize_Renamed()
		JctTypeName = JunctionTypeText(JunctionTypeEnum.DEAD_END)
		' A single pipe, consistent with the one-pipe requirement in JctConnectionsOK.
		mvarMaxNumPipes = 1
		mvarNumMDParameters = 0
		JctTypeVerNum = 8
	End Sub
	Public Sub New()
		MyBase.New()
		' Sizes the origin arrays to slots 0..10 before the type defaults are set.
		ReDim mvarDataOrigin(10)
		ReDim mvarDataOriginDisplay(10)
		
        Class_Initialize_Renamed()
    End Sub
	Public Sub ClearAllJctTypeMDParams()
		If EXE_Mode = True Then On Error Resume Next
		
		
		mvarNumMDParameters = 0
		' Leaves a count of 0 with slots 0..1 allocated, so later ReDim Preserve calls in
		' SetJctTypeMDParam have an array to grow.
		ReDim mvarMDParameters(1)
	End Sub
	
	
	Private Sub Class_Terminate_Renamed()
		mvarMDStore = Nothing
	End Sub
	Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
		If EXE_Mode = True Then On Error Resume Next
		
		Dim iRow As Integer
		Dim ReturnStatus As Boolean
		Dim CastJct As DeadEnd = SourceJct.JDeadEnd
		ReturnStatus = False
		With Me
			' Walks every row and copies the flag from the source dead end only for checked rows
			' (column 1) tagged with the sizing-level ID.
			For iRow = 0 To GEGrid.Rows - 1
				If GEGrid.Cell(CellPropertySettings.flexcpChecked, iRow, 1) = CellCheckedSettings.flexChecked Then
					Select Case GEGrid.RowData(iRow)
						Case jctdeadendlistItems.jctdeadendlistOptFlag
							.OptimizeFlag = CastJct.OptimizeFlag
							
					End Select
				End If
			Next iRow
		End With
		CastJct = Nothing
		CopyJctTypeDataFromGrid = ReturnStatus
	End Function
	
	Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
		If EXE_Mode = True Then On Error Resume Next
		
		Dim NoneString As String = "Unspecified"
		Dim i As Integer
		
		' Inside this method, OptimizeFlag refers to this local Boolean, which holds the grid
		' helpers' results, not the class property. Use mvarOptimizeFlag for the stored value.
		Dim OptimizeFlag As Boolean
		Dim TempOption As Integer
		
		With GEGrid
			' Rows are walked from the bottom up so that RemoveItem shifts only rows that have
			' already been visited. "Inlet Elevation" is renamed to "Elevation", and any "Outlet
			' Elevation" row is removed.
			For i = .Rows - 1 To 0 Step -1
				If GEGrid.Cell(CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
					GEGrid.TextMatrix(i, 3) = "Elevation"
				ElseIf GEGrid.Cell(CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then 
					GEGrid.RemoveItem(i)
				End If
			Next i
		End With
		OptimizeFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
		
		Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)
		' The sizing section shows all three sizing levels plus "None". The cost-only section only
		' distinguishes CostReportOnly from everything else.
		If IsAutomatedSizingUsedAny() Then
			OptimizeFlag = AddCheckBoxGridHeaderSection(GEGrid, "Sizing", 0, 0, False, False)
			Select Case mvarOptimizeFlag
				Case optlevelEnum.optlevelCostInObjective, optlevelEnum.optlevelCostReportOnly
					If mvarOptimizeFlag = optlevelEnum.optlevelCostInObjective Then
						OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Cost Used in Sizing", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
					Else
						OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Cost Report Only", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
					End If
				Case optlevelEnum.optlevelDiscrete
					OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Automated Size", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
				Case Else
					OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "None", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
			End Select
		ElseIf ShowFullCostInfo = True Then 
			OptimizeFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
			Select Case mvarOptimizeFlag
				Case optlevelEnum.optlevelCostReportOnly
					OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
				Case Else
					OptimizeFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, jctdeadendlistItems.jctdeadendlistOptFlag, "", False, "")
			End Select
		End If
	End Function
	
	Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
		'No Obsolete sequence for CJctDeadEnd
		Dim MapI4Param As Integer
		' Every ID maps to itself, so stored IDs pass through unchanged.
		Select Case OldI4Param
			Case Else
				MapI4Param = OldI4Param
				
		End Select
		ConvertI4MDParam = MapI4Param
	End Function
	
	Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
		Get
			' The dictionary is created on first read and starts empty, so callers never receive
			' Nothing.
			If mvarSpecialConditionOptions Is Nothing Then mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
			Return mvarSpecialConditionOptions
		End Get
	End Property
	
	Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
		
		Const SpecCondError As Integer = 1
		Const OptunitsError As Integer = 2
		Const OptUnitsWarn As Integer = 3
		Const PipeMessageError As Integer = 4
		Const DeadEndOptimizationError As Integer = 5
		Const DeadEndOptUnitsError As Integer = 6
		Const ConnectionsError As Integer = 8
		Const PropertiesError As Integer = 9
		
		Const PipeSettingsError As Integer = 11
		Const PipeSettingsRangeError As Integer = 12
		CheckDataConsistency = True
	End Function
End Class
