' Reads a scenario's archive, pipe, junction, message-manager and settings sections from model
' file input into the Scenario's arrays, lists and dictionaries. ReadScenarioArchiveInfo must run
' first, because it sets mvarNumArchiveSets and sizes the per-set arrays that the archive message,
' junction and pipe readers index into. Each Function reader reads a count line, then that many
' following lines, and returns 0 or -1; the Sub readers report trouble through ErrLocation
' instead. Pipe and junction lines from older file formats can be rewritten into the current
' layout. Duplicate object tags are skipped or renumbered depending on two mode flags, and
' LoadNewLibrariesFromOldFile adds two library connections when they are absent.
#Region "Imports"
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports AFTModelsTypeLibrary
#End Region

Partial Friend Class Scenario

	'Note assumes data stored in order of tags

	Friend Sub ReadScenarioArchiveInfo(ByRef ErrLocation As String)

		Dim ErrNum As Integer = 0

		Dim InputString As String
		Dim ValueString As String
		Dim NumValues As Integer = 0

		Dim J As Integer

		ErrLocation = ""

		NumValues = 0

		' GetInputLine looks up the tagged value, and a NumValues above zero means the tag was
		' found; only then is the count replaced, so a missing tag leaves mvarNumArchiveSets as it
		' was.
		Call GetInputLine("NumberOfArchiveSets", NumValues, ValueString, ErrLocation)
		If (NumValues = 0) And (ErrNum) Then Return
		If NumValues > 0 Then mvarNumArchiveSets = CInteger(ValueString, False)
		' Arrays are used from index 1 up to the set count, so index 0 stays unused; for example,
		' a count of 3 gives bounds 0..3 with sets 1..3 filled. With no sets, each array still
		' gets bound 1 so later code can index it. The message arrays get a placeholder second
		' dimension of 1 here, and ReadScenarioArchiveMessage re-sizes them once the message count
		' is known.
		If mvarNumArchiveSets > 0 Then
			ReDim mvarGeneralDataArchive(mvarNumArchiveSets)
			ReDim mvarSpecialValveChange(mvarNumArchiveSets)
			ReDim mvarRunCompletionInfo(mvarNumArchiveSets)
			ReDim mvarGenOptDataArchive(mvarNumArchiveSets)
			ReDim mvarTransientMessageArchiveNumber(mvarNumArchiveSets)
			ReDim mvarTransientMessageArchive(mvarNumArchiveSets, 1)
			ReDim mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, 1)
			ReDim mvarArtificialTransientArchive(mvarNumArchiveSets)
			ReDim mvarTransientJctExtrapolation(mvarNumArchiveSets)
		Else
			ReDim mvarGeneralDataArchive(1)
			ReDim mvarSpecialValveChange(1)
			ReDim mvarRunCompletionInfo(1)
			ReDim mvarGenOptDataArchive(1)
			ReDim mvarTransientMessageArchiveNumber(1)
			ReDim mvarTransientMessageArchive(1, 1)
			ReDim mvarTransientMessageArchiveJctTag(1, 1)
			ReDim mvarArtificialTransientArchive(1)
			ReDim mvarTransientJctExtrapolation(1)
		End If
		' Tags for each set are looked up in this fixed order, per the note above; when there are
		' zero sets the loop does not run.
		For J = 1 To mvarNumArchiveSets
			InputString = "GeneralData " & ToSTR(J)
			Call GetInputLine(InputString, NumValues, ValueString, ErrLocation)
			If (NumValues = 0) And (ErrNum) Then Return
			If NumValues > 0 Then mvarGeneralDataArchive(J) = ValueString.Trim
			InputString = "SpecialValve " & ToSTR(J)
			Call GetInputLine(InputString, NumValues, ValueString, ErrLocation)
			If (NumValues = 0) And (ErrNum) Then Return
			If NumValues > 0 Then mvarSpecialValveChange(J) = ValueString.Trim
			InputString = "RunCompleteInfo " & ToSTR(J)
			Call GetInputLine(InputString, NumValues, ValueString, ErrLocation)
			If (NumValues = 0) And (ErrNum) Then Return
			If NumValues > 0 Then mvarRunCompletionInfo(J) = ValueString.Trim
			' Clears any location text the three lookups above left behind, so only the optional
			' lookups below affect what the caller sees.
			ErrLocation = ""
			' The extrapolation tag is read only for the XTS transient analysis with XTS enabled;
			' otherwise this set's entry is left untouched.
			If XTSEnabled And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
				InputString = "TransientJctExtrapolation " & ToSTR(J)
				Call GetInputLine(InputString, NumValues, ValueString, ErrLocation)
				If (NumValues = 0) And (ErrNum) Then Return
				If NumValues > 0 Then
					mvarTransientJctExtrapolation(J) = ValueString.Trim
				Else
					' A missing extrapolation tag counts as empty rather than as an error, so its
					' error location is discarded.
					mvarTransientJctExtrapolation(J) = ""
					ErrLocation = ""
				End If
			End If

			InputString = "GenOptData " & ToSTR(J)
			Call GetInputLine(InputString, NumValues, ValueString, ErrLocation)
			If (NumValues = 0) And (ErrNum) Then Return
			If NumValues > 0 Then
				mvarGenOptDataArchive(J) = ValueString.Trim
			Else
				' GenOptData is optional in the same way: an absent tag stores an empty string and
				' clears ErrLocation.
				mvarGenOptDataArchive(J) = ""
				ErrLocation = ""
			End If

		Next 'J

	End Sub

	Public Sub LoadNewLibrariesFromOldFile()

		' Both flags start True and end False if any stored connection string contains that
		' library name as a substring, so True here means the library still has to be added.
		Dim IPSFound As Boolean = True
		Dim DIPSFound As Boolean = True

		For Each DBTitle As String In mvarDBConnection.Keys
			If mvarDBConnection(DBTitle).Contains("HDPE - ASTM IPS") Then IPSFound = False
			If mvarDBConnection(DBTitle).Contains("HDPE - ASTM DIPS") Then DIPSFound = False
		Next DBTitle

		If IPSFound Then
			' DatabaseObj is scanned from index 1 and matched by exact Description. The new key's
			' number is the current entry count, so each add takes the next number; for example,
			' with the count entry plus DATABASE1 and DATABASE2 present, Count is 3 and the new
			' key is DATABASE3.
			For J As Integer = 1 To DatabaseObj.Length - 1
				If DatabaseObj(J).Description = "HDPE - ASTM IPS" Then
					mvarDBConnection.Add("DATABASE" & mvarDBConnection.Count, DatabaseObj(J).BuildDBString())
				End If
			Next J
		End If

		If DIPSFound Then
			For J As Integer = 1 To DatabaseObj.Length - 1
				If DatabaseObj(J).Description = "HDPE - ASTM DIPS" Then
					mvarDBConnection.Add("DATABASE" & mvarDBConnection.Count, DatabaseObj(J).BuildDBString())
				End If
			Next J
		End If
		' Count minus one leaves the count entry itself out of the total; continuing the example,
		' adding both libraries raises Count to 5 and stores 4.
		mvarDBConnection("NUMBER OF DATABASES") = mvarDBConnection.Count - 1

	End Sub

	'---------------------------------------------------------------------------------------
	Friend Function ReadScenarioArchiveMessage(ByRef FileNum As Integer) As Integer
		'---------------------------------------------------------------------------------------

		If EXE_Mode Then On Error Resume Next
		Dim Tag As Integer
		Dim PathNum As Integer
		Dim J, K As Integer
		Dim ErrCode As Integer
		Dim InputString As String

		' Returns 0 on success and -1 when the message count line cannot be read; when EXE_Mode is
		' set, other runtime errors resume at the next statement instead of propagating.
		ReadScenarioArchiveMessage = 0

		Dim NumValues As Integer = 1
		Dim sepChar As Integer = 0

		If mvarNumArchiveSets > 0 Then
			' The message count is stored in the slot of the last archive set, and both message
			' arrays are sized from it.
			NEWReadNumberOfItemsLong(FileNum, "NumberOfMessages", mvarTransientMessageArchiveNumber(mvarNumArchiveSets), ErrCode)
			If ErrCode Then GoTo ErrHandler

			' ReDim without Preserve discards earlier contents, including the placeholders from
			' ReadScenarioArchiveInfo; a zero count still keeps a second-dimension bound of 1.
			If mvarTransientMessageArchiveNumber(mvarNumArchiveSets) > 0 Then
				ReDim mvarTransientMessageArchive(mvarNumArchiveSets, mvarTransientMessageArchiveNumber(mvarNumArchiveSets))
				ReDim mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, mvarTransientMessageArchiveNumber(mvarNumArchiveSets))
			Else
				ReDim mvarTransientMessageArchive(mvarNumArchiveSets, 1)
				ReDim mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, 1)
			End If

			For K = 1 To mvarNumArchiveSets

				For J = 1 To mvarTransientMessageArchiveNumber(mvarNumArchiveSets)

					InputString = NewLineInput(FileNum)
					NumValues = 1   'Start at beginning of string
					' GetIntegerData parses the leading junction tag and advances NumValues past
					' it as a 1-based character position; Substring(NumValues - 1) turns that into
					' a 0-based index, so the rest of the line becomes the message text.
					GetIntegerData(InputString, NumValues, sepChar, mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, J), ErrCode)
					mvarTransientMessageArchive(mvarNumArchiveSets, J) = InputString.Substring(NumValues - 1)
				Next J
			Next K
		End If

		Exit Function
