#Region "File IO Summary"
' This module contains routines to input or output program data.
#Disable Warning BC42353
#End Region

#Region "Option Statements"
Option Explicit On
Option Strict On
#End Region

Partial Module FileIO_Mod

#Region "Window Management Routines Section"

	''' <summary>
	''' Reads program control settings by key into globals and UI state; each value is applied only
	''' when its key is found (SaveRec &gt; 0), so a missing key keeps the current value. When
	''' AllRequired is nonzero, only the five keys from HideForceSummaryInOutput to
	''' ShowPumpSystemCurveExplanation stop the read if missing; every other key stays optional.
	''' </summary>
	Public Sub INIControlsRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
		Dim SaveRec As Integer = 0
		Dim iBuf As String

		ErrLocation = ""

		GetInputLine("ForceUpdateConnections", SaveRec, iBuf, ErrLocation)
		If (SaveRec > 0) Then WorkspacePref.ForceUpdateConnections = CInteger(iBuf, False)

		GetInputLine("ShowDeveloperMenu", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then FORMMenus.tb_Developer.Visible = CBoolean(iBuf)

		GetInputLine("EXE_Mode", SaveRec, iBuf, ErrLocation)
		' Any nonzero integer turns EXE_Mode on; only 0 turns it off.
		If (SaveRec > 0) Then EXE_Mode = (CInteger(iBuf, False) <> 0)

		GetInputLine("MaxVRImages", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then VisualOutput.MaxVRImages = CInteger(iBuf, False)

		' These three keys are looked up only when DemoType is 0 and ViewerVersion is False;
		' otherwise their globals keep whatever they held before.
		If (DemoType = 0 And ViewerVersion = False) Then
			GetInputLine("LogUsersToFile", SaveRec, iBuf, ErrLocation)
			If SaveRec > 0 Then LogUsersToFile = CBoolean(iBuf)
		End If

		If (DemoType = 0 And ViewerVersion = False) Then
			GetInputLine("UseOldVRDMethods", SaveRec, iBuf, ErrLocation)
			If SaveRec > 0 Then UseOldVRDMethods = CBoolean(iBuf)
		End If

		If (DemoType = 0 And ViewerVersion = False) Then
			GetInputLine("ShowSolutionsGraph", SaveRec, iBuf, ErrLocation)
			If SaveRec > 0 Then ShowSolutionsGraph = CBoolean(iBuf)
		End If

		GetInputLine("HideForceSummaryInOutput", SaveRec, iBuf, ErrLocation)
		' A missing required key exits at once, so every later key in this routine is left unread
		' and its global unchanged.
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then HideForceSummaryInOutput = CBoolean(iBuf)

		GetInputLine("WriteOutputForceSetNum", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then WriteOutputForceSetNum = CInteger(iBuf, False)

		GetInputLine("WriteForceCalcDetails", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then WriteForceCalcDetails = CInteger(iBuf, False)

		GetInputLine("ShowPFAFilterOption", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then ShowPFAFilterOption = CBoolean(iBuf)

		GetInputLine("ShowPumpSystemCurveExplanation", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then ShowPumpSystemCurveExplanation = CBoolean(iBuf)

		' From here on no key is required, even when AllRequired is nonzero.
		GetInputLine("ShowBrownGarnerelMenu", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then ShowBrownGarnerelMenu = CBoolean(iBuf)

		GetInputLine("EnableBrownGarnerelFeatures", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then EnableBrownGarnerelFeatures = CBoolean(iBuf)

		GetInputLine("UserATKFRoughnessInch", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then
			' The file holds inches and the global holds feet, so an entry of 0.06 gives 0.005.
			UserATKFRoughnessFeet = CSingle(iBuf, False, False) / 12.0F
		Else
			' A missing key sets -1 rather than leaving the earlier value in place.
			UserATKFRoughnessFeet = -1.0F
		End If

		GetInputLine("MinNormalValue", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then MinSettingForNormalization = CDouble(iBuf, False, False)

		GetInputLine("CostDebugStartIter", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then OptDebugControl.CostDebugStartIter = CInteger(iBuf, False)

		GetInputLine("CostDebugEndIter", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then OptDebugControl.CostDebugEndIter = CInteger(iBuf, False)

		GetInputLine("ShowUserLogMessages", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then ShowUserLogMessages = CBoolean(iBuf)

		GetInputLine("ShowAnnotationsInCurrentScenario", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then ShowAnnotationsInCurrentScenario = CBoolean(iBuf)

		GetInputLine("IgnoreDuplicateOjects", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then IgnoreDuplicateOjects = CBoolean(iBuf)

		GetInputLine("IncrementDuplicateOjects", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then IncrementDuplicateOjects = CBoolean(iBuf)

		GetInputLine("IncrementObjTagBy", SaveRec, iBuf, ErrLocation)
		If SaveRec > 0 Then IncrementObjTagBy = CInteger(iBuf, False)
	End Sub

	''' <summary>
	''' Reads the MD preference section: first the pipe parameter list, then the list for each
	''' junction type valid for this app, then display, color and grid settings. OrigFileAppNum and
	''' OrigFileVer are handed to each SetMDParam call. With AllRequired nonzero, a missing key for
	''' any of these exits at that point.
	''' </summary>
	Public Sub MDPrefRead(ByRef AllRequired As Integer, ByRef ErrLocation As String, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0)
		Dim SaveRec As Integer = 0
		Dim iBuf As String
		Dim PrNum As Integer
		Dim i As Integer
		Dim MDParam As Integer '@MD - ??remove after JctTypes are changed to objects
		Dim SepType As Integer = 0
		Dim Err As Integer
		Dim NumRec As Integer
		Dim NumColorsAdded As Integer
		Dim TmpDisplayColor As Color
		Dim JctNum As Integer
		Dim ReturnVal As String
		Dim ColorInt As Integer
		ErrLocation = ""

		' read pipe inputs
		GetInputLine("Pipe Parameters", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then
			' The parameter line is parsed from its first item: a count, then that many parameter
			' numbers. A count of 0 runs no loop, so nothing is set after the clear.
			NumRec = 1
			' Clearing before the loop makes the line replace the stored pipe parameters rather
			' than add to them.
			GeneralPipeDataObj.ClearAllMDParams()
			GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), PrNum, Err)
			For i = 1 To PrNum
				' Err is not checked here, so whatever MDParam holds after the call is still
				' passed to SetMDParam.
				GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), MDParam, Err)
				GeneralPipeDataObj.SetMDParam(MDParam, True, OrigFileAppNum, OrigFileVer)
			Next i
		End If

		' Read Junction inputs
		For JctNum = 1 To 29
			' only read jcts if they are have been added to the app
			'!!! need to add defaults to all MR and KY junctions since they are not always in every file
			If IsJctTypeValidForApp(JctNum) Then
				' The key is built from the junction number, so type 3 is looked up under a key
				' ending in "(3)".
				ReturnVal = "Junction Parameters(" & ToSTR(JctNum) & ")"
				GetInputLine(ReturnVal, SaveRec, iBuf, ErrLocation)
				' This check runs only for junction types valid for the app, so an invalid type
				' never stops the read.
				If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
				If SaveRec > 0 Then
					NumRec = 1
					AllJctTypeObj.ClearAllMDParams(JctNum)
					GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), PrNum, Err)  'read the number of reqValues (should always be the same as MD parameters but leave alone as they are different things
					For i = 1 To PrNum
						GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), MDParam, Err) 'read a parameter and add it
						AllJctTypeObj.SetMDParam(JctNum, MDParam, True, OrigFileAppNum, OrigFileVer)
					Next i
				End If
			End If
		Next JctNum

		GetInputLine("MDDisplayType", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.MDDisplayType = CType(CInteger(iBuf, False), MDDisplayTypeEnum)

		GetInputLine("MDScenario Colors", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then
			NumRec = 1
			NumColorsAdded = 0
			GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), PrNum, Err)
			' ReDim gives indices 0 to PrNum. Colors go in from index 1, and index 0 is never
			' written here.
			ReDim MDPref.ScenarioColors(PrNum)
			For i = 1 To PrNum
				GetIntegerData(iBuf, NumRec, CType(SepType, sepTypeEnum), ColorInt, Err)
				' A color whose parse sets Err is skipped without leaving a gap. For example, a
				' count of 3 with a bad second value fills indices 1 and 2, sets NumScenarioColors
				' to 2 and leaves index 3 at its default.
				If Err = 0 Then
					NumColorsAdded += 1
					' The integer is an OLE color value, which ColorTranslator.FromOle turns into
					' a Color.
					TmpDisplayColor = ColorTranslator.FromOle(ColorInt)
					MDPref.ScenarioColors(NumColorsAdded) = TmpDisplayColor
				End If
			Next
			MDPref.NumScenarioColors = NumColorsAdded
		End If

		GetInputLine("GridHeaderColor", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.HeaderColor = ColorTranslator.FromOle(CInteger(iBuf, False))

		GetInputLine("GridFixedColumnColor", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.FixedColColor = ColorTranslator.FromOle(CInteger(iBuf, False))

		GetInputLine("ShowGridsBW", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.ShowGridsBW = CBoolean(iBuf)

		GetInputLine("MDChangeType", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.DataChangeType = CInteger(iBuf, False)

		GetInputLine("MDChangeColor", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.DataChangeColor = ColorTranslator.FromOle(CInteger(iBuf, False))

		GetInputLine("PipeElevStyle", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.PipeElevStyle = CInteger(iBuf, False)

		GetInputLine("ShowJctCurveData", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.ShowJctRawData = CInteger(iBuf, False)

		GetInputLine("ShowDesignAlerts", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.ShowDesignAlerts = CInteger(iBuf, False)

		GetInputLine("IncludeBillOfMaterials", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		If SaveRec > 0 Then MDPref.IncludeBillOfMaterials = CInteger(iBuf, False)

		GetInputLine("Show Jct Connectors", SaveRec, iBuf, ErrLocation)
		If SaveRec = 0 And (AllRequired <> 0) Then Exit Sub
		' Any nonzero value shows the connectors.
		If SaveRec > 0 Then MDPref.ShowJctConnectors = (CInteger(iBuf, False) <> 0)

		' Not works bitwise on the Integer here. AllRequired 0 gives -1 and clears ErrLocation; -1
		' gives 0 and keeps it; 1 gives -2 and also clears it.
		If (Not AllRequired) <> 0 Then ErrLocation = ""
	End Sub
#End Region
End Module
