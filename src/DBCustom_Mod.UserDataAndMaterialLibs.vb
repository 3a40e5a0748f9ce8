Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Module DBCustom_Mod


#Region "Read User Data File"

	Friend Sub ReadMaterialList()

		Dim SectionName As String
		Dim FileNumber As Integer
		Dim IsEngReq As Boolean
		Dim ErrFlag As Integer

		Dim Phase As Integer
		Dim J As Integer

		'initialize the list of databases
		RemoveAllMaterials()
		ComponentData.NumberOfPipeMaterials = 0

		'call read procedure for each file
		For Phase = 1 To 2
			For J = 1 To ComponentData.NumDatabases
				IsEngReq = True
				Select Case ComponentData.DatabaseObj(J).DBSourceType
					Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTCustom, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat, DatabaseObject.dbsourcetypeEnum.dbsourcetypeImportedASCII
						If Phase = 1 Then IsEngReq = False
					Case Else
						If Phase = 2 Then IsEngReq = False
				End Select


				' Field 3 is the material section, so only libraries that have it connected are
				' opened.
				If ComponentData.DatabaseObj(J).IsDBFieldConnected(3) And IsEngReq Then
					FileNumber = FreeFile()
					FileOpen(FileNumber, ComponentData.DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
					If Err.Number = 0 Then
						SectionName = ComponentData.DatabaseObj(J).GetDBSectionHeader(3, False)
						' ErrFlag is 0 only when the section heading was found, which leaves the
						' file positioned just past it.
						FindHeading(FileNumber, SectionName, ErrFlag, False, False)
						If ErrFlag = 0 Then
							ReadMatFile(FileNumber, J)
						End If
					End If
					FileClose(FileNumber)
				End If
			Next J
		Next Phase

	End Sub

	Friend Sub ReadMatFile(ByRef FileNumber As Integer, ByRef SourceNumber As Integer)

		'given filenumber for user data file -- read in all the data
		Dim NumMats As Integer
		Dim I As Integer
		Dim ErrFlag As Integer
		Dim MatLine As String

		' The section must begin with a "Number" item followed by exactly that many lines, one
		' material per line. A count of 0 returns without reading further.
		ReadNumberOfItems(FileNumber, "Number", NumMats, ErrFlag, False)
		If NumMats = 0 Then Exit Sub
		Try
			For I = 1 To NumMats
				MatLine = LineInput(FileNumber)
				PutMatInDB(MatLine, SourceNumber)
			Next I

		Catch ex As Exception
			Cursor.Current = Cursors.Default
			Call ShowMessage("Error reading the pipe material list in library file '" & ComponentData.DatabaseObj(SourceNumber).FileName & "'. Only part of the material list was loaded. " & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try

	End Sub

	''' <summary>
	''' Errors are trapped only in EXE_Mode; otherwise they propagate to the caller.
	''' </summary>
	Friend Sub ReadUserDataFile()
		' this procedure is used at start up and when the user resets the
		' database.  It is used to restore the custom component menu
		' to the default setup.  The developer must copy in any new
		' additions to the components that are desired to all of the
		' user files residing at remote locations

		'open the file for AFT_USR.dat" residing in the data folder
		If EXE_Mode Then On Error GoTo ErrHandler

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadFluidNames", gendebugEnum.gendebugStatup)
		ReadFluidNames()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadCompNames", gendebugEnum.gendebugStatup)
		ReadCompNames()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadMaterialList", gendebugEnum.gendebugStatup)
		ReadMaterialList()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadInsulationNames", gendebugEnum.gendebugStatup)
		ReadInsulationNames()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadAddLosses", gendebugEnum.gendebugStatup)
		ReadAddLosses()
		Read_INI_FittingAndLossesFavorites(1)

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadEnergyCosts", gendebugEnum.gendebugStatup)
		ReadEnergyCosts()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadPipeMaterialCosts", gendebugEnum.gendebugStatup)
		ReadPipeMaterialCosts()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadComponentCosts", gendebugEnum.gendebugStatup)
		ReadComponentCosts()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadAddLossCosts", gendebugEnum.gendebugStatup)
		ReadAddLossCosts()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadCostScaleTablesAndMultipliers", gendebugEnum.gendebugStatup)
		ReadCostScaleTablesAndMultipliers()

		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling RemoveAllDBDups", gendebugEnum.gendebugStatup)
		' Runs last so the fluid and junction lists read above are complete before duplicates are
		' looked for.
		RemoveAllDBDups()

		Exit Sub
ErrHandler:

	End Sub

	Friend Sub RebuildIndexes()
		'this procedure will take the custom data tables in ram and update
		' the custom menu and create a new sorted listing of components
		' it is called whenever a db custom change is updated by the
		'user update program and the add to db routine

		Dim OrgCursor As Cursor

		If EXE_Mode Then On Error GoTo ErrHandler
		' The cursor saved here is put back once the rebuild finishes.
		OrgCursor = Cursor.Current
		Cursor.Current = Cursors.WaitCursor
		'call ReadUserDataFile to completely rebuild entire custom Data arrays
		'calls rebuild catlists
		ReadUserDataFile()
		' rebuild add losses list
		ComponentData.AddLossMgr.RestoreUserLosses()
		Cursor.Current = OrgCursor
		Exit Sub

ErrHandler:

	End Sub

	Private Sub RemoveAllDBDups()
		'removes duplicate custom fluids and junctions and reports them to the user

		Dim NumDups As Integer = 0
		Dim DupNames() As String, DupFiles() As String

		' Both calls share NumDups, so the junction duplicates are added after the fluid ones in
		' the same 1-based arrays.
		RemoveCustFluidDups(NumDups, DupNames, DupFiles)
		RemoveCustJctDups(NumDups, DupNames, DupFiles)

		If NumDups > 0 Then
			Dim I As Integer
			Dim HeaderStr As String
			Dim InfoForm As General_Info_Form

			For I = 1 To NumDups
				' For example "Water" from file "A.dat" becomes "Water, File: A.dat".
				DupNames(I) = DupNames(I) & ", File: " & DupFiles(I)
			Next I

			Cursor.Current = Cursors.Default
			InfoForm = New General_Info_Form()
			With InfoForm
				.Text = "Duplicate Library Items Found"
				.LBL_Header.Text = "The following duplicates were not included in the data for this model:"
				.HelpTopic = HelpSource.HelpEnum.Database_Manager
				With .LST_Info
					.BindStart()
					.BindEnd()
					HeaderStr = "Duplicate custom data names were found for "
					' Picks singular or plural, e.g. 3 duplicates gives "Duplicate custom data
					' names were found for 3 items."
					If NumDups = 1 Then
						HeaderStr &= "1 item."
					Else
						HeaderStr = HeaderStr & ToSTR(NumDups) & " items."
					End If
					.RENVEVIAListAdd(HeaderStr)
					.RENVEVIAListAdd("")
				End With
				.ShowDataWithArray(0, 0, DupNames, NumDups, False, True)
			End With
			InfoForm.ShowDialog()
		End If

	End Sub
#End Region

#Region "Custom Data Modifications"

	Friend Sub SetCustomCombo(ByRef LocalForm As Object)
		'this procedure sets the form's custom component combo to the custom name
		'if the name is not in the list then "none" is set

		If EXE_Mode Then On Error GoTo ErrHandler
		Dim MsgStr As String

		' LocalForm is late bound, so it must expose cFormJctObj, CMB_CustomList and
		' cCMB_CustomList. An index above 0 means the name is still in the list.
		If GetCustomCompIndex(LocalForm.cFormJctObj.CustomName) > 0 Then
			LocalForm.CMB_CustomList.RENVEVIAListSetSelectedItem(LocalForm.cFormJctObj.CustomName)
		Else
			' "None" marks that no custom component is set, so it raises no warning.
			If LocalForm.cFormJctObj.CustomName <> "None" Then
				Cursor.Current = Cursors.Default
				MsgStr = "Error reading in custom junction component '" & LocalForm.cFormJctObj.CustomName & "'."
				MsgStr = MsgStr & " This component is no longer in your user data file."
				Call ShowMessage(MsgStr, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				LocalForm.cFormJctObj.CustomName = "None"
				LocalForm.cFormJctObj.CustomName = "None"
				LocalForm.cCMB_CustomList.SelectedIndex = -1
			End If
		End If
		Exit Sub

ErrHandler:
	End Sub

	Friend Sub SetUpCustomFluidData(ByRef FluidName As String, ByRef FluidObj As Fluid, ByVal FluidIndex As Integer, ByRef ErrFlag As Integer)

		'this subrountine takes a Fluid object from the global command language and
		' assigns it the basic and intermediate parameters from fluid data
		' this is an override for the fluid intermediate calcs that were implemented for components
		If EXE_Mode Then On Error GoTo ErrHandler

		'First, find index for the  input fluid name
		If FluidIndex = 0 Then
			FluidIndex = GetCustomFluidIndex(FluidName)
			' if not found, return error
			If FluidIndex = 0 Then
				ErrFlag = 2
				Exit Sub
			End If
		Else
			If FluidIndex < 0 Or FluidIndex > ComponentData.NumCustomFluids Then
				ErrFlag = 1
				Exit Sub
			End If
		End If

		FluidObj.CopyMeFromBasicData(ComponentData.CustomFluidObj(FluidIndex))


		'Now, indicate that no dialog should be shown, no dialog should be automatically,
		' called by FinishMatlCalcs
		FluidObj.SetUpCustomData(ErrFlag, True)

		Exit Sub
ErrHandler:

	End Sub

	''' <summary>
	''' Rewrites only the pipe material section. Other lines are copied to a temporary file, which
	''' then replaces the library file and is deleted.
	''' </summary>
	Friend Sub UpdateCstmMatList(ByRef DBIndex As Integer)
		'DESCRIPTION: adds a pipe material to the current User data file
		Dim TempLine, Temp As String
		Dim I, MatNum, ReadIndex, WriteIndex As Integer
		Dim FileName, Line As String


		'open both files


		FileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		WriteIndex = FreeFile()
		FileOpen(WriteIndex, FileName, OpenMode.Output)

		ReadIndex = FreeFile()
		FileOpen(ReadIndex, ComponentData.DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

		'first get the number of materials
		MatNum = NumMatEntries(DBIndex)


		'get to the pipe mat list
		Line = ""
		Temp = ComponentData.DatabaseObj(1).GetDBSectionHeader(3, False)
		' Lines up to and including the material section header are copied with leading and
		' trailing spaces removed.
		Do Until Line = Temp Or EOF(ReadIndex) = True
			Line = LineInput(ReadIndex)
			Line = Line.Trim()
			PrintLine(WriteIndex, Line)
		Loop

		' If the header never appears, it is appended after a blank separator line (when the last
		' line was not already empty).
		If EOF(ReadIndex) Then
			If Not String.IsNullOrEmpty(Line) Then PrintLine(WriteIndex, " ")
			PrintLine(WriteIndex, Temp)
		End If

		' The section is rebuilt from the materials in memory, not from the old lines in the file.
		PrintLine(WriteIndex, "Number= " & ToSTR(MatNum))

		' now write all of the old materials that were defined by the
		'user at run time
		If MatNum > 0 Then
			For I = 1 To ComponentData.NumberOfPipeMaterials
				ComponentData.PipeMaterialList(I).PrintAllElements(WriteIndex, DBIndex)
			Next I
		End If
		PrintLine(WriteIndex, " ")

		'get to the custom component list
		Line = ""
		' The old material lines are skipped. Copying resumes at the next line starting with "[",
		' which begins the following section.
		Do Until (Not String.IsNullOrEmpty(Line)) AndAlso Line.Substring(0, 1) = "[" Or EOF(ReadIndex) = True
			Line = LineInput(ReadIndex)
		Loop

		' print out the first line that was not a material in the section ([Custom Component List]...)
		If Not EOF(ReadIndex) Then
			PrintLine(WriteIndex, Line)

			'print the remainder of the file
			Line = ""
			Do Until EOF(ReadIndex) = True
				Line = LineInput(ReadIndex)
				Line = Line.Trim()
				PrintLine(WriteIndex, Line)
			Loop
		End If

		FileClose(WriteIndex)
		FileClose(ReadIndex)
		' The library file is overwritten only after both files are closed.
		FileCopy(FileName, ComponentData.DatabaseObj(DBIndex).FileName)

		Kill(FileName)

		BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)

	End Sub
#End Region

#Region "Material Library Functions"

	''' <summary>
	''' Returns 0 when the material is not found. ID is stored in IDUnits, so it is scaled by the
	''' feet conversion for that unit.
	''' </summary>
	Friend Function GetMaterialID_Feet(ByRef Material As String, ByRef MSize As String, ByRef MType As String) As Single
		'This procedure will get the diameter given the pipe name,size, and type
		If EXE_Mode Then On Error GoTo ErrHandler
		Dim CrntMatIndex, CrntSizeIndex, CrntTypeIndex As Integer

		Dim PipeTypeSched As PipeTypeSchedule

		Pipe_Mod.GetPipeMST(Material, MSize, MType, CrntMatIndex, CrntSizeIndex, CrntTypeIndex)

		If CrntMatIndex = 0 Or CrntSizeIndex = 0 Or CrntTypeIndex = 0 Then
			GetMaterialID_Feet = 0
		Else
			PipeTypeSched = ComponentData.PipeMaterialList(CrntMatIndex).PipeSize(CrntSizeIndex).PipeType(CrntTypeIndex)
			GetMaterialID_Feet = PipeTypeSched.ID * Units_Mod.Convert_To_Feet(PipeTypeSched.IDUnits)
		End If
		Exit Function

ErrHandler:

	End Function

	Friend Function GetMaterialWallThickness_Inch(ByRef Material As String, ByRef MSize As String, ByRef MType As String) As Single
		'This procedure will get the wall thickness in inches given the pipe name,size, and type
		If EXE_Mode Then On Error GoTo ErrHandler
		Dim CrntMatIndex, CrntSizeIndex, CrntTypeIndex As Integer

		Dim PipeTypeSched As PipeTypeSchedule

		Pipe_Mod.GetPipeMST(Material, MSize, MType, CrntMatIndex, CrntSizeIndex, CrntTypeIndex)

		' All three indexes must be found, otherwise 0 is returned.
		If CrntMatIndex = 0 Or CrntSizeIndex = 0 Or CrntTypeIndex = 0 Then
			GetMaterialWallThickness_Inch = 0
		Else
			PipeTypeSched = ComponentData.PipeMaterialList(CrntMatIndex).PipeSize(CrntSizeIndex).PipeType(CrntTypeIndex)
			' Wall thickness is stored in feet, e.g. 0.0125 ft * 12 = 0.15 in.
			GetMaterialWallThickness_Inch = PipeTypeSched.WallThicknessFeet * 12
		End If

		Exit Function

ErrHandler:
	End Function

	Friend Sub RemoveAllMaterials()
		'This procedure removes all materials from the material array
		Dim I As Integer
		If EXE_Mode Then On Error GoTo ErrHandler

		For I = 1 To ComponentData.NumberOfPipeMaterials
			ComponentData.PipeMaterialList(I) = Nothing
		Next I
		' Leaves an empty array with slots 0 and 1. The list is 1-based, and its size is tracked
		' by NumberOfPipeMaterials.
		ReDim ComponentData.PipeMaterialList(1)
		ComponentData.NumberOfPipeMaterials = 0

		Exit Sub
ErrHandler:

	End Sub

#End Region

	''' <summary>
	''' Returns 0 when no description matches. The first match wins.
	''' </summary>
	Friend Function GetConnectedDBIndex(ByVal TitleString As String) As Integer
		'given the title string return the index to the associated database

		Dim I As Integer

		If EXE_Mode Then On Error GoTo ErrHandler
		GetConnectedDBIndex = 0
		TitleString = ToUpperAFT(TitleString)
		For I = 1 To ComponentData.NumDatabases
			If ToUpperAFT(ComponentData.DatabaseObj(I).Description) = TitleString Then
				GetConnectedDBIndex = I
				Exit For
			End If
		Next I
		Exit Function
ErrHandler:

	End Function

	''' <summary>
	''' Returns "" when no library uses that file name.
	''' </summary>
	Friend Function GetConnectedDBDesc(ByVal DBFilename As String) As String
		'given the file name return the description of the associated database

		Dim I As Integer

		If EXE_Mode Then On Error GoTo ErrHandler
		GetConnectedDBDesc = ""
		DBFilename = ToUpperAFT(DBFilename)
		For I = 1 To ComponentData.NumDatabases
			If ToUpperAFT(ComponentData.DatabaseObj(I).FileName) = DBFilename Then
				GetConnectedDBDesc = ComponentData.DatabaseObj(I).Description
				Exit For
			End If
		Next I
		Exit Function

ErrHandler:
	End Function

	Friend Function GetDBIndex(ByVal DBDescription As String) As Integer
		'given the DB Description return the index for the database

		Dim I As Integer

		If EXE_Mode Then On Error GoTo ErrHandler
		GetDBIndex = 0
		DBDescription = ToUpperAFT(DBDescription)
		For I = 1 To ComponentData.NumDatabases
			If ToUpperAFT(ComponentData.DatabaseObj(I).Description) = DBDescription Then
				GetDBIndex = I
				Exit For
			End If
		Next I
		Exit Function

ErrHandler:
	End Function

	Friend Sub SetStaticDatabases()

		Dim TempMsg As String
		Dim FileNumber, I As Integer

		'get rid of any data structures that may have been filled with information
		'previously
		If EXE_Mode Then On Error GoTo ErrHandler

		' Slots 1 and 2 are always rebuilt as the internal library and the local user library.
		' NumStaticDatabases records that these two are fixed.
		For I = ComponentData.NumDatabases To 1 Step -1
			ComponentData.DatabaseObj(I) = Nothing
		Next I

		ComponentData.NumDatabases = 2
		ReDim Preserve ComponentData.DatabaseObj(ComponentData.NumDatabases)
		ComponentData.DatabaseObj(1) = New DatabaseObject()
		ComponentData.DatabaseObj(2) = New DatabaseObject()

		'Set the number of static DBs allocated - to track if the array of DB objects needs to be dimensioned larger
		' to accomodate newly added database(s)
		ComponentData.NumStaticDatabases = ComponentData.NumDatabases


		'Even if there is no internal library, we need to create the file so that database manager can find it in the future

		If Not FileExists(DefInternalDBFile) Then
			FileNumber = FreeFile()
			FileOpen(FileNumber, DefInternalDBFile, OpenMode.Output)
			PrintLine(FileNumber, "AFT INTERNAL LIBRARY")
			FileClose(FileNumber)
		End If

		' This info string is parsed by ParseDBInfo. It matches the user library string below
		' except for the source type and the write privilege, which here is read-only. The five
		' sections connected are those the program writes to these files and reads from them:
		' fluids, components, pipe materials, insulation and additional losses.
		TempMsg = "5," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldFluids) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldComponent) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldMaterial) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldInsulation) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss) & ",1"
		TempMsg = TempMsg & "," & GetDBName(DefInternalDBFile)
		TempMsg = TempMsg & "," & ToSTR(1)
		TempMsg = TempMsg & "," & ToSTR((DatabaseObject.dbwriteprivilegeEnum.dbwriteprivilegeReadOnly))
		TempMsg = TempMsg & ",None"

		ComponentData.DatabaseObj(1).ParseDBInfo(TempMsg, DefInternalDBFile, False)

		'only create the profile if it is not installed with installer
		If Not FileExists(UserData_FileName) Then
			FileNumber = FreeFile()
			FileOpen(FileNumber, UserData_FileName, OpenMode.Output)
			PrintLine(FileNumber, "LOCAL USER LIBRARY")
			FileClose(FileNumber)
		End If

		' Same layout as the internal library string, but marked custom and writable.
		TempMsg = "5," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldFluids) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldComponent) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldMaterial) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldInsulation) & ",1," & ToSTR(DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss) & ",1"
		TempMsg = TempMsg & "," & GetDBName(UserData_FileName)
		TempMsg = TempMsg & "," & ToSTR(1)
		TempMsg = TempMsg & "," & ToSTR((DatabaseObject.dbwriteprivilegeEnum.dbwriteprivilegeWrite))
		TempMsg = TempMsg & ",None"
		ComponentData.DatabaseObj(2).ParseDBInfo(TempMsg, UserData_FileName, False)

		Exit Sub

ErrHandler:
	End Sub

	Friend Sub FindMaterialDBs(ByRef NumEngDBs As Integer, ByRef EngDBFilename() As String, ByRef EngDBDescription() As String, ByRef EngDBSourceType() As DatabaseObject.dbsourcetypeEnum, ByRef EngDBIsPipeMatType() As Boolean)

		Dim HeaderString As String
		Dim DBFilename As String
		Dim TempMsg As String
		Dim I, err_Renamed, ErrFlag As Integer

		'find the dat files in the Pipe material library folder

		Dim FolderName As String = BuildFilePath("Pipe Material Libraries", 1, 0) & "\"
		If Not Directory.Exists(FolderName) Then
			Directory.CreateDirectory(BuildFilePath("Pipe Material Libraries", 1, 0))
			Dim SourceFolder As String = BuildFilePath("Pipe Material Databases", 1, 0) & "\"
			If Directory.Exists(SourceFolder) Then
				Dim files As String() = Directory.GetFiles(SourceFolder)
				For Each SourceFile As String In files
					If Not File.Exists(BuildFilePath("Pipe Material Libraries", 1, 0) & SourceFile.Substring(SourceFile.LastIndexOf("\"))) Then
						File.Copy(SourceFile, BuildFilePath("Pipe Material Libraries", 1, 0) & SourceFile.Substring(SourceFile.LastIndexOf("\")))
					End If
				Next
			End If
		End If
		Dim DbFilesList As String() = Directory.GetFiles(FolderName, "*.dat", SearchOption.TopDirectoryOnly)

		I = 0
		For Each DBFilename In DbFilesList
			' Read the number of materials to see if it is a material library
			Dim TempStr As New Text.StringBuilder(128)
			' A .dat file counts as a material library only when its "Pipe Material List" section
			' has a positive Number key.
			ErrFlag = GetPrivateProfileString("Pipe Material List", "Number", "", TempStr, TempStr.Capacity, DBFilename)
			If TempStr.Length > 0 AndAlso CInt(TempStr.ToString) > 0 Then
				' NumEngDBs is added to, not reset, so entries already in the 1-based arrays are
				' kept.
				NumEngDBs = NumEngDBs + 1
				ReDim Preserve EngDBFilename(NumEngDBs)
				ReDim Preserve EngDBDescription(NumEngDBs)
				ReDim Preserve EngDBSourceType(NumEngDBs)
				ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
				EngDBFilename(NumEngDBs) = DBFilename
				EngDBDescription(NumEngDBs) = GetDBName(DBFilename, False)
				EngDBSourceType(NumEngDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
				EngDBIsPipeMatType(NumEngDBs) = True
			End If
		Next DBFilename

	End Sub

	Friend Sub FindMaterialLibraries(ByRef LibraryInfoIn As List(Of LibraryBrowser_UC.EngineeringLibraryInfo))
		Dim FolderName As String = BuildFilePath("Pipe Material Libraries", 1, 0) & "\"

		Dim DbFilesList As String() = Directory.GetFiles(FolderName, "*.dat", SearchOption.TopDirectoryOnly)

		For Each DBFilename In DbFilesList
			' Read the number of materials to see if it is a material library
			Dim TempStr As New Text.StringBuilder(128)
			' Same test as FindMaterialDBs. This method does not create or seed the folder.
			Dim ErrFlag = GetPrivateProfileString("Pipe Material List", "Number", "", TempStr, TempStr.Capacity, DBFilename)
			If TempStr.Length > 0 AndAlso CInt(TempStr.ToString) > 0 Then
				Dim CrntLibInfo As New LibraryBrowser_UC.EngineeringLibraryInfo
				LibraryInfoIn.Add(CrntLibInfo)
				With CrntLibInfo
					.Filename = DBFilename
					.Description = GetDBName(DBFilename, False)
					.SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
					.IsPipeMatType = True
				End With
			End If
		Next DBFilename
	End Sub

End Module