ErrHandler:
		ReadScenarioArchiveMessage = -1
	End Function

	'---------------------------------------------------------------------------------------
	Friend Function ReadScenarioPipeData(ByRef FileNum As Integer,
									 Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent,
									 Optional ByRef OrigFileVer As Single = 0
										) As Integer
		'---------------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next

		Dim J As Integer
		Dim InputString As String
		ReadScenarioPipeData = 0
		Dim NumValues As Integer = 0
		Dim ErrCode As Integer
		' The count gives how many pipe lines follow; every one of them is consumed even if it is
		' later dropped as a duplicate, which keeps the file position in step.
		Call NEWReadNumberOfItems(FileNum, "NumberOfPipes", NumValues, ErrCode, False)
		If ErrCode Then GoTo errorHandler

		' The tag list starts empty, so duplicates are judged only against pipes already read in
		' this call.
		Call ClearScenarioPipeTagLists()

		' IncrementObjTagBy is a shared field used as the search offset for renumbering; it starts
		' at 1 and is reset to 1 after each use.
		IncrementObjTagBy = 1
		For J = 1 To NumValues

			InputString = NewLineInput(FileNum)

			'---------------------------------------------------------------------------------------
			'   MAY 22, 2009 - CONVERT DATA INPUT FROM OLDER VERSION IF NECESSARY
			'---------------------------------------------------------------------------------------
			Select Case OrigFileAppNum
				' Fathom, Mercury and Impulse pipe lines are kept as read; only version 2 Arrow
				' lines are converted.
				Case appNumbers.appNumberFathom, appNumbers.appNumberMercury

				Case appNumbers.appNumberArrow
					If OrigFileVer = 2 Then
						InputString = ConvertA2PipeDataLine(InputString)
					End If

				Case appNumbers.appNumberImpulse

			End Select

			' First one seen wins: a line whose tag is already listed is dropped entirely.
			If IgnoreDuplicateOjects Then
				Dim newPipeTag As Integer = GetObjTag(2, InputString)

				If Not (mvarScenarioPipeTagsList.Contains(newPipeTag)) Then
					mvarScenarioPipeDataList.Add(InputString.Trim)
					mvarScenarioPipeTagsList.Add(newPipeTag)
				End If

			ElseIf IncrementDuplicateOjects Then
				Dim newPipeTag As Integer = GetObjTag(2, InputString)

				'If archive already has tag then increment the tag for the new item unless archive doesn't have a Pipe with other Tag
				If mvarScenarioPipeTagsList.Contains(newPipeTag) Then
					' Finds the smallest offset from 1 upward whose tag is free; for example, with
					' tags 5, 6 and 7 listed, an incoming 5 tries 6 and 7, stops at offset 3 and
					' becomes 8.
					While mvarScenarioPipeTagsList.Contains(newPipeTag + IncrementObjTagBy)
						IncrementObjTagBy += 1
					End While

					newPipeTag = newPipeTag + IncrementObjTagBy
					IncrementObjTagBy = 1

					' The tag is rewritten inside the line itself, so the stored text and the tag
					' list agree.
					ChangeObjTagOnString(2, InputString, newPipeTag)

					mvarScenarioPipeDataList.Add(InputString.Trim)
					mvarScenarioPipeTagsList.Add(newPipeTag)
				Else
					mvarScenarioPipeDataList.Add(InputString.Trim)
					mvarScenarioPipeTagsList.Add(GetObjTag(2, InputString))
				End If

			Else
				' With neither duplicate mode set, repeated tags are kept, but a line whose tag is
				' zero or negative is dropped.
				Dim newPipeTag As Integer = GetObjTag(2, InputString)
				If newPipeTag > 0 Then
					mvarScenarioPipeDataList.Add(InputString.Trim)
					mvarScenarioPipeTagsList.Add(GetObjTag(2, InputString))
				End If
			End If
		Next

		Exit Function
