' Maintains section-based text database files and the lists that describe them. Custom
' fitting-loss records sit under a section header, followed by a "Number=" count line and that
' many records. DelCstmAddLoss and AddCustomAddLoss rewrite the whole file through a temp file:
' they copy lines up to the header, rewrite the count and records, copy the rest, then copy the
' temp file over the original and back up user data. AddFilesToDatabaseLib merges new entries into
' the lists from LoadAvailableEngDBs and two other loaders before calling WriteDatabaseLib. The
' combo loaders and ListDBSectionItems read the 1-based global DatabaseObj array or one file
' section to fill UI lists. Option Compare Text makes every string = and <> below
' case-insensitive, including header and file-name matches.
Option Compare Text

#Region " Imports "

Imports C1.Win.C1FlexGrid

#End Region

Partial Friend Module DBCustom_Mod

#Region " Sub DelCstmAddLoss Method(Instance) "

	''' <summary>
	''' Removes every record in the custom fitting-loss section whose second comma field equals
	''' IDToDelete. The section header always comes from DatabaseObj(1), while the file edited is
	''' the one for DBIndex.
	''' </summary>
	Friend Sub DelCstmAddLoss(ByRef DBIndex As Integer, ByRef IDToDelete As Integer)

		Dim Count As Integer, ItemType As Integer
		Dim RecordNum As Integer
		Dim RecordName As String
		Dim TempFileName As String
		Dim SourceFileNum As Integer, ResultsFileNum As Integer
		Dim ItemConnectivityID As Integer, ErrCode As Integer, ParserPos As Integer
		Dim ComponentType As Integer
		Dim SepType As Integer = GlobalDeclarations.sepTypeEnum.SepTypeComma

		TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		'open a temp file
		ResultsFileNum = FreeFile()
		' The results file is opened before the second FreeFile call, so the two handles get
		' different numbers; calling FreeFile twice first would return the same number both times.
		FileOpen(ResultsFileNum, TempFileName, OpenMode.Output)
		SourceFileNum = FreeFile()
		FileOpen(SourceFileNum, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		'find the header for the title
		RecordName = ""
		' Each line up to and including the header is copied trimmed, so the output keeps
		' everything before the section. If the header is never seen, the loop stops at end of
		' file.
		Do While RecordName <> DatabaseObj(1).GetDBSectionHeader(GlobalDeclarations.dbInputDataType.dbAllJunctionLossCstmFitLoss, False) And Not EOF(SourceFileNum)
			RecordName = LineInput(SourceFileNum)
			RecordName = RecordName.Trim
			PrintLine(ResultsFileNum, RecordName)
		Loop
		' When the header is missing, control falls through to Begin_Error, so the source file is
		' left as it was.
		If EOF(SourceFileNum) Then
		Else
			'save the number
			ReadNumberOfItems(SourceFileNum, "Number", Count, ErrCode, False)
			If (ErrCode = 0) Then
				' The kept records are gathered first so the written count matches them. For
				' example, 5 records with one match gives "Number= 4".
				Dim KeptRecords As New System.Collections.Generic.List(Of String)
				For RecordNum = 1 To Count
					RecordName = LineInput(SourceFileNum)
					ParserPos = 1
					' Both parse calls share ParserPos, so each advances one field; the component
					' type is read only to reach the connectivity ID.
					GetIntegerData(RecordName, ParserPos, SepType, ComponentType, ErrCode)
					GetIntegerData(RecordName, ParserPos, SepType, ItemConnectivityID, ErrCode)
					' For example, with IDToDelete 17 a record beginning "3,17," is dropped and
					' one beginning "3,18," is kept.
					If ItemConnectivityID <> IDToDelete Then
						KeptRecords.Add(RecordName.Trim)
					End If
				Next RecordNum
				PrintLine(ResultsFileNum, "Number= " & CommonStrings.ToSTR(KeptRecords.Count))
				For Each KeptRecord As String In KeptRecords
					PrintLine(ResultsFileNum, KeptRecord)
				Next KeptRecord
			Else
				' A count line that cannot be read abandons the rewrite before anything is copied
				' over the source.
				GoTo Begin_Error
			End If
			' Lines after the section, such as other sections, are copied trimmed so the rest of
			' the file survives the rewrite.
			Do While Not EOF(SourceFileNum)
				RecordName = LineInput(SourceFileNum)
				PrintLine(ResultsFileNum, RecordName.Trim)
			Loop
			'delete and copy the files
			FileClose(ResultsFileNum)
			' Both files are closed before the copy so the temp output is complete and the source
			' is no longer held open when it is overwritten.
			FileClose(SourceFileNum)
			FileCopy(TempFileName, DatabaseObj(DBIndex).FileName)
			Kill(TempFileName)
			BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
			Exit Sub
		End If

Begin_Error:
		FileClose(ResultsFileNum)
		FileClose(SourceFileNum)
		' Outside EXE mode, Stop breaks into the debugger on this path.
		If Not EXE_Mode Then Stop
	End Sub

#End Region

#Region " Sub AddCustomAddLoss Method(Instance) "

	''' <summary>
	''' Writes AddLossMgr items StartIndex through EndIndex, inclusive, into the custom fitting-loss
	''' section. EndIndex defaults to StartIndex, so one item is added; StartIndex -1 exits with no
	''' file touched. Indices 4 to 6 add three records.
	''' </summary>
	Friend Sub AddCustomAddLoss(ByRef DBIndex As Integer, ByRef StartIndex As Integer, ByRef ErrorCode As Integer, Optional ByVal EndIndex As Integer = -1)

		Dim Count As Integer, I As Integer
		Dim TotalCount As Integer
		Dim RecordNum As Integer
		Dim RecordName As String
		Dim TempFileName As String
		Dim SourceFileNum As Integer, ResultsFileNum As Integer
		Dim DataItem As FittingLossItem
		Dim sErrorString As String

		If StartIndex = -1 Then GoTo EarlyExit
		If EndIndex = -1 Then EndIndex = StartIndex

		'open a temp file
		TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		ResultsFileNum = FreeFile()
		FileOpen(ResultsFileNum, TempFileName, OpenMode.Output)
		SourceFileNum = FreeFile()
		FileOpen(SourceFileNum, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		'find the header for the title
		RecordName = ""
		' Same header scan as in DelCstmAddLoss; the whole file is copied when the section does
		' not exist.
		Do While RecordName.Trim <> DatabaseObj(1).GetDBSectionHeader(GlobalDeclarations.dbInputDataType.dbAllJunctionLossCstmFitLoss, False) And Not EOF(SourceFileNum)
			RecordName = LineInput(SourceFileNum)
			RecordName = RecordName.Trim
			PrintLine(ResultsFileNum, RecordName)
		Loop
		' Without the section, a new one is appended at the end: a blank separator line when the
		' last line read was not empty, then the header and a count of only the added items, e.g.
		' indices 2 to 5 give "Number= 4".
		If EOF(SourceFileNum) Then
			If Not String.IsNullOrEmpty(RecordName) Then
				PrintLine(ResultsFileNum, " ")
			End If
			PrintLine(ResultsFileNum, DatabaseObj(1).GetDBSectionHeader(GlobalDeclarations.dbInputDataType.dbAllJunctionLossCstmFitLoss, False))
			PrintLine(ResultsFileNum, "Number= " & CommonStrings.ToSTR(EndIndex - StartIndex + 1))
		Else
			'save the number
			ReadNumberOfItems(SourceFileNum, "Number", TotalCount, ErrorCode)
			If (ErrorCode = 0) Then
				' The new count is the old count plus the added items, e.g. 7 existing and indices
				' 3 to 4 give "Number= 9". Existing records are copied unchanged and the new ones
				' are written after them.
				PrintLine(ResultsFileNum, "Number= " & CommonStrings.ToSTR(TotalCount + (EndIndex - StartIndex + 1)))
				For RecordNum = 1 To TotalCount
					RecordName = LineInput(SourceFileNum)
					PrintLine(ResultsFileNum, RecordName.Trim)
				Next RecordNum
			Else
				GoTo Begin_Error
			End If
		End If
		'save the added items
		For RecordNum = StartIndex To EndIndex
			DataItem = AddLossMgr.AddLossItem(RecordNum)
			' DBSourceNum is set before BuildData so the serialized line reflects the target
			' database.
			DataItem.DBSourceNum = DBIndex
			PrintLine(ResultsFileNum, DataItem.BuildData())
			DataItem = Nothing
		Next RecordNum
		'save any remaining items from the databaseObj
		Do While Not EOF(SourceFileNum)
			RecordName = LineInput(SourceFileNum)
			PrintLine(ResultsFileNum, RecordName.Trim)
		Loop
		'delete and copy the files
		FileClose(ResultsFileNum)
		FileClose(SourceFileNum)
		FileCopy(TempFileName, DatabaseObj(DBIndex).FileName)
		Kill(TempFileName)
		BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
		Exit Sub

Begin_Error:
		FileClose(ResultsFileNum)
		FileClose(SourceFileNum)
		' The error path closes both files, rebuilds indexes, restores the cursor and shows the
		' text for Err.Number; the source file is not replaced.
		RebuildIndexes()
		Cursor.Current = Cursors.Default
		sErrorString = "Error adding fitting loss to library:" & ControlChars.CrLf & ControlChars.CrLf
		sErrorString = sErrorString & ErrorToString(Err.Number)
		ShowMessage(sErrorString)
EarlyExit:
	End Sub

#End Region

#Region "Sub AddFilesToDatabaseLib"
	''' <summary>
	''' add custom databases to the database library
	''' </summary>
	Friend Sub AddFilesToDatabaseLib(ByRef NumNewDatabases As Integer, ByRef NewDBFileName() As String, ByRef NewDBDescription() As String, ByRef NewDBType() As DatabaseObject.dbcategoryEnum, ByRef NewDBEngLinkFilename() As String, ByRef NewDBEngLinkDesc() As String)

		Dim NumEngUserDBs As Integer
		Dim UserEngDBFileNames() As String
		Dim UserEngDBDescriptions() As String
		Dim UserEngDBSourceTypes() As DatabaseObject.dbsourcetypeEnum
		Dim UserEngDBIsPipeMatTypes() As Boolean
		Dim NumCostUserDBs As Integer
		Dim UserCostDBFileNames() As String
		Dim UserCostDBCategories() As DatabaseObject.dbcategoryEnum
		Dim UserCostDBDescriptions() As String
		Dim UserCostDBLinkFileNames() As String
		Dim UserCostDBLinkDescriptions() As String
		Dim UserCostDBSourceTypes() As DatabaseObject.dbsourcetypeEnum
		Dim NumEnergyCostUserDBs As Integer
		Dim UserEnergyCostDBFileNames() As String
		Dim UserEnergyCostDBDescriptions() As String
		Dim UserEnergyCostDBSourceTypes() As DatabaseObject.dbsourcetypeEnum
		Dim AdditionalIndex As Integer

		'load the engineering databases
		Call LoadAvailableEngDBs(DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, NumEngUserDBs, UserEngDBFileNames, UserEngDBDescriptions, UserEngDBSourceTypes, UserEngDBIsPipeMatTypes)
		'load the cost user databases
		Call LoadAvailableCostDBs(NumCostUserDBs, UserCostDBFileNames, UserCostDBCategories, UserCostDBDescriptions, UserCostDBLinkFileNames, UserCostDBLinkDescriptions, UserCostDBSourceTypes)
		'load the energy cost user databases
		Call LoadAvailableEnergyCostDBs(DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser, NumEnergyCostUserDBs, UserEnergyCostDBFileNames, UserEnergyCostDBDescriptions, UserEnergyCostDBSourceTypes)
		'concactenate the dbnames and the numdbs
		For AdditionalIndex = 1 To NumNewDatabases
			' New entries are read from index 1. Engineering and energy-cost categories go to
			' their own lists; every other category goes to the cost list with its category kept.
			' Each new entry is marked as a network user source.
			If NewDBType(AdditionalIndex) = DatabaseObject.dbcategoryEnum.dbcategoryEngineering Then
				'add to the engineering database list
				NumEngUserDBs = NumEngUserDBs + 1
				' Each ReDim Preserve grows the array by one; index 0 is never filled, so entries
				' run from 1 to the count.
				ReDim Preserve UserEngDBFileNames(NumEngUserDBs)
				ReDim Preserve UserEngDBDescriptions(NumEngUserDBs)
				ReDim Preserve UserEngDBSourceTypes(NumEngUserDBs)
				ReDim Preserve UserEngDBIsPipeMatTypes(NumEngUserDBs)
				'set new values to the user engineering arrays
				UserEngDBFileNames(NumEngUserDBs) = NewDBFileName(AdditionalIndex)
				UserEngDBDescriptions(NumEngUserDBs) = NewDBDescription(AdditionalIndex)
				UserEngDBSourceTypes(NumEngUserDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
				UserEngDBIsPipeMatTypes(NumEngUserDBs) = False
			ElseIf NewDBType(AdditionalIndex) = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost Then
				'add to the energy cost database list
				NumEnergyCostUserDBs = NumEnergyCostUserDBs + 1
				ReDim Preserve UserEnergyCostDBFileNames(NumEnergyCostUserDBs)
				ReDim Preserve UserEnergyCostDBDescriptions(NumEnergyCostUserDBs)
				ReDim Preserve UserEnergyCostDBSourceTypes(NumEnergyCostUserDBs)
				'set new values to the user energy cost arrays
				UserEnergyCostDBFileNames(NumEnergyCostUserDBs) = NewDBFileName(AdditionalIndex)
				UserEnergyCostDBDescriptions(NumEnergyCostUserDBs) = NewDBDescription(AdditionalIndex)
				UserEnergyCostDBSourceTypes(NumEnergyCostUserDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
			Else
				'add to the financial database list
				NumCostUserDBs = NumCostUserDBs + 1
				ReDim Preserve UserCostDBFileNames(NumCostUserDBs)
				ReDim Preserve UserCostDBCategories(NumCostUserDBs)
				ReDim Preserve UserCostDBDescriptions(NumCostUserDBs)
				ReDim Preserve UserCostDBLinkFileNames(NumCostUserDBs)
				ReDim Preserve UserCostDBLinkDescriptions(NumCostUserDBs)
				ReDim Preserve UserCostDBSourceTypes(NumCostUserDBs)
				'set new values to the user cost arrays
				UserCostDBFileNames(NumCostUserDBs) = NewDBFileName(AdditionalIndex)
				UserCostDBCategories(NumCostUserDBs) = NewDBType(AdditionalIndex)
				UserCostDBDescriptions(NumCostUserDBs) = NewDBDescription(AdditionalIndex)
				' Link file names and descriptions are stored only for cost entries.
				UserCostDBLinkFileNames(NumCostUserDBs) = NewDBEngLinkFilename(AdditionalIndex)
				UserCostDBLinkDescriptions(NumCostUserDBs) = NewDBEngLinkDesc(AdditionalIndex)
				UserCostDBSourceTypes(NumCostUserDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
			End If
		Next AdditionalIndex

		'rewrite/Save the databases to the files
		Call WriteDatabaseLib(NumEngUserDBs, UserEngDBFileNames, UserEngDBSourceTypes, NumCostUserDBs, UserCostDBFileNames, UserCostDBLinkFileNames, UserCostDBLinkDescriptions, UserCostDBSourceTypes, NumEnergyCostUserDBs, UserEnergyCostDBFileNames, UserEnergyCostDBSourceTypes)

	End Sub

#End Region

#Region " Sub LoadUserEngDBCombo "

	''' <summary>
	''' Lists engineering databases whose source is local user or network user, storing the
	''' DatabaseObj index as each item's value. ItemType 0 lists all of them; otherwise only those
	''' where IsDBFieldConnected(ItemType) holds, plus the local user one when ForceLocalUser is
	''' set.
	''' </summary>
	Friend Sub LoadUserEngDBCombo(ByRef LocalCombo As RENVEVIAComboBox, ByRef ItemType As Integer, ByRef ForceLocalUser As Boolean)

		Dim I As Integer

		With LocalCombo
			' All adds happen between BindStart and BindEnd.
			.BindStart()
			For I = 1 To NumDatabases
				If DatabaseObj(I).DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryEngineering Then
					If DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Or DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
						If ItemType = 0 Then
							.RENVEVIAListAdd(DatabaseObj(I).Description, I)
						Else
							If DatabaseObj(I).IsDBFieldConnected(ItemType) Then
								.RENVEVIAListAdd(DatabaseObj(I).Description, I)
							Else
								If ForceLocalUser And DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
									.RENVEVIAListAdd(DatabaseObj(I).Description, I)
								End If
							End If
						End If
					End If
				End If
			Next I
			.BindEnd()
		End With

	End Sub

#End Region

#Region " Sub LoadUserEnergyCostDBCombo "

	''' <summary>
	''' Same filtering as LoadUserEngDBCombo, applied to energy-cost databases.
	''' </summary>
	Friend Sub LoadUserEnergyCostDBCombo(ByRef LocalCombo As RENVEVIAComboBox, ByRef ItemType As Integer, ByRef ForceLocalUser As Boolean)

		Dim I As Integer

		With LocalCombo
			.BindStart()
			For I = 1 To NumDatabases
				If DatabaseObj(I).DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost Then
					If DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Or DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
						If ItemType = 0 Then
							.RENVEVIAListAdd(DatabaseObj(I).Description, I)
						Else
							If DatabaseObj(I).IsDBFieldConnected(ItemType) Then
								.RENVEVIAListAdd(DatabaseObj(I).Description, I)
							Else
								If ForceLocalUser And DatabaseObj(I).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
									.RENVEVIAListAdd(DatabaseObj(I).Description, I)
								End If
							End If
						End If
					End If
				End If
			Next I
			.BindEnd()
		End With

	End Sub

#End Region

#Region " Sub ListDBSectionItems Method "

	''' <summary>
	''' Reads one section into FillDataLine (raw lines) and DataLineName (display names), both
	''' 1-based, and optionally adds each name to TargetList with its record number as value. With
	''' SourceFileNum 0 the file is opened here and the header found; otherwise reading continues
	''' from the caller's current position and the caller's file stays open.
	''' </summary>
	Friend Sub ListDBSectionItems(ByRef TargetList As RENVEVIACheckedListBox, ByRef SourceFileName As String, ByVal SourceFileNum As Integer, ByRef SectionType As Integer, ByRef ComponentType As Integer, ByRef NumberOfItems As Integer, ByRef FillDataLine() As String, ByRef DataLineName() As String, ByRef ListErrFlag As Integer, Optional ByRef LoadList As Boolean = True)

		Dim Count As Integer
		Dim Add1 As Integer
		Dim TargetFileNum As Integer
		Dim sDiam As String
		Dim FittingLossItem As FittingLossItem
		Dim sTypeName As String
		Dim ParserPos As Integer
		Dim ErrCode As Integer

		If LoadList Then
			TargetList.BindStart()
			TargetList.BindEnd()
		End If
		NumberOfItems = 0
		If SourceFileNum = 0 Then
			'open the target file
			TargetFileNum = FreeFile()
			FileOpen(TargetFileNum, SourceFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
			'open the specified subsection
			If SectionType = 2 Then
				sTypeName = AllJctTypeObj.GetCustomHeader(ComponentType)
			Else
				sTypeName = DatabaseObj(1).GetDBSectionHeader(SectionType, False)
			End If
			FindHeading(TargetFileNum, sTypeName, ErrCode, False, False)
			If ErrCode <> 0 Then GoTo Begin_Error
		Else
			TargetFileNum = SourceFileNum
		End If
		'retrieve the number of items
		ReadNumberOfItems(TargetFileNum, "Number", NumberOfItems, ErrCode, False)
		If (ErrCode = 0) Then
			'save the data
			ReDim FillDataLine(NumberOfItems)
			ReDim DataLineName(NumberOfItems)
			For Count = 1 To NumberOfItems
				FillDataLine(Count) = LineInput(TargetFileNum)
				' Reading stops at a blank line or a line starting with "[", the next section
				' header, so an overstated count does not pull in records from another section.
				' That line is still stored in FillDataLine.
				If String.IsNullOrWhiteSpace(FillDataLine(Count)) OrElse FillDataLine(Count).Substring(0, 1) = "[" Then Exit For
				'get the data for the specific record
				Select Case SectionType
					' Criteria sections use the first comma field as the display name.
					Case GlobalDeclarations.dbInputDataType.dbFittingLossAddCritLen, GlobalDeclarations.dbInputDataType.dbFittingLossAddCritDiamWays, GlobalDeclarations.dbInputDataType.dbFittingLossAddCritErgnClass
						ParserPos = 1
						Call GetStringData(FillDataLine(Count), ParserPos, GlobalDeclarations.sepTypeEnum.SepTypeComma, DataLineName(Count), ErrCode, True)
					' Custom records skip the leading integer, then join name, diameter and type.
					' An empty diameter or type becomes "All Sizes" or "All Types", e.g. name
					' Elbow, empty diameter and type Long give "Elbow, All Sizes, Long".
					Case GlobalDeclarations.dbInputDataType.dbFittingLossAddCustom
						'item type
						ParserPos = 1
						GetIntegerData(FillDataLine(Count), ParserPos, GlobalDeclarations.sepTypeEnum.SepTypeComma, Add1, ErrCode)
						'subtype name
						GetStringData(FillDataLine(Count), ParserPos, GlobalDeclarations.sepTypeEnum.SepTypeComma, DataLineName(Count), ErrCode, True)
						'get the diameter
						GetStringData(FillDataLine(Count), ParserPos, GlobalDeclarations.sepTypeEnum.SepTypeComma, sDiam, ErrCode, True)
						If String.IsNullOrEmpty(sDiam) Then DataLineName(Count) = DataLineName(Count) & ", All Sizes" Else DataLineName(Count) = DataLineName(Count) & ", " & sDiam
						'get the type
						GetStringData(FillDataLine(Count), ParserPos, GlobalDeclarations.sepTypeEnum.SepTypeComma, sDiam, ErrCode, True)
						If String.IsNullOrEmpty(sDiam) Then DataLineName(Count) = DataLineName(Count) & ", All Types" Else DataLineName(Count) = DataLineName(Count) & ", " & sDiam
					Case GlobalDeclarations.dbInputDataType.dbAllJunctionLossCstmFitLoss
						FittingLossItem = New FittingLossItem()
						ParserPos = 1
						' The whole line is parsed into a FittingLossItem so its own display-name
						' logic builds the label.
						FittingLossItem.ParseData(FillDataLine(Count), ParserPos)
						DataLineName(Count) = FittingLossItem.GetDisplayName(1, False)
				End Select
				If LoadList Then TargetList.RENVEVIAListAdd(DataLineName(Count), Count)
			Next Count
			'close the target file
			If SourceFileNum = 0 Then FileClose(TargetFileNum)
			FittingLossItem = Nothing
			' The returned count is taken from the target list's entries rather than the loop
			' counter.
			NumberOfItems = TargetList.RENVEVIAList.Count
			ListErrFlag = 0
		Else
			GoTo Begin_Error
		End If
		Exit Sub

' The file is closed only when it was opened here; the caller then sees flag 1 and zero items.
Begin_Error:
		If SourceFileNum = 0 Then FileClose(TargetFileNum)
		ListErrFlag = 1
		NumberOfItems = 0
		FittingLossItem = Nothing
	End Sub

#End Region

#Region " Sub LoadAvailableEngDBs Method "

	''' <summary>
	''' Builds 1-based lists of engineering database files visible at ShowDBSourceLevel. The checks
	''' against this level rely on the numeric order of dbsourcetypeEnum. The order is the internal
	''' default file, then the local user file, then entries from the network and network-user list
	''' files.
	''' </summary>
	Friend Sub LoadAvailableEngDBs(ByRef ShowDBSourceLevel As DatabaseObject.dbsourcetypeEnum, ByRef NumEngDBs As Integer, ByRef EngDBFilename() As String, ByRef EngDBDescription() As String, ByRef EngDBSourceType() As DatabaseObject.dbsourcetypeEnum, ByRef EngDBIsPipeMatType() As Boolean)

		Dim TargetFileName As String
		Dim TargetFileNum As Integer
		Dim TargetDBName As String
		Dim DBListCount As DatabaseObject.dbsourcetypeEnum
		Dim NumLoadedDBs As Integer
		Dim TargetDBIndex As Integer
		Dim CountA As Integer
		Dim CountB As Integer
		Dim ErrCode As Integer

		' In EXE mode, runtime errors skip to the next statement instead of raising.
		If EXE_Mode Then On Error Resume Next
		NumEngDBs = 0
		'add the internal and user customer databases
		If ShowDBSourceLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Then
			NumEngDBs = 1
			' ReDim without Preserve starts the arrays fresh. When the internal file is not
			' requested, the ReDim Preserve below does the first sizing.
			ReDim EngDBFilename(NumEngDBs)
			ReDim EngDBDescription(NumEngDBs)
			ReDim EngDBSourceType(NumEngDBs)
			ReDim EngDBIsPipeMatType(NumEngDBs)
			EngDBFilename(NumEngDBs) = GlobalDeclarations.DefInternalDBFile
			EngDBDescription(NumEngDBs) = GetDBName(GlobalDeclarations.DefInternalDBFile, False)
			EngDBSourceType(NumEngDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
			EngDBIsPipeMatType(NumEngDBs) = False
		End If
		If ShowDBSourceLevel <= DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
			NumEngDBs = NumEngDBs + 1
			ReDim Preserve EngDBFilename(NumEngDBs)
			ReDim Preserve EngDBDescription(NumEngDBs)
			ReDim Preserve EngDBSourceType(NumEngDBs)
			ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
			EngDBFilename(NumEngDBs) = UserData_FileName
			EngDBDescription(NumEngDBs) = GetDBName(UserData_FileName, False)
			EngDBSourceType(NumEngDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
			EngDBIsPipeMatType(NumEngDBs) = False
		End If
		'now add any network databases
		For DBListCount = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
			' A list file is read only when its level is at or above the requested one.
			If DBListCount >= ShowDBSourceLevel Then
				If DBListCount = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then
					TargetFileName = NetworkAvailDBFileName
				End If
				If DBListCount = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
					TargetFileName = UserAvailDBFileName
				End If
				TargetFileNum = FreeFile()
				' A missing list file adds nothing.
				If FileExists(TargetFileName) Then
					FileOpen(TargetFileNum, TargetFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
					'now find the subsection called "Databases"
					Call FindHeading(TargetFileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEngineering), ErrCode, False, False)
					If ErrCode = 0 Then
						Call ReadNumberOfItems(TargetFileNum, "Number", NumLoadedDBs, ErrCode, False)
						' If the count line cannot be read, nothing is added from this file.
						If ErrCode = 0 Then
							'loop to get the DBs
							For CountA = 1 To NumLoadedDBs
								TargetDBName = LineInput(TargetFileNum)
								' Paths beginning with "." are resolved through BuildFilePath
								' before the existence check.
								If TargetDBName.Substring(0, 1) = "." Then
									TargetDBName = BuildFilePath(TargetDBName, 1, 0)
								End If
								If FileExists(TargetDBName) Then
									TargetDBIndex = 0
									' A file already listed keeps its first entry and source type;
									' the comparison is case-insensitive under Option Compare
									' Text.
									For CountB = 1 To NumEngDBs
										If TargetDBName = EngDBFilename(CountB) Then
											TargetDBIndex = CountB
											Exit For
										End If
									Next CountB
									If TargetDBIndex = 0 Then
										NumEngDBs = NumEngDBs + 1
										ReDim Preserve EngDBFilename(NumEngDBs)
										ReDim Preserve EngDBDescription(NumEngDBs)
										ReDim Preserve EngDBSourceType(NumEngDBs)
										ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
										EngDBFilename(NumEngDBs) = TargetDBName
										EngDBDescription(NumEngDBs) = GetDBName(TargetDBName, False)
										EngDBSourceType(NumEngDBs) = DBListCount
										EngDBIsPipeMatType(NumEngDBs) = False
									End If
								End If
							Next CountA
						End If
					Else
						' Without the engineering header, each line from the current position to
						' end of file is treated as a path. There is no duplicate check or "."
						' resolution.
						Do While Not EOF(TargetFileNum)
							TargetDBName = LineInput(TargetFileNum)
							If FileExists(TargetDBName) Then
								NumEngDBs = NumEngDBs + 1
								ReDim Preserve EngDBFilename(NumEngDBs)
								ReDim Preserve EngDBDescription(NumEngDBs)
								ReDim Preserve EngDBSourceType(NumEngDBs)
								ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
								EngDBFilename(NumEngDBs) = TargetDBName
								EngDBDescription(NumEngDBs) = GetDBName(TargetDBName, False)
								EngDBSourceType(NumEngDBs) = DBListCount
								EngDBIsPipeMatType(NumEngDBs) = False
							End If
						Loop
					End If
				End If
				FileClose(TargetFileNum)
			End If
		Next DBListCount

	End Sub

#End Region

End Module
