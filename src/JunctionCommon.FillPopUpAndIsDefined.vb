Option Strict Off
Option Explicit On

Partial Friend Class JunctionCommon

	' == Common Data For All Junction Types ==
	'Optimization
	'Design Checklist (alerts)
	'Current workspace object selection (VB drag box) status
	Public WSLabelIndex As Integer
	'-----Specific Junction Data -------

	'most recent number of popup lines
	Public NumPopUpLines As Integer

	'Pop-up Property Notification
	Private mvarNumPropDefs As Integer
	Private mvarPropDefString() As String
	' status code, 1= defined,
	Private mvarPropDefStatus() As Integer

	'=== STEADY, UNSTEADY, and WATER QUALITY COMMON ===
	'populate the popup text data
	Public Function FillPopUp(ByVal TypeFlag As Integer) As Object
		If EXE_Mode Then On Error Resume Next

		Dim BaseStr As String
		Dim NumToShow As Integer
		Dim ArrayExpansionSize As Integer = 50
		Dim NumJunctionPopupLines As Integer
		Dim Temp As Object
		Dim i As Integer
		Dim CostLevel As Integer
		' Lines are stored from index 1, and index 0 stays empty. The array holds indices 0 to
		' 50, so at most 50 lines fit.
		Dim TempString(ArrayExpansionSize) As String
		Dim ImageSizeCode As Single
		BaseStr = "Unspecified" 'This has to be an md value
		NumToShow = 0 '1st line

		' TypeFlag 0 adds the type line, 1 or more adds the alerts line, and 2 lists every
		' property even when it is unset or at its default.
		If TypeFlag = 0 Then 'junction type either went into the next line or commented out and entered on the calc lines
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Junction Type: " & ComponentData.JunctionTypeText(JctType)
		End If
		If mvarName <> "" Or TypeFlag = 2 Then 'optional
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Name: " & mvarName
		End If
		If Not EmptyString(CustomName) Or TypeFlag = 2 Then 'this should have a UDF default so should always be filled
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Library Source: "
			' For JctType 8 the library name is appended only when the valve source is user,
			' otherwise the label stands alone.
			If JctType = 8 Then
				If JValve.ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser Then
					TempString(NumToShow) = TempString(NumToShow) & CustomName
				End If
			Else
				TempString(NumToShow) = TempString(NumToShow) & CustomName
			End If
		End If

		If TypeFlag = 2 Then
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Show on Workspace: "
			Select Case ShowNameNum
				Case 1
					TempString(NumToShow) = TempString(NumToShow) & "Number Only"
				Case 2
					TempString(NumToShow) = TempString(NumToShow) & "Name Only"
				Case 3
					TempString(NumToShow) = TempString(NumToShow) & "Name and Number"
				Case 0
					TempString(NumToShow) = TempString(NumToShow) & "Neither Name nor Number"
			End Select
		End If

		If UnitsExist(mvarElevationUnits) Then
			If Not SecondElevationUsed Then
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Elevation= " & ToSTR(Elevation) & " " & GetCustomDisplayUnit(0, ElevationUnits)
				If TypeFlag = 2 Then
					NumToShow = NumToShow + 1
					TempString(NumToShow) = "Set Outlet Elevation Equal Inlet"
				End If
			Else
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Inlet Elevation= " & ToSTR(Elevation) & " " & GetCustomDisplayUnit(0, ElevationUnits)
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Outlet Elevation= " & ToSTR(ElevationOut) & " " & GetCustomDisplayUnit(0, ElevationUnits)
			End If
		End If
		' A factor of 1 is the default and is hidden unless TypeFlag is 2.
		If DesignFactor <> 1 Or TypeFlag = 2 Then 'was .9 but changed to 1 which is the same color as reg black, so can't tell a changed default
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Design Factor= " & ToSTR(DesignFactor)
		End If
		' JctType 4 and 2 never get initial pressure or temperature lines.
		If TypeFlag = 2 And JctType <> 4 And JctType <> 2 Then
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Initial Pressure/HGL= "
			If UnitsExist(InitialPressureUnits) Then
				TempString(NumToShow) = TempString(NumToShow) & ToSTR(InitialPressure) & " " & GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits)
			Else
				TempString(NumToShow) = TempString(NumToShow) & BaseStr
			End If
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Initial Temperature= "
			If UnitsExist(InitialTemperatureUnits) Then
				TempString(NumToShow) = TempString(NumToShow) & ToSTR(InitialTemperature) & " " & GetCustomDisplayUnit(7, InitialTemperatureUnits)
			Else
				TempString(NumToShow) = TempString(NumToShow) & BaseStr
			End If
		End If
		If TypeFlag = 2 Then
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Junction Icon"
		End If
		If TypeFlag = 2 Then
			NumToShow = NumToShow + 1
			ImageSizeCode = ImageSize
			Select Case ImageSizeCode
				Case -1
					TempString(NumToShow) = "Junction Size = Default"
				Case 0
					TempString(NumToShow) = "Junction Size = 100%"
				Case 1
					TempString(NumToShow) = "Junction Size = 75%"
				Case 2
					TempString(NumToShow) = "Junction Size = 50%"
				Case 3
					TempString(NumToShow) = "Junction Size = 25%"
				Case 4
					TempString(NumToShow) = "Junction Size = 200%"
				Case 5
					TempString(NumToShow) = "Junction Size = 150%"
				Case Else
					' An unlisted size code only writes a log entry, and the counted line is
					' left empty.
					WriteLog()
			End Select
		End If

		CostLevel = 0
		' The internal type's lines follow the common ones. The cost level comes only from
		' types that report cost data, otherwise it stays 0.
		If Not (mvarInternalType Is Nothing) Then
			'field indicates the type of data used by this junction
			Temp = mvarInternalType.FillJctTypePopUp(TypeFlag, Me)
			NumJunctionPopupLines = mvarInternalType.NumJctTypePopUpLines
			For i = 1 To NumJunctionPopupLines
				NumToShow = NumToShow + 1
				TempString(NumToShow) = Temp(i)
			Next
			If mvarInternalType.JctHasCostData Then
				CostLevel = mvarInternalType.OptimizeFlag
			End If
		End If

		' The cost library line needs full cost info and level 2 or higher, except under
		' TypeFlag 2.
		If (ShowFullCostInfo() And CostLevel >= 2) Or TypeFlag = 2 Then
			NumToShow = NumToShow + 1
			If IsAllCostDBsSelected(False) Then
				TempString(NumToShow) = "Cost Library= All Connected"
			Else
				If mvarNumCostDBsUsed > 0 Then
					TempString(NumToShow) = "Cost Library= " & ToSTR(mvarNumCostDBsUsed) & " Selected"
				Else
					TempString(NumToShow) = "Cost Library= None"
				End If
			End If
		End If

		' Energy cost libraries are listed only for JctType 17.
		If JctType = 17 And (CostLevel >= 2 Or TypeFlag = 2) Then

			NumToShow = NumToShow + 1
			If IsAllCostDBsSelected(True) Then
				TempString(NumToShow) = "Energy Cost Library= All Connected"
			Else
				If mvarNumEnergyCostDBsUsed > 0 Then
					TempString(NumToShow) = "Energy Cost Library= " & ToSTR(mvarNumEnergyCostDBsUsed) & " Selected"
				Else
					TempString(NumToShow) = "Energy Cost Library= None"
				End If
			End If
		End If

		If (ShowFullCostInfo() And CostLevel >= 2) Or TypeFlag = 2 Then
			For i = 1 To mvarNumCostMults
				' A multiplier whose value times its unit's decimal factor equals 1 is treated
				' as neutral and hidden unless TypeFlag is 2.
				If mvarCostMultValue(i) * Convert_To_Decimal(mvarCostMultUnits) <> 1 Or TypeFlag = 2 Then
					NumToShow = NumToShow + 1
					If mvarCostMultUnits = "Percent" Then
						TempString(NumToShow) = GetObjectiveCostTypeName(mvarCostMultType(i), False) & " Cost Multiplier= " & ToSTR(mvarCostMultValue(i)) & "%"
					Else
						TempString(NumToShow) = GetObjectiveCostTypeName(mvarCostMultType(i), False) & " Cost Multiplier= " & ToSTR(mvarCostMultValue(i))
					End If
				End If
			Next i
			' Max cost groups are listed only for JctType 17 and 9.
			If JctType = 17 Or JctType = 9 Then
				For i = 1 To mvarNumMaxCostGps
					If Not EmptyString(mvarMaxCostGroupName(i)) Or TypeFlag = 2 Then
						NumToShow = NumToShow + 1
						TempString(NumToShow) = "Max " & GetObjectiveCostTypeName(mvarMaxCostGroupType(i), False) & " Cost From Group= " & mvarMaxCostGroupName(i)
					End If
				Next
			End If
			' -9999 marks an unset service time, which is shown as None only under TypeFlag 2.
			If ServiceStart <> -9999 Then
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Service Duration Start= " & ToSTR(ServiceStart) & " " & GetCustomDisplayUnit(35, ServiceUnits)
			Else
				If TypeFlag = 2 Then
					NumToShow = NumToShow + 1
					TempString(NumToShow) = "Service Duration Start= None"
				End If
			End If
			If ServiceEnd <> -9999 Then
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Service Duration End= " & ToSTR(ServiceEnd) & " " & GetCustomDisplayUnit(35, ServiceUnits)
			Else
				If TypeFlag = 2 Then
					NumToShow = NumToShow + 1
					TempString(NumToShow) = "Service Duration End= None"
				End If
			End If
		End If

		If TypeFlag >= 1 Then
			NumToShow = NumToShow + 1
			If NumDesignAlerts = 0 Then
				TempString(NumToShow) = "Design Alerts (none)"
			Else
				TempString(NumToShow) = "Design Alerts (" & ToSTR(NumDesignAlerts) & " defined)"
			End If
		End If

		If TypeFlag = 2 Then
			NumToShow = NumToShow + 1
			TempString(NumToShow) = "Notes"
		End If

		' The closed-by line is never shown in EXE_Mode.
		If Not EXE_Mode Then
			If JctClosedBy <> "" Then
				NumToShow = NumToShow + 1
				TempString(NumToShow) = "Jct Closed By= " & JctClosedBy
			End If
		End If
		' Callers read entries 1 to NumPopUpLines of the returned array.
		NumPopUpLines = NumToShow

		FillPopUp = TempString
	End Function

	Private Sub Class_Terminate_Renamed()
		If EXE_Mode Then On Error Resume Next
		' Cost items are released before the junction type references.
		RemoveAllCostItems()
		mvarInternalType = Nothing
		mvarAreaChange = Nothing
		mvarBranch = Nothing
		mvarCheckValve = Nothing
		mvarControlValve = Nothing
		mvarDeadEnd = Nothing
		mvarFlowKnown = Nothing
		mvarGenComp = Nothing
		mvarPressureKnown = Nothing
		mvarReliefValve = Nothing
		mvarSpray = Nothing
		mvarTank = Nothing
		mvarTeeWye = Nothing
		mvarValve = Nothing
		mvarPump = Nothing
		mvarSeparator = Nothing
		mvarElbow = Nothing
		mvarHeatExch = Nothing
		mvarOrifice = Nothing
		mvarScreen = Nothing
		mvarThreeWayValve = Nothing
		mvarVenturi = Nothing
	End Sub

	'Optimization
	'cost data for junction
	Public Sub RemoveAllCostItems()
		If EXE_Mode Then On Error Resume Next
		Dim i As Integer

		' Slots are cleared but the array keeps its size, and the count is what marks it
		' empty.
		For i = 1 To mvarNumCostItems
			mvarCostItem(i) = Nothing
		Next i
		mvarNumCostItems = 0
	End Sub

	Public Sub RemoveCostDB(ByRef DBDesc As String, Optional ByRef IsEnergyCost As Boolean = False)
		Dim Loc As Integer
		Dim i As Integer
		If Not IsEnergyCost Then
			Loc = 0
			For i = 1 To mvarNumCostDBsUsed
				If mvarCostDBDesc(i) = DBDesc Then
					Loc = i
					Exit For
				End If
			Next i

			If Loc > 0 Then
				' The last entry is moved into the freed slot before shrinking, so order is
				' not kept. Removing A from A,B,C leaves C,B. Only the first match is removed,
				' and a missing description changes nothing.
				mvarCostDBDesc(Loc) = mvarCostDBDesc(mvarNumCostDBsUsed)
				mvarNumCostDBsUsed = mvarNumCostDBsUsed - 1
				' ReDim Preserve keeps entries 1 to the new count. Index 0 stays unused.
				ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
			End If
		Else
			Loc = 0
			For i = 1 To mvarNumEnergyCostDBsUsed
				If mvarEnergyCostDBDesc(i) = DBDesc Then
					Loc = i
					Exit For
				End If
			Next i

			If Loc > 0 Then
				mvarEnergyCostDBDesc(Loc) = mvarEnergyCostDBDesc(mvarNumEnergyCostDBsUsed)
				mvarNumEnergyCostDBsUsed = mvarNumEnergyCostDBsUsed - 1
				ReDim Preserve mvarEnergyCostDBDesc(mvarNumEnergyCostDBsUsed)
			End If
		End If
	End Sub

	' view
	Public Function IsJctDefined(ByRef AllowExtendedResults As Boolean, Optional ByRef UpdateTheCheckList As Boolean = True) As Boolean

		' Determine if junction has all required input data.
		' If the junction is defined and UpdateTheCheckList is specified as .T. then compile the junction's check list
		' and update the junction's extended status.
		' Alters:  Defined

		Dim IsCurrentJctDefined As Boolean
		Dim NoElevDefined As Boolean
		Dim JctConnectionsOK As Boolean, JctPropertiesOK As Boolean
		Dim DataConsistData As String = ""
		If EXE_Mode Then On Error Resume Next

		NoElevDefined = True
		JctPropertiesOK = True
		JctConnectionsOK = True

		'Initialize the property check
		'Status = 0 Undefined
		'Status = 1 Defined
		'Status = 2 Defined to a default value
		mvarNumPropDefs = 1
		' The list is reset each check. This level adds only Elevation, and the internal type
		' reports its own properties through GetPropertyDefinedString.
		ReDim mvarPropDefString(mvarNumPropDefs)
		ReDim mvarPropDefStatus(mvarNumPropDefs)

		If Not (mvarInternalType Is Nothing) Then mvarInternalType.GetPropertyDefinedString(-2, 0, False, "")

		'Check the elevation property
		mvarPropDefString(mvarNumPropDefs) = "Elevation"
		' NoElevDefined stays True unless the elevation units are "None". True is required for
		' the normal defined result.
		If mvarElevationUnits = "None" Then
			NoElevDefined = False
			mvarPropDefStatus(mvarNumPropDefs) = 0 '= UNDEFINED
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 1 '= DEFINED
		End If

		If Not (mvarInternalType Is Nothing) Then
			JctConnectionsOK = mvarInternalType.JctConnectionsOK(Me)
			JctPropertiesOK = mvarInternalType.JctPropertiesOK(Me, AllowExtendedResults)
			If Not CheckDataConsistency(DataConsistData) Then
				JctPropertiesOK = False
			End If
		Else
			JctPropertiesOK = False
			JctConnectionsOK = False
		End If
		'IsCurrentJctDefined = 1 = DEFINED and 0 = Undefined
		If NoElevDefined And JctPropertiesOK And JctConnectionsOK Then
			IsCurrentJctDefined = 1
		Else
			If NoElevDefined And JctPropertiesOK And Not JctConnectionsOK And AllowExtendedResults Then
				IsCurrentJctDefined = 1
			Else
				' With AllowExtendedResults, a passing property check is enough whatever the
				' elevation and connection results are.
				If JctPropertiesOK And AllowExtendedResults Then
					IsCurrentJctDefined = 1
				Else
					IsCurrentJctDefined = 0
				End If
			End If
		End If

		' The model status is changed only when this junction's state flips, and graphics are
		' then flagged for redraw.
		If Defined <> IsCurrentJctDefined Then
			If IsCurrentJctDefined Then
				Call ComponentData.SetModelDefinedStatus(1, True)
			ElseIf Not IsCurrentJctDefined Then
				Call ComponentData.SetModelDefinedStatus(1, False)
			End If
			GraphicsChange = True
		End If

		If NumberOfPipes > 0 And UpdateTheCheckList Then
			For I As Integer = 1 To NumberOfPipes
				'2nd argument is False instead of AllowExtendedResults
				Dim PipeIndex As Integer = GetNthPipeIndex(JctIndex, I, False)
				If PipeIndex > 0 Then
					PipeObj(PipeIndex).IsPipeDefined(UpdateTheCheckList, False)
				End If
			Next I
		End If
		'Will figure out the defined status on return from Checks

		If Not (ComponentData.ScenarioMgr.SettingScenario And Graphics.SolvingTeeAutoArrange) Then
			' Defined is not stored while a scenario is being set and a tee auto-arrange is
			' solving at the same time. The computed value is still returned.
			Defined = IsCurrentJctDefined
		End If

		' Workspace labels are refreshed only when the object status view is on and this
		' junction has a label.
		If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
			If WSLabelIndex > 0 Then
				Call UpdateWorkspaceLabels(WSLabelIndex)
			End If
		End If
		Return IsCurrentJctDefined
	End Function

	Public Function JctSupportsSpecialConditions() As Boolean
		JctSupportsSpecialConditions = mvarInternalType.JctSupportsSpecialCondition
	End Function

	Public Function JctSupportsTransientDataInOutfile() As Boolean
	End Function

	'******************************
	'This function gives the junction a chance to mount a specific piece of info
	'(1) define=
	'requests defintion status - not the information value itself
	'only the first call can have DefintionOnly set to false
	'returns the index of the property in DefinedString
	'0= returns current index
	'-1 returns next index
	'> 0 returns this index

	'for returning only the requested information
	'Flag to indicate defined =-2
	'Flag to indicate defined = 1
	' to make sure the array items add up correctly
	' get information from base class for these subs
	Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		If EXE_Mode Then On Error Resume Next
		' Report if property has been defined by the user.
		'
		'  PrevLineNumber =  0  => Return first Undefined property string;
		'									1  => Return second;
		'                           if pnt > 0 than it returns that sting
		'                          if pnt < 0 than it returns the next after the abs of the number
		'                           if pnt =MaxInt than it returns the last string
		' Current = string with either "Junction Type = Undefined" or "Junction Type = Defined"
		'
		Dim LoopStart As Integer 'I = starting loop value
		Dim K As Integer 'loop variable
		Dim NumToIgnore As Integer
		Dim MyRetStatus As Integer
		'first time through set the return status variable to the one passed in

		MyRetStatus = ReturnStatus

		'Used to find the next definedString
		'that has not yet been selected.
		'This variable should be reset to 0 (+/-1
		'works fine) before returning to the
		'calling program.

		If PrevLineNumber < 0 Then LoopStart = 1 Else LoopStart = PrevLineNumber + 1

		' The scan starts after PrevLineNumber, or at 1 when it is negative. A status of 2
		' matches every entry, and any other value matches only entries with that status. In
		' count mode (negative PrevLineNumber) matches are only counted here.
		NumToIgnore = 0 'just a place holder. Is changed the first time the subroutine is called

		'Search thru the PropDef Array to find the next defined string to return
		For K = LoopStart To mvarNumPropDefs

			'if the base class and the inherited class both define the same
			'value element =2 - the base class was checked by the inherited class so they have the same status
			'else if the property is defined.
			If (mvarPropDefStatus(K)) = MyRetStatus Or MyRetStatus = 2 Then

				'see if we just want to know the number of undefined funs vs the next one that is defined
				If PrevLineNumber < 0 Then
					'if pnt < 0 than it returns the next after the abs of the number
					'used when do not know the ele location in the popup text lines. returns the count
					NumToIgnore = NumToIgnore + 1
				Else
					'suppose to return a specific value
					If DefinitionOnly Then
						DefinedString = mvarPropDefString(K)
					Else
						'if this is the definition only than just directions code text, not the staus=
						If mvarPropDefStatus(K) = 0 Then
							' When DefinitionOnly is False the status is appended. Status 0
							' reads as Undefined and every other status reads as Defined.
							DefinedString = mvarPropDefString(K) & " = Undefined"
						Else
							DefinedString = mvarPropDefString(K) & " = Defined"
						End If
					End If
					'be ready to return the next funtion
					'if zero then is going to be the first value found, else next one after the pnt one
					PrevLineNumber = K
					' PrevLineNumber now holds the index found, so the next call resumes after
					' it.
					Exit Sub
				End If

			End If 'if MyRetStatus = 2
		Next K

		'if get to the end of the loop
		'if we are just wanting to find the number of fun with the defined status
		'align the next undefined one to the location after the if exit conditions
		If PrevLineNumber < 0 Then
			'if we are passing something by pnt=1
			'this is just a dummy to call the inherited class routine
			'in the outer junction class all items are defined so need to alter pnt
			'to return a value is going to be the count + 1
			mvarInternalType.GetPropertyDefinedString(PrevLineNumber, ReturnStatus, DefinitionOnly, DefinedString)
			'what ever item count the base junction is now on start with after the ones in the outer junction
			PrevLineNumber = NumToIgnore + PrevLineNumber
			' In count mode the matching entries at this level are added to what the internal
			' type left in PrevLineNumber, and no string is returned.
			DefinedString = ""
		Else
			'now pnt tells what function in the BASE CLASS are first to look at
			'if pnt =max int than base class subroutine would need to substract its numpropdef from this number
			PrevLineNumber = PrevLineNumber - mvarNumPropDefs
			'called when done with all items in this level - return blank but set pnt to something easy to test
			If PrevLineNumber < 0 Then PrevLineNumber = 0
			'tell the base class to start looking at this function
			mvarInternalType.GetPropertyDefinedString(PrevLineNumber, ReturnStatus, DefinitionOnly, DefinedString)
			' Inside this call the index is in the internal type's numbering: PrevLineNumber
			' minus mvarNumPropDefs, floored at 0, so 0 makes it start from its own first
			' entry. A positive result is shifted back by mvarNumPropDefs. With one entry
			' here, an internal index of 3 comes back to the caller as 4.
			If PrevLineNumber > 0 Then PrevLineNumber = PrevLineNumber + mvarNumPropDefs
		End If
	End Sub

End Class