errorHandler:
		ReadScenarioPipeData = -1
	End Function
	'---------------------------------------------------------------------------------------
	Friend Function ReadScenarioJctData(ByRef FileNum As Integer,
									 Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent,
									 Optional ByRef OrigFileVer As Single = 0
										) As Integer
		'---------------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next

		ReadScenarioJctData = 0
		Dim RevisedDataString As Integer

		Dim NumValues As Integer = 0
		Dim ErrCode As Integer
		Call NEWReadNumberOfItems(FileNum, "NumberOfJunctions", NumValues, ErrCode, False)
		If ErrCode Then GoTo errorHandler

		' Duplicate handling matches ReadScenarioPipeData, with selector 1 instead of 2 for
		' GetObjTag; unlike the pipe reader, the default branch keeps every line whatever its tag.
		Call ClearScenarioJctTagLists()

		Dim J As Integer
		Dim InputString As String

		IncrementObjTagBy = 1

		For J = 1 To NumValues

			InputString = NewLineInput(FileNum)
			' RevisedDataString moves the split point one comma to the right for lines marked
			' DELETED.
			RevisedDataString = 0
			'---------------------------------------------------------------------------------------
			'   MAY 21, 2009 - CONVERT DATA INPUT FROM OLDER VERSION IF NECESSARY
			'---------------------------------------------------------------------------------------
			Select Case OrigFileAppNum
				Case appNumbers.appNumberFathom, appNumbers.appNumberMercury
					' Older Fathom and Mercury lines gain two fields, the source app number and 0,
					' inserted after the second comma, or after the third when the line starts
					' with DELETED.
					If OrigFileVer <= 5 Then
						'----------------------------------------------------------------------------
						'           Careful!  ObjTag does not refer to a numeric value in this case
						'----------------------------------------------------------------------------
						If InputString.StartsWith("DELETED") Then
							RevisedDataString = 1
						End If

						Dim CommaPos As Integer = GetPosOfNthCharacter(InputString, ",", 2 + RevisedDataString)
						InputString = InputString.Substring(0, CommaPos) & ToSTR(OrigFileAppNum) & ",0," & RightX(InputString, CommaPos + 1)
					End If

				Case appNumbers.appNumberArrow
					If OrigFileVer = 2 Then
						InputString = ConvertA2JctDataLine(InputString)
					End If

				Case appNumbers.appNumberImpulse

					' Version 2 Impulse lines gain the fixed fields 9 and 0 at the same place,
					' using the same DELETED shift.
					If OrigFileVer = 2 Then
						'----------------------------------------------------------------------------
						'           Careful!  ObjTag does not refer to a numeric value in this case
						'----------------------------------------------------------------------------
						If InputString.StartsWith("DELETED") Then
							RevisedDataString = 1
						End If

						Dim CommaPos As Integer = GetPosOfNthCharacter(InputString, ",", 2 + RevisedDataString)
						InputString = InputString.Substring(0, CommaPos) & "9,0," & RightX(InputString, CommaPos + 1)
					End If
			End Select

			If IgnoreDuplicateOjects Then
				Dim newJctTag As Integer = GetObjTag(1, InputString)
				If Not (mvarScenarioJctTagsList.Contains(newJctTag)) Then
					mvarScenarioJctDataList.Add(InputString.Trim)
					mvarScenarioJctTagsList.Add(newJctTag)
				End If
			ElseIf IncrementDuplicateOjects Then
				Dim newJctTag As Integer = GetObjTag(1, InputString)

				'If archive already has tag then increment the tag for the new item unless archive doesn't have a Junction with other Tag
				If mvarScenarioJctTagsList.Contains(newJctTag) Then
					' Uses the same free-tag search as the pipe reader, with IncrementObjTagBy
					' reset to 1 afterward.
					While mvarScenarioJctTagsList.Contains(newJctTag + IncrementObjTagBy)
						IncrementObjTagBy += 1
					End While
					newJctTag = newJctTag + IncrementObjTagBy
					IncrementObjTagBy = 1
					ChangeObjTagOnString(1, InputString, newJctTag)
					mvarScenarioJctDataList.Add(InputString.Trim)
					mvarScenarioJctTagsList.Add(newJctTag)
				Else
					mvarScenarioJctDataList.Add(InputString.Trim)
					mvarScenarioJctTagsList.Add(GetObjTag(1, InputString))
				End If
			Else
				mvarScenarioJctDataList.Add(InputString.Trim)
				mvarScenarioJctTagsList.Add(GetObjTag(1, InputString))
			End If

		Next

		Exit Function
