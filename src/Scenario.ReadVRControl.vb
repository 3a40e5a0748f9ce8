#Region " Imports "

Imports System.Drawing
Imports CodeBase.Graphics
Imports CodeBase.CommonStrings
Imports CodeBase.CommonNumbers
Imports CodeBase.GlobalDeclarations
Imports CodeBase.ModelFileWrite_Mod
Imports CodeBase.Workspace_Layers_Module
Imports CodeBase.ComponentData

#End Region

Partial Friend Class Scenario

#Region "File Read Routines"

	'**** Scenario Visual Report Manager ****
	Friend Sub ReadScenarioVRControl(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef OrigFileAppNum As GlobalDeclarations.appNumbers, ByRef OrigFileVer As Single, ByRef ErrLocation As String)

		' In EXE mode, errors are skipped so a bad line does not stop the file read.
		If EXE_Mode = True Then On Error Resume Next

		' This is set first so any error raised while reading is reported against this section.
		ErrLocation = "Scenario Visual Report Control"

		Dim Header As String
		Dim X As Single
		Dim Y As Single
		Dim numberOfLines As Integer = 0

		' Scenario 1 first tries the header without the scenario suffix. If that finds no lines,
		' it retries with the "-- SCENARIO #n -- Name]" form used by every other scenario.
		If ScenarioNum = 1 Then
			Header = DatabaseObj(1).GetDBSectionHeader(10, False)
			ModelFileRead_Mod.NEWLoadHeadingData(FileNum, Header, numberOfLines, False, False, True)

			'if numberOfLines = 0 Then this file could be an Arrow 3.0 data file.  If so, reset the heading to use pre-3.0 version.
			If numberOfLines = 0 Then
				Header = DatabaseObj(1).GetDBSectionHeader(10, True) &
						  " -- SCENARIO #" &
						  ToSTR(ScenarioNum) &
						  " -- " &
						  Name &
						  "]"

				ModelFileRead_Mod.NEWLoadHeadingData(FileNum, Header, numberOfLines, False, False, True)
			End If
		Else
			Header = DatabaseObj(1).GetDBSectionHeader(10, True) &
					  " -- SCENARIO #" &
					  ToSTR(ScenarioNum) &
					  " -- " &
					  Name &
					  "]"

			ModelFileRead_Mod.NEWLoadHeadingData(FileNum, Header, numberOfLines, False, False, True)
		End If

		' The dictionary is replaced only when lines were read; otherwise the existing VR data is
		' kept.
		If numberOfLines > 0 Then
			ModelFileRead_Mod.ReturnLinesStoredAsDictionary(mvarVRData)
		End If

		'Convert any pre-3.0 VR Locations to the new pixel syntax.
		If (((OrigFileAppNum = appNumbers.appNumberFathom) And (OrigFileVer <= 7)) _
				Or ((OrigFileAppNum = appNumbers.appNumberArrow) And (OrigFileVer <= 4)) _
				Or ((OrigFileAppNum = appNumbers.appNumberImpulse) And (OrigFileVer <= 4)) _
				Or ((OrigFileAppNum = appNumbers.appNumberMercury) And (OrigFileVer <= 7)) _
				Or ((OrigFileAppNum = appNumbers.appNumberTitan) And (OrigFileVer <= 4))) Then
			Dim NewDictionary As New Dictionary(Of String, String)
			' Values are collected in NewDictionary and written back after the loop because
			' assigning into mvarVRData while enumerating its Keys would throw.
			For Each FileKey As String In mvarVRData.Keys
				If ToUpperAFT(FileKey) = "VRTITLELOCATION" Then
					ModelFileRead_Mod.ReadXYValues(mvarVRData(FileKey), X, Y, ErrLocation)
					' Only pairs with both X and Y positive are converted; zero or negative pairs
					' are written back unchanged.
					If ((X > 0!) And (Y > 0!)) Then
						X = ConvertTwipsToPixelsX(X)
						Y = ConvertTwipsToPixelsY(Y)
					End If
					NewDictionary.Add(FileKey, String.Concat(X.ToString, ",", Y.ToString))
				End If
				If ToUpperAFT(FileKey) = "VRLEGENDLOCATION" Then
					ModelFileRead_Mod.ReadXYValues(mvarVRData(FileKey), X, Y, ErrLocation)
					If ((X > 0!) And (Y > 0!)) Then
						X = ConvertTwipsToPixelsX(X)
						Y = ConvertTwipsToPixelsY(Y)
					End If
					NewDictionary.Add(FileKey, String.Concat(X.ToString, ",", Y.ToString))
				End If
			Next
			For Each key As String In NewDictionary.Keys
				mvarVRData(key) = NewDictionary(key)
			Next
		End If

		'convert any older versions VR property values to the current data structure
		If (((OrigFileAppNum = appNumbers.appNumberFathom) And (OrigFileVer <= 12)) _
		 					   Or ((OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberImpulse) And (OrigFileVer <= 9)) _
							   Or ((OrigFileAppNum = appNumbers.appNumberXStream) And (OrigFileVer <= 2))) Then
			' This reads mvarVRData and GlobalDeclarations.OriginalFileAppNum, not the
			' OrigFileAppNum passed to this sub.
			ConvertScenarioVRParamsToDisplayTextLayerParams()
		End If

		' This is cleared so later errors are not reported under this section.
		ErrLocation = ""


	End Sub


	''' <summary>
	''' Reads in the scenario's color map from VR data and converts it
	''' to a color map layer color map.  returns nothing if no color map
	''' data exists.  this should be called directly after the scenario 
	''' is read in and used as the color map for the color map layer
	''' </summary>
	''' <returns>the color map parameters</returns>
	''' <remarks></remarks>
	Friend Function ConvertScenarioVRColorMapToColorMapLayer() As Graphics.ColorMapInfo

		' The key is detected case-insensitively here, and the Select Case below matches the
		' upper-cased keys.
		If mvarVRData.Keys.Any(Function(x) x.ToUpper = "VRCOLORMAPPARAM1") Then

			Dim mvarColorMap As New Graphics.ColorMapInfo

			'parse VR codes to get the color map base
			Dim conditionValues As New List(Of Single)
			Dim conditionOperators As New List(Of Integer)
			Dim conditionColors As New List(Of Integer)

			'loop through all VR color map properties and add their operations to the color map
			For Each ValueKey As String In mvarVRData.Keys
				Select Case ValueKey.ToUpper
					Case "VRCOLORMAPPARAM1"
						'split into params and units
						mvarColorMap.ParamID = CInt(mvarVRData(ValueKey).Replace(" ", "").Split(",")(0))
						mvarColorMap.Units = mvarVRData(ValueKey).Replace(" ", "").Split(",")(1)
					Case "VRCOLORMAPABSOLUTE1"

						mvarColorMap.DisplayAbsValue = CBoolean(mvarVRData(ValueKey))

					Case "VRCOLORMAPVALUE1"

						For Each valText As String In mvarVRData(ValueKey).Split(",")
							conditionValues.Add(CSingle(valText, False, False))
						Next

					Case "VRCOLORMAPOPERATION1"

						For Each valText As String In mvarVRData(ValueKey).Split(",")
							conditionOperators.Add(Int(valText))
						Next

					Case "VRCOLORMAPCOLOR1"

						For Each valText As String In mvarVRData(ValueKey).Split(",")
							conditionColors.Add(Int(valText))
						Next

				End Select

			Next

			' Operators and colors are indexed by the same position as values, so each of those
			' lists needs at least as many entries as there are values. Colors are dictionary
			' keys, so a repeated color makes Add throw.
			mvarColorMap.NumberOfConditions = conditionValues.Count
			mvarColorMap.ColorMap = New Dictionary(Of AFTHSLColor, Tuple(Of Graphics.ColorMapInfo.Operators, Single))
			For i As Integer = 0 To conditionValues.Count - 1
				' Colors are stored in the file as OLE color integers.
				mvarColorMap.ColorMap.Add(ColorTranslator.FromOle(conditionColors(i)),
									Tuple.Create(GetColorMapOperatorFromInteger(conditionOperators(i)), conditionValues(i)))
			Next
			' This runs only after every condition has been added.
			mvarColorMap.RefreshMaxMinValues()
			Return mvarColorMap
		End If


		' Nothing means the VR data holds no VRCOLORMAPPARAM1 key.
		Return Nothing

	End Function

	''' <summary>
	''' Converts scenario VR params to parameters that are used by display text layers.
	''' </summary>
	Friend Sub ConvertScenarioVRParamsToDisplayTextLayerParams(Optional SpecificVRData As Dictionary(Of String, String) = Nothing)

		' SpecificVRData, when given, is used instead of this scenario's own VR data.
		Dim VRDict As Dictionary(Of String, String) = If(SpecificVRData IsNot Nothing, SpecificVRData, mvarVRData)
		' An empty dictionary exits here, before ElementAtOrDefault(0) could return Nothing.
		If VRDict.Keys.Count = 0 Then Exit Sub
		Dim OrigFileAppNum As appNumbers = GlobalDeclarations.OriginalFileAppNum
		Dim KeysAreUpperCase As Boolean = False
		Dim InputOutputKeys As New List(Of String) From {"VRPipeOutput", "VRPipeInput", "VRJctOutput", "VRJctInput"}

		'files with upper case VR keys need the input/output keys in upper case too
		If VRDict.Keys.ElementAtOrDefault(0).ToUpper = VRDict.Keys.ElementAtOrDefault(0) Then
			KeysAreUpperCase = True
			For KeyIndex As Integer = 0 To InputOutputKeys.Count - 1
				InputOutputKeys(KeyIndex) = InputOutputKeys(KeyIndex).ToUpper
			Next
		End If

		For Each FileKey As String In VRDict.Keys
			Dim GroupEnum As OutputParamGroupEnum = GetGroupEnumFromVRFileKey(FileKey)
			Dim ModuleActive As Boolean = CheckActiveModulesForVRParam(FileKey, OrigFileAppNum)
			' Keys with no group (-1) and keys for inactive modules are skipped.
			If GroupEnum > -1 And ModuleActive Then
				Dim ParamList As List(Of String)
				Dim UnitList As List(Of String)

				If GroupEnum = OutputParamGroupEnum.paramGroupPipe Then
					'combine the pipe output and input parameters
					Dim OutputParams As New List(Of String)(VRDict(InputOutputKeys(0)).Split(","c))
					Dim InputParams As New List(Of String)
					' The first comma-separated entry is not a parameter number and is dropped.
					' For example, "n,3,-7" leaves "3" and "-7".
					OutputParams.RemoveAt(0)
					If VRDict.Keys.Contains(InputOutputKeys(1)) Then
						For Each ParamText As String In VRDict(InputOutputKeys(1)).Split(","c)
							InputParams.Add(ParamText)
						Next
						InputParams.RemoveAt(0)
						OutputParams.AddRange(InputParams)
					End If
					ParamList = New List(Of String)(OutputParams)
					Dim GroupInvalid As Boolean = False
					Dim ValidParams As New List(Of String)
					For ParamIndex As Integer = 0 To ParamList.Count - 1
						' GroupInvalid abandons the whole key, while any other non-valid result
						' just drops that one parameter.
						Dim Validity As ParamValidEnum = IsDTParamValidForApp(CInt(ParamList(ParamIndex)), GroupEnum)
						If Validity = ParamValidEnum.ParamValid Then
							ValidParams.Add(ParamList(ParamIndex))
						ElseIf Validity = ParamValidEnum.GroupInvalid Then
							GroupInvalid = True
							Exit For
						End If
					Next
					' No combinations are added for a key whose group is invalid.
					If GroupInvalid Then Continue For
					ParamList = ValidParams
					Dim GroupParams As OutputParameter() = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
					UnitList = New List(Of String)
					For Each ParamText As String In ParamList
						Dim ParamNum As Integer = CInt(ParamText)
						' Parameter numbers may be negative, so the group array is indexed by the
						' absolute value. For example, -7 reads GroupParams(7).
						If GroupParams(Math.Abs(ParamNum)).UsesUnits Then
							UnitList.Add(ComponentData.ParameterData.PreferredUnits(GroupParams(Math.Abs(ParamNum)).UnitType))
						Else
							UnitList.Add("None")
						End If
					Next

				ElseIf GroupEnum = OutputParamGroupEnum.paramGroupJct Then
					'combine the junction output and input parameters
					Dim OutputParams As New List(Of String)(VRDict(InputOutputKeys(2)).Split(","c))
					Dim InputParams As New List(Of String)
					OutputParams.RemoveAt(0)
					If VRDict.Keys.Contains(InputOutputKeys(3)) Then
						For Each ParamText As String In VRDict(InputOutputKeys(3)).Split(","c)
							InputParams.Add(ParamText)
						Next
						InputParams.RemoveAt(0)
						OutputParams.AddRange(InputParams)
					End If
					ParamList = New List(Of String)(OutputParams)
					Dim GroupInvalid As Boolean = False
					Dim ValidParams As New List(Of String)
					For ParamIndex As Integer = 0 To ParamList.Count - 1
						Dim Validity As ParamValidEnum = IsDTParamValidForApp(CInt(ParamList(ParamIndex)), GroupEnum)
						If Validity = ParamValidEnum.ParamValid Then
							ValidParams.Add(ParamList(ParamIndex))
						ElseIf Validity = ParamValidEnum.GroupInvalid Then
							GroupInvalid = True
							Exit For
						End If
					Next
					If GroupInvalid Then Continue For
					ParamList = ValidParams
					Dim GroupParams As OutputParameter() = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
					UnitList = New List(Of String)
					For Each ParamText As String In ParamList
						Dim ParamNum As Integer = CInt(ParamText)
						If GroupParams(Math.Abs(ParamNum)).UsesUnits Then
							UnitList.Add(ComponentData.ParameterData.PreferredUnits(GroupParams(Math.Abs(ParamNum)).UnitType))
						Else
							UnitList.Add("None")
						End If
					Next

				Else
					' Groups other than pipe and junction take their list only from their own key.
					ParamList = New List(Of String)(VRDict(FileKey).Split(","c))
					ParamList.RemoveAt(0)
					Dim GroupInvalid As Boolean = False
					Dim ValidParams As New List(Of String)
					For ParamIndex As Integer = 0 To ParamList.Count - 1
						Dim Validity As ParamValidEnum = IsDTParamValidForApp(CInt(ParamList(ParamIndex)), GroupEnum)
						If Validity = ParamValidEnum.ParamValid Then
							ValidParams.Add(ParamList(ParamIndex))
						ElseIf Validity = ParamValidEnum.GroupInvalid Then
							GroupInvalid = True
							Exit For
						End If
					Next
					If GroupInvalid Then Continue For
					ParamList = ValidParams
					If GroupEnum = OutputParamGroupEnum.paramGroupPipeDR Or GroupEnum = OutputParamGroupEnum.paramGroupJctDR _
							Or GroupEnum = OutputParamGroupEnum.paramGroupPmpDR Or GroupEnum = OutputParamGroupEnum.paramGroupVlvDR Then
						'design requirement parameters have no units
						UnitList = New List(Of String)
						For UnitIndex As Integer = 0 To ParamList.Count - 1
							UnitList.Add("None")
						Next
					Else
						Dim GroupParams As OutputParameter() = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
						UnitList = New List(Of String)
						For Each ParamText As String In ParamList
							Dim ParamNum As Integer = CInt(ParamText)
							If GroupParams(Math.Abs(ParamNum)).UsesUnits Then
								UnitList.Add(ComponentData.ParameterData.PreferredUnits(GroupParams(Math.Abs(ParamNum)).UnitType))
							Else
								UnitList.Add("None")
							End If
						Next
					End If
				End If

				' UnitList lines up index-for-index with ParamList, and ParamNum keeps its sign
				' here.
				For ParamIndex As Integer = 0 To ParamList.Count - 1
					Dim ParamNum As Integer = CInt(ParamList(ParamIndex))
					Dim ParamUnits As String = UnitList(ParamIndex)
					Dim Combination As New ParameterCombination(GroupEnum, ParamNum, ParamUnits)
					' VRParamsConvertedForLayers is shared across calls, so Contains stops the
					' same group, parameter and units from being added twice.
					If Not ComponentData.VRParamsConvertedForLayers.Contains(Combination) Then ComponentData.VRParamsConvertedForLayers.Add(Combination)
				Next
			End If
		Next

	End Sub

	''' <summary>
	'''  Removes VR properties that were valid for this Arrow instance but aren't valid
	'''  for the instance where this file was saved (i.e. file was saved in Arrow with 
	'''  CSTREAM and is now being opened in Arrow without CSTREAM).
	''' </summary>
	''' <param name="FileKey">The string key value of the VR code to be checked.</param>
	''' <param name="OrigFileAppNum">The application number of the app instance where the file was created.</param>
	''' <returns>a Boolean flag specifying whether to keep the VR item or remove it from the file.</returns>
	Private Function CheckActiveModulesForVRParam(FileKey As String, OrigFileAppNum As appNumbers) As Boolean

		If OrigFileAppNum = appNumbers.appNumberFathom Or OrigFileAppNum = appNumbers.appNumberArrow Then
			If XTSEnabled = False Then
				' The key is upper-cased first, so mixed-case keys match too.
				If FileKey.ToUpper.Contains("TRANSIENT") Then Return False
			End If
		End If

		If OrigFileAppNum = appNumbers.appNumberFathom Or OrigFileAppNum = appNumbers.appNumberArrow Then
			If ANSEnabled = False Then
				If FileKey.ToUpper = "VRPIPESIZINGOUTPUT" Or FileKey.ToUpper = "VRTRANSIENTPIPESIZINGOUTPUT" Then Return False
			End If
		End If

		If OrigFileAppNum = appNumbers.appNumberFathom Or OrigFileAppNum = appNumbers.appNumberImpulse Then
			If SSLEnabled = False Then
				If FileKey.ToUpper = "VRPIPESLURRYOUTPUT" Or FileKey.ToUpper = "VRTRANSIENTPIPESLURRYOUTPUT" Then Return False
			End If
		End If

		' This check applies whatever application saved the file.
		If IsHeatTransferModeled() = False Then
			If FileKey.ToUpper = "VRPIPEHEATTRANSFEROUTPUT" Or FileKey.ToUpper = "VRTRANSIENTPIPEHEATTRANSFEROUTPUT" Then Return False
		End If

		' Keys not excluded by any module check are kept.
		Return True

	End Function

	Private Function GetGroupEnumFromVRFileKey(FileKey As String) As OutputParamGroupEnum

		' Upper-casing makes the match case-insensitive, so mixed-case file keys map too.
		Select Case FileKey.ToUpper

			'----- Pipe Parameters -----
			Case "VRPIPEOUTPUT" : Return OutputParamGroupEnum.paramGroupPipe
			Case "VRJCTOUTPUT" : Return OutputParamGroupEnum.paramGroupJct
			' Steady and transient heat transfer keys map to the same group, as do the two sizing
			' keys.
			Case "VRPIPEHEATTRANSFEROUTPUT" : Return OutputParamGroupEnum.paramGroupPipeHT
			Case "VRPIPESLURRYOUTPUT" : Return OutputParamGroupEnum.paramGroupSlurry
			Case "VRPIPESIZINGOUTPUT" : Return OutputParamGroupEnum.paramGroupPipeSizing
			Case "VRPIPEDROUTPUT" : Return OutputParamGroupEnum.paramGroupPipeDR
			Case "VRJCTDROUTPUT" : Return OutputParamGroupEnum.paramGroupJctDR

			'---- Additional Components Parameters -----
			Case "VRPUMPOUTPUT" : Return OutputParamGroupEnum.paramGroupPmpSmry
			Case "VRPUMPDROUTPUT" : Return OutputParamGroupEnum.paramGroupPmpDR
			Case "VRVALVEOUTPUT" : Return OutputParamGroupEnum.paramGroupValveSmry
			Case "VRVALVEDROUTPUT" : Return OutputParamGroupEnum.paramGroupVlvDR
			Case "VRHEXOUTPUT" : Return OutputParamGroupEnum.paramGroupHexSmry
			Case "VRTANKOUTPUT" : Return OutputParamGroupEnum.paramGroupTankSmry

			'----- Pipe Parameters (Transient) -----
			Case "VRTRANSIENTPIPEOUTPUT" : Return OutputParamGroupEnum.paramGroupPipeTransient
			Case "VRTRANSIENTPIPEHEATTRANSFEROUTPUT" : Return OutputParamGroupEnum.paramGroupPipeHT
			Case "VRTRANSIENTPIPESLURRYOUTPUT" : Return OutputParamGroupEnum.paramGroupSlurryTransient
			Case "VRTRANSIENTPIPESIZINGOUTPUT" : Return OutputParamGroupEnum.paramGroupPipeSizing
			Case "VRTRANSIENTJCTOUTPUT" : Return OutputParamGroupEnum.paramGroupJctTransient

			'---- Additional Components Parameters (Transient) -----
			Case "VRTRANSIENTPUMPOUTPUT" : Return OutputParamGroupEnum.paramGroupPmpTransient
			Case "VRTRANSIENTVALVEOUTPUT" : Return OutputParamGroupEnum.paramGroupValveTransient
			Case "VRTRANSIENTHEXOUTPUT" : Return OutputParamGroupEnum.paramGroupHexTransient
			Case "VRTRANSIENTTANKOUTPUT" : Return OutputParamGroupEnum.paramGroupTankTransient

			'----- Load Parameters -----
			Case "VRTRANSIENTFORCESOUTPUT" : Return OutputParamGroupEnum.paramGroupForces

			' -1 marks an unrecognized key; the caller only uses groups greater than -1.
			Case Else : Return -1

		End Select

	End Function


#End Region '***********************************************************************************************************************************************

End Class 'Scenario