errorHandler:
		ReadScenarioJctData = -1
	End Function

	Friend Function ReadScenarioArchiveMsgMgrLines(ByRef FileNum As Integer) As Integer
		'---------------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next
		Dim J As Integer
		Dim InputString As String
		ReadScenarioArchiveMsgMgrLines = 0
		Dim ErrCode As Integer
		Dim NumValues As Integer

		Call NEWReadNumberOfItems(FileNum, "NumberOfArchiveMsgMgrLines", NumValues, ErrCode, False)
		If ErrCode Then GoTo ErrHandler

		' Lines replace any held from a prior read and are stored trimmed, without parsing.
		mvarMsgMgrArchiveLines.Clear()

		For J = 1 To NumValues
			InputString = NewLineInput(FileNum)
			mvarMsgMgrArchiveLines.Add(InputString.Trim)
		Next

		Exit Function
ErrHandler:
		ReadScenarioArchiveMsgMgrLines = -1
	End Function

	Friend Function ReadScenarioArchiveJctData(ByRef FileNum As Integer) As Integer
		'---------------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next

		Dim J, K As Integer
		Dim InputString As String
		ReadScenarioArchiveJctData = 0
		Dim ErrCode As Integer

		Call NEWReadNumberOfItems(FileNum, "NumberOfArchiveJcts", mvarNumArchiveJcts, ErrCode, False)
		If ErrCode Then GoTo ErrHandler

		' Rows are junctions and columns are archive sets, sized by mvarNumArchiveSets, so
		' ReadScenarioArchiveInfo must have run first. The file lists all junctions of set 1, then
		' those of set 2 and so on; with 2 sets and 3 junctions, the fourth line lands in (1, 2).
		ReDim mvarJctArchiveData(mvarNumArchiveJcts, mvarNumArchiveSets)

		For K = 1 To mvarNumArchiveSets
			For J = 1 To mvarNumArchiveJcts
				InputString = NewLineInput(FileNum)
				mvarJctArchiveData(J, K) = InputString.Trim
			Next J
		Next K

		Exit Function
ErrHandler:
		ReadScenarioArchiveJctData = -1
	End Function
	Friend Function ReadScenarioArchivePipeData(ByRef FileNum As Integer) As Integer
		'---------------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next

		Dim J, K As Integer
		Dim InputString As String
		ReadScenarioArchivePipeData = 0
		Dim ErrCode As Integer

		Call NEWReadNumberOfItems(FileNum, "NumberOfArchivePipes", mvarNumArchivePipes, ErrCode, False)
		If ErrCode Then GoTo ErrHandler

		' Uses the same layout as the junction archive: a row per pipe, a column per set, and
		' set-major order in the file.
		ReDim mvarPipeArchiveData(mvarNumArchivePipes, mvarNumArchiveSets)

		For K = 1 To mvarNumArchiveSets
			For J = 1 To mvarNumArchivePipes
				InputString = NewLineInput(FileNum)
				mvarPipeArchiveData(J, K) = InputString.Trim
			Next J
		Next K

		Exit Function

ErrHandler:
		ReadScenarioArchivePipeData = -1
	End Function

	Friend Sub ReadScenarioSettings(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single, ByRef ErrLocation As String)
		'---------------------------------------------------------------------------------------

		If EXE_Mode Then On Error Resume Next

		' ErrLocation names this section while reading and is cleared at the end, so a non-empty
		' value after an early exit tells the caller where reading stopped.
		ErrLocation = "Scenario Settings"

		Dim LabelText As String
		Dim ErrCode As Integer
		Dim NumValues As Integer = 0
		Dim DoNotCallUpdateView As Boolean
		Dim DoNotMakeEntryInChangeFile As Boolean
		Dim AllowBlankEntry As Boolean

		' Scenario 1 first tries the plain heading and falls back to the numbered one; other
		' scenarios use only the numbered heading, so scenario 3 named Base looks for [SETTINGS --
		' SCENARIO #3 -- Base].
		If ScenarioNum = 1 Then
			LabelText = "[SETTINGS]"
			Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, True)
			If NumValues = 0 Then
				LabelText = "[SETTINGS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Me.Name & "]"
				Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, True)
			End If

		Else
			LabelText = "[SETTINGS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Me.Name & "]"
			Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, True)
		End If
		' Only a found heading replaces the dictionary; if neither heading exists, earlier
		' settings are kept and still pass through the conversions below.
		If NumValues > 0 Then
			mvarSettingsData.Clear()
			Call ReturnLinesStoredAsDictionary(mvarSettingsData)
		End If
		'---------------------------------------------------------------------------------------
		'   MAY 26, 2009 - CONVERT DATA INPUT FROM OLDER VERSION IF NECESSARY
		'---------------------------------------------------------------------------------------
		If (OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer <= 7) Or (OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4) Then
			Dim settingKey As String = ""
			For Each line As String In mvarSettingsData.Keys
				' Keys are compared after ToUpperAFT, and the stored key's own spelling is kept so
				' the update writes to the same entry.
				If ToUpperAFT(line) = "ANALYSISTYPE" Then
					settingKey = line
					Exit For
				End If
			Next line

			If settingKey <> "" Then
				' An old analysis type of 0 becomes steady for Fathom files and simple transient
				' for Impulse files; any other value is left as is.
				If mvarSettingsData(settingKey) = "0" Then
					If OrigFileAppNum = appNumbers.appNumberFathom Then
						mvarSettingsData(settingKey) = ToSTR(analysisTypeEnum.analysisTypeSteady)
					ElseIf OrigFileAppNum = appNumbers.appNumberImpulse Then
						mvarSettingsData(settingKey) = ToSTR(analysisTypeEnum.analysisTypeTransientSimple)
					End If
				End If
			End If
		End If
		'---------------------------------------------------------------------------------------
		'   MAY 26, 2009 - CONVERT DATA INPUT FROM OLDER VERSION IF NECESSARY
		'---------------------------------------------------------------------------------------
		If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer <= 4 Then
			Dim settingKey As String = ""
			For Each line As String In mvarSettingsData.Keys
				If ToUpperAFT(line) = "CHECKLISTFLAGS" Then
					settingKey = line
					Exit For
				End If
			Next line

			If settingKey <> "" Then
				' The parsed values are rebuilt into nine comma-separated fields. Indexes 0 to 3
				' and index 5 stay in place, index 4 moves to the last slot, and three slots take
				' the scenario's current ScenarioChecklist values instead of values from the file.
				Dim intValues(8) As Integer
				GetIntArray(mvarSettingsData(settingKey), 0, 6, intValues, ErrCode, ErrLocation, False)
				' A parse failure leaves the flags unchanged and returns with ErrLocation still
				' naming this section.
				If ErrCode > 0 Then Exit Sub

				Dim modSettingsInp As New System.Text.StringBuilder
				modSettingsInp.Append(ToSTR(intValues(0)))		'Analysis Type
				modSettingsInp.Append(", " & ToSTR(intValues(1)))	'Flow Units
				modSettingsInp.Append(", " & ToSTR(intValues(2)))	'Pressure Units
				modSettingsInp.Append(", " & ToSTR(intValues(3)))	'Vacum Setting
				modSettingsInp.Append(", " & ToSTR(ScenarioChecklist(tcpChecklist.unlTransFlows)))	'Unlimited Transient Flows
				modSettingsInp.Append(", " & ToSTR(intValues(5)))	'Cavitation Tracking
				modSettingsInp.Append(", " & ToSTR(ScenarioChecklist(tcpChecklist.transChecklist)))	'Transient Checklist
				modSettingsInp.Append(", " & ToSTR(ScenarioChecklist(tcpChecklist.hydChecklist)))	'Hydraulic Analysis Checklist
				modSettingsInp.Append(", " & ToSTR(intValues(4)))	'Sensitivity Analysis 
				mvarSettingsData(settingKey) = modSettingsInp.ToString()

			End If
		End If
		ErrLocation = ""

	End Sub
	Friend Sub ReadScenarioGroupSettings(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single, ByRef ErrLocation As String)
		'---------------------------------------------------------------------------------------

		If EXE_Mode Then On Error Resume Next

		ErrLocation = "Scenario Group Settings"

		Dim LabelText As String
		Dim GroupNum, NumGroupLines, LineIndex, ReadToFieldNum As Integer
		Dim GroupName As String 'Stored along with operation for future merging w/ other files
		Dim GroupType As Integer
		Dim ErrCode As Integer
		Dim NumValues As Integer = 0
		Dim DoNotCallUpdateView As Boolean
		Dim DoNotMakeEntryInChangeFile As Boolean
		Dim AllowBlankEntry As Boolean

		' Heading lookup uses the same scenario 1 fallback as ReadScenarioSettings.
		If ScenarioNum = 1 Then
			LabelText = "[GROUP SETTINGS]"
			Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, DoNotMakeEntryInChangeFile)
			If NumValues = 0 Then
				LabelText = "[GROUP SETTINGS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Me.Name & "]"
				Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, DoNotMakeEntryInChangeFile)
			End If
		Else
			LabelText = "[GROUP SETTINGS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Me.Name & "]"
			Call NEWLoadHeadingData(FileNum, LabelText, NumValues, False, False, DoNotMakeEntryInChangeFile)
		End If

		If NumValues > 0 Then 'Gets number of data lines
			Call ClearScenarioGroupDataLines()
			' ReturnLinesStored fills the title and line lists. Each line is then split into
			' operation, group name and group type, which are appended to three parallel lists so
			' that one index matches across all of them.
			Call ReturnLinesStored(mvarScenarioGroupDataLineTitle, mvarScenarioGroupDataLine)
			For LineIndex = 0 To NumValues - 1
				' GroupNum is reset to 1 and ReadToFieldNum to 0 before each line, so parsing
				' starts at the line's beginning; LabelText is reused as the field buffer once the
				' heading lookup is done.
				ReadToFieldNum = 0
				GroupNum = 1
				Call GetStringData(mvarScenarioGroupDataLine(LineIndex), GroupNum, ReadToFieldNum, LabelText, ErrCode, True)
				mvarScenarioGroupDataOperation.Add(LabelText)
				Call GetStringData(mvarScenarioGroupDataLine(LineIndex), GroupNum, ReadToFieldNum, LabelText, ErrCode, True)
				mvarScenarioGroupDataGroupName.Add(LabelText)
				' ErrCode from the three parses is not checked, so a malformed line still adds an
				' entry to each list.
				Call GetIntegerData(mvarScenarioGroupDataLine(LineIndex), GroupNum, ReadToFieldNum, GroupType, ErrCode)
				mvarScenarioGroupDataGroupType.Add(GroupType)
			Next LineIndex
		End If

		ErrLocation = ""
	End Sub


End Class
