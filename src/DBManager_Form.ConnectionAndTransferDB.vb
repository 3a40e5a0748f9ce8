' Manages connections and file edits in the database manager form. Connecting a database builds a
' comma-separated info line from the module-level engineering, cost and energy lists and passes it
' to SetNewConnectedDB. Other handlers create or delete target database files and sections, and
' pick a source database for transfer. All of them share DataChangedFlag, DatabaseObj and the
' temporary source and target objects. On close, edits are committed through TransferTempFields
' before the library list is rewritten, TransferDB reads preference sections and indexes are
' rebuilt.
Option Strict Off
Option Explicit On
Imports System.Text

Partial Friend Class DBManager_Form
	Inherits System.Windows.Forms.Form
	
	'Add a connected engineering database
	Private Sub BTN_AddConnection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddConnection.Click
		
		Dim VBStyle As Integer
		Dim Title As String
		Dim i, NDB, Index As Integer
		Dim fname, Line As String
		Dim IsPipeMatType As Boolean
		Dim engconnected As Boolean
		Dim NClicks As Integer
		Dim NewDBName As String
		
		
		
		IsPipeMatType = False
		
		' With EXE_Mode set, runtime errors continue at the next statement, so the Index checks
		' further down decide whether anything gets connected.
		If EXE_Mode Then On Error Resume Next
		
		'Find the name
		If TVW_AvailableDB.SelectedNode Is Nothing Then Exit Sub
		' The node's display text is the only key; it is compared exactly against the Description
		' lists searched below.
		NewDBName = TVW_AvailableDB.SelectedNode.Text
		
		'We do not want to include pipe material databases.
		If Not TVW_AvailableDB.SelectedNode.Tag Is Nothing Then
			' Nodes tagged with PipeMatDBHeader return silently, with no message and no change to
			' the selection fields.
			If TVW_AvailableDB.SelectedNode.Tag.ToString = PipeMatDBHeader Then Exit Sub
		End If
		
		'Check to see if it's already connected
		For i = 1 To NumDatabases
			' The duplicate test compares descriptions only, so a connected database of any
			' category with the same name blocks the new one.
			If NewDBName = DatabaseObj(i).Description Then
				'Connected already
				Title = "That database is already connected."
				' MsgBoxStyle.OkOnly is 0, so this sum has the same value as Exclamation alone.
				VBStyle = MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly
				Call ShowMessage(Title, MsgBoxStyle.OkOnly, VBStyle, Me)
				Exit Sub
			End If
		Next i
		
		'Find it in engineering databases
		NClicks = 0
		' NClicks holds the category of the matched entry. Index keeps its default of 0 until a
		' match, and that zero is what lets the cost, energy and Kbase searches run in turn.
		NDB = NumEngDBs
		For i = 1 To NDB
			If NewDBName = EngDBDescription(i) Then
				NClicks = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
				Index = i
				' Every info line has five comma-separated fields: 0, description, category,
				' source type and link. For example, an engineering entry "Steel" with source type
				' 2 yields "0,Steel,<engineering category>,2,None".
				Line = "0"
				Line = Line & "," & EngDBDescription(i)
				Line = Line & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryEngineering)
				Line = Line & "," & ToSTR(EngDBSourceType(i))
				Line = Line & ",None" 'don't need link info
				fname = EngDBFilename(i)
				IsPipeMatType = EngDBIsPipeMatType(Index)
				Exit For
			End If
		Next i
		
		'If not found in engineering databases, try cost databases
		If Index = 0 Then
			
			NDB = NumCostDBs
			For i = 1 To NDB
				If NewDBName = CostDBDescription(i) Then
					' Cost entries take their category from CostDBType, which is what lets the
					' Means licence test below single out that category.
					NClicks = CostDBType(i)
					Index = i
					Line = "0"
					Line = Line & "," & CostDBDescription(i)
					Line = Line & "," & ToSTR(NClicks)
					Line = Line & "," & ToSTR(CostDBSourceType(i))
					' For cost entries the link field carries the trimmed description of the
					' engineering database the cost database depends on.
					Line = Line & "," & Trim(CostDBEngLinkDesc(i))
					fname = CostDBFilename(i)
					Exit For
				End If
			Next i
			
			'Check for licensing of Means Cost Database
			If NClicks = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData And Not MeansCostDataAvailable Then
				Title = "You cannot connect to a Means Cost Database beacuse you do not have a valid license for it."
				VBStyle = MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly
				Call ShowMessage(Title, MsgBoxStyle.OkOnly, VBStyle, Me)
				' Clearing Index skips the link check and lets the energy and Kbase searches run,
				' so the cost entry is not connected.
				Index = 0
			End If
			
			'Check for connected engineering database
			If Index > 0 Then
				
				' A cost database connects only when its linked engineering description matches
				' the Description of an already connected database.
				engconnected = False
				For i = 1 To NumDatabases
					If CostDBEngLinkDesc(Index) = DatabaseObj(i).Description Then
						engconnected = True
						Exit For
					End If
				Next i
				
				If Not engconnected Then
					
					Dim sb As New StringBuilder
					
					sb.AppendLine("This cost database is linked to the following engineering database which is not yet loaded:")
					sb.AppendLine()
					sb.AppendLine(CostDBEngLinkDesc(Index))
					sb.AppendLine()
					sb.AppendLine("Please load the engineering database first.")
					
					'Let the user know which engineering database is not yet connected
					Call ShowMessage(sb, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation, Me)
					
					' Leaving here skips the reset of the cost list selection and info fields at
					' the end of the method.
					Exit Sub
					
				End If
				
			End If
			
		End If
		
		'Look in the energy database
		If Index = 0 Then
			
			' The energy lists are searched only when no engineering or cost match survived.
			NDB = NumEnergyCostDBs
			For i = 1 To NDB
				If NewDBName = EnergyDBDescription(i) Then
					NClicks = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost
					Index = i
					Line = "0"
					Line = Line & "," & EnergyDBDescription(i)
					Line = Line & "," & ToSTR(NClicks)
					Line = Line & "," & ToSTR(EnergyDBSourceType(i))
					Line = Line & ",None" 'don't need link info
					fname = EnergyDBFilename(i)
					Exit For
				End If
			Next i
			
		End If
		
		If Index = 0 Then
			
			' This fixed name appears in none of the lists, so it is matched by literal text.
			If NewDBName = "Kbase Cost Information" Then
				
				NClicks = DatabaseObject.dbcategoryEnum.dbcategoryKBaseCostData
				' Index -1 marks the Kbase entry, which is connected below like any other found
				' entry.
				Index = -1
				Line = "0"
				Line = Line & "," & "Kbase Cost Information"
				Line = Line & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryKBaseCostData)
				Line = Line & "," & ToSTR(DatabaseObject.dbsourcetypeEnum.dbsourcetypeLastResult)
				Line = Line & ",None" 'don't need link info
				
				' The file comes from the current scenario's Kbase output; when that name is
				' empty, "None" is passed as the file name.
				With ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber)
					If Not EmptyString(.KBaseOutputFileName) Then
						fname = .KBaseOutputFileNameFullPath
					Else
						fname = "None"
					End If
				End With
				
			End If
			
		End If
		
		' A nonzero Index means a list position or the Kbase marker -1. Zero means the name was
		' not found or the Means licence failed, and nothing is connected.
		If Index <> 0 Then
			
			Call SetNewConnectedDB(Line, fname)
			
		End If
		
		' Every path that reaches here, including not found, clears the cost list selection and
		' disables its info fields.
		LST_CostDatabases.SelectedIndex = -1
		Call EnableCostDBInfoFields(False)
		
	End Sub
	
	'Add a new database to connect to
	Private Sub BTN_AddNewDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddNewDB.Click
		
		Dim i As Integer
		Dim FileToCreate As String
		Dim Description As String
		Dim user As General_Textbox_Form
		
		
		
		user = New General_Textbox_Form
		
		'Initialize database from latest version of database template
		If DisplaySaveFileDialog("Create New Database", "Database (*.dat)|*.dat", _
			".dat", "*.dat", Me, Nothing, True) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
		' A nonzero Err.Number after the dialog is reported as text from CMDialogErrorCheck, and
		' no file is created.
		If Err.Number Then
			Dim sb As New System.Text.StringBuilder
			sb.AppendLine("The following error occurred while creating database:")
			sb.AppendLine()
			sb.Append(" ", 6)
			sb.AppendLine(CMDialogErrorCheck(Err.Number))
			Call ShowMessage(sb.ToString, , MsgBoxStyle.Critical, Me)
			Exit Sub
		End If
		
		
		With user
			.Text = "Database Description"
			.LBL_Header.Text = "Description:"
			.ShowDialog(Me)
		End With 'user
		
		Cursor.Current = Cursors.WaitCursor
		
		' Cancelling the description dialog or leaving it empty creates nothing, but
		' CheckAddEnable still runs below.
		If user.DialogResult = System.Windows.Forms.DialogResult.OK Then
			If Not String.IsNullOrEmpty(user.TXT_Name.Text) Then
				
				'Assign database to combo
				Call ClearTargetDBInfo()
				' The path is read from FORMMDI.CMDialogSave after the save dialog returns.
				FileToCreate = FORMMDI.CMDialogSave.FileName
				LBL_TargetDBFileName.Text = FileToCreate
				
				'Assign description
				Description = Clean_String(user.TXT_Name.Text, Nothing).Trim
				LBL_TargetDBTitle.Text = Description
				
				'Add header
				i = FreeFile
				' The description header is written only for a new file. If an existing file was
				' chosen, its contents stay as they are, though the labels show the new
				' description.
				If Not FileExists(FileToCreate) Then
					FileOpen(i, FileToCreate, OpenMode.Output)
					PrintLine(i, Description)
					FileClose(i)
				End If
				
				'Tie in the Activate routine
				Call LoadTargetDBObj(True)
				
			End If
		End If
		
		Call CheckAddEnable()
		
		Cursor.Current = Cursors.Default
		
	End Sub
	
	'Delete an item in the target database
	Private Sub BTN_DeleteTargetItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteTargetItem.Click
		
		Dim fname As String
		Dim SectionID, i As Integer
		Dim user As General_Info_Form
		
		user = New General_Info_Form
		
		If EXE_Mode Then On Error Resume Next
		
		' The guard tests SelectedItems, while the confirmation list below is built from checked
		' items.
		If LST_TargetDBItems.SelectedItems.Count = 0 Then Exit Sub
		
		'Let the user know which items will be deleted
		With user
			.HelpTopic = HelpSource.HelpEnum.Database_Manager
			.Text = "Delete Items"
			.LBL_Question.Text = "Are you sure you want to delete these items?"
			With LST_TargetDBItems
				' Every checked item's Name is copied into the confirmation list, so the user sees
				' exactly what will be removed.
				For i = 0 To .RENVEVIAList.Count - 1
					If .GetItemChecked(i) Then user.LST_Info.RENVEVIAListAdd(.RENVEVIAList(i).Name)
				Next i
			End With 'LST_TargetDBItems
			.ShowOKCancel()
			.ShowDialog(Me)
		End With 'user
		If user.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		fname = LBL_TargetDBFileName.Text
		' Deletion applies to the file shown in the target label and to the section selected in
		' the target combo.
		SectionID = CMB_TargetSection.RENVEVIAListSelectedValue()
		Call ChangeDBSectionItems(dbmChangeMode.dbmDeleteItems, fname, SectionID)
		
		' Setting this flag makes the close handler clear output windows.
		DataChangedFlag = True
		
	End Sub
	
	'Loads the source file (Choose Database click)
	Private Sub BTN_SelectSourceDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSourceDB.Click
		
		Dim FileName As String
		Dim DBName As String
		Dim Line As String
		Dim Message As String
		Dim dbw As DBSelect_Form
		
		dbw = New DBSelect_Form
		' There are two routes. One picks from the available engineering list through
		' DBSelect_Form; the other opens any file and wraps it in a temporary DatabaseObject.
		If OPT_SourceDBType_AvailableExt.Checked Then
			
			With dbw
				.DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
				.ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork
				' The selection form receives the engineering arrays as they are, so only
				' engineering databases are offered.
				.LoadBDListFromExisting(NumEngDBs, EngDBFilename, EngDBDescription, EngDBSourceType, EngDBIsPipeMatType)
				dbw.ShowDialog(Me)
				If dbw.DialogResult = System.Windows.Forms.DialogResult.OK Then
				Else
					Exit Sub
				End If
				FileName = .SelectedDBFilename
			End With 'dbw
			' An empty filename from the selection form leaves the source labels unchanged.
			If FileName = vbNullString Then Exit Sub
			LBL_SourceDBFileName.Text = FileName
			DBName = GetDBName(FileName)
			LBL_SourceDBTitle.Text = DBName
			' SourceDBNum locates the database within the available list, and LoadSourceDBInfo
			' then fills the source fields.
			SourceDBNum = GetAvailableDBIndex(DBName)
			Call LoadSourceDBInfo()
			
		ElseIf OPT_SourceDBType_Other.Checked Then 
			
			If DisplayOpenFileDialog("Select External Database", "Database (*.dat)|*.dat|All (*.*)|*.*", _
				".dat", "*.dat", Me, Nothing) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			If Err.Number Then
				Dim sb As New System.Text.StringBuilder
				sb.AppendLine("The following error occurred while selecting the database:")
				sb.AppendLine()
				sb.Append(" ", 6)
				sb.AppendLine(CMDialogErrorCheck(Err.Number))
				Call ShowMessage(sb.ToString, , MsgBoxStyle.Critical, Me)
			Else
				FileName = FORMMDI.CMDialogOpen.FileName
				LBL_SourceDBFileName.Text = FileName
				DBName = GetDBName(FileName)
				LBL_SourceDBTitle.Text = DBName
				
				' -1 marks an external source that lives only in TempSourceDBObj and has no place
				' in the available lists.
				SourceDBNum = -1
				TempSourceDBObj = Nothing
				TempSourceDBObj = New DatabaseObject
				' The info line uses the same five-field layout as a connection, with source type
				' OriginalFile and no link.
				Line = "0"
				Line = Line & "," & DBName
				Line = Line & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryEngineering)
				Line = Line & "," & ToSTR(DatabaseObject.dbsourcetypeEnum.dbsourcetypeOriginalFile)
				Line = Line & ",None" 'don't need link info
				Call TempSourceDBObj.ParseDBInfo(Line, FileName, False)
				
				'Check for valid engineering database
				If Not TempSourceDBObj.IsValidDBFile(False) Then
					Message = "This is not a valid engineering database. It does not contain any database sections."
					Call ShowMessage(Message, , MsgBoxStyle.Exclamation, Me)
					Call ClearSourceDBInfo()
					Call CheckAddEnable()
					TempSourceDBObj = Nothing
					Exit Sub
				End If
				
				' SwitchFlag is raised only while the combo is filled. The first section is then
				' selected and its change handler is called directly.
				SwitchFlag = True
				Call TempSourceDBObj.FillDBSections_Combo(CMB_SourceSection, -1, "", True)
				SwitchFlag = False
				If CMB_SourceSection.RENVEVIAList.Count > 0 Then
					CMB_SourceSection.SelectedIndex = 0
					Call CMB_SourceSection_SelectedIndexChanged(CMB_SourceSection, New System.EventArgs())
				End If
				
			End If
		End If
		
	End Sub
	
	'Close and save
	Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
		
		Dim i As Integer
		Dim EditFlag As Boolean
		
		If EXE_Mode Then On Error Resume Next
		
		'transfer all open data bases
		For i = 1 To NumDatabases
			EditFlag = DatabaseObj(i).TransferTempFields
			DataChangedFlag = DataChangedFlag Or EditFlag
		Next i
		
		'Save the active cost database user's factors
		Call SaveUserCostMultipliers(ActiveCostDBIndex)
		
		'Write to .lib OR do not write to .lib
		If AvailableChanged Then
			' The library list is rewritten only when AvailableChanged is set. Engineering, cost
			' (with link file and description) and energy arrays are passed together.
			Call WriteDatabaseLib(NumEngDBs, _
				EngDBFilename, _
				EngDBSourceType, _
				NumCostDBs, _
				CostDBFilename, _
				CostDBEngLinkFilename, _
				CostDBEngLinkDesc, _
				CostDBSourceType, _
				NumEnergyCostDBs, _
				EnergyDBFilename, _
				EnergyDBSourceType)
		End If
		
		' TransferDB runs after the temporary fields are committed and before indexes are rebuilt.
		Call TransferDB()
		
		Call RebuildIndexes()
		
		'A change has been made, therefore all results must be erased
		If DataChangedFlag Then Call ClearOutputWindows(False, True, False, False, True)
		ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
		
		'Release memory for class variables
		TempSourceDBObj = Nothing
		TempTargetDBObj = Nothing
		
		' DialogResult is set to OK before the sizing panel reloads and the form closes.
		DialogResult = System.Windows.Forms.DialogResult.OK
		
		FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceCostDBsChanged)
		
		Me.Close()
		
	End Sub
	
	'Read the selected preferences from the connected databases
	Sub TransferDB()
		
		Dim i As Integer
		Dim DBFilename As String
		Dim LoadWSType, LoadDBType As Integer
		Dim FileIOLine As String
		Dim fnum As Integer 'file number
		Dim LineIndex As Integer
		Dim NumPipeMatLines As Integer
		Dim WorkspaceInfoDefault As WorkspaceInfo
		
		WorkspaceInfoDefault.Initialize()
		
		' Indexes from 4 up to the top of ReadPref are checked. For each flagged one, GetDBDefault
		' returns the DatabaseObj index to read in LoadDBType.
		For i = 4 To UBound(ReadPref)
			If ReadPref(i) Then
				Call GetDBDefault(i, LoadWSType, LoadDBType)
				If LoadDBType > 0 Then
					
					' LoadDBType must be a valid DatabaseObj index. A missing file is skipped
					' without a message.
					DBFilename = DatabaseObj(LoadDBType).FileName
					
					If FileExists(DBFilename) Then
						
						Cursor.Current = Cursors.WaitCursor
						fnum = FreeFile
						' The file is opened shared for reading, and the Finally block closes it
						' even if a read raises.
						FileOpen(fnum, DBFilename, OpenMode.Input, , OpenShare.Shared)
						Try
						
						'Use the first engineering database to read from
						Select Case i
							
							Case dbcategoryPrefIndex.dbcategoryOutputPref
								
								'Read output preferences
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryOutputPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call BuildOutputData(-1, OutputData, FileIOLine)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryWorkspacePref
								
								'Read workspace preferences
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryWorkspacePref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									' The current WorkspacePref is assigned to
									' WorkspaceInfoDefault before reading, and UpdateViewSettings
									' receives both it and the newly read settings.
									WorkspaceInfoDefault = WorkspacePref
									Call WorkspacePrefRead(LineIndex, FileIOLine)
									' Flow symbols are read from the LineIndex position left by
									' WorkspacePrefRead, so the two calls must stay in this order.
									Call WorkspaceFlowSymbolRead(LineIndex, FileIOLine)
									Call UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, WorkspaceInfoDefault, True)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryToolbarPref
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryToolbarPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call ToolboxPrefRead(LineIndex, FileIOLine)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryPrintPref
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryPrintPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call PrintPageConfigRead(FileIOLine)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryParamPref
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryParamPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call ParamPrefRead(LineIndex, FileIOLine)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryUnitPref
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryUnitPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call UnitPrefRead(LineIndex, FileIOLine, False)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryMapInfoPref
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryMapInfoPref, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									' MapInfo preferences are parsed with the current application
									' number and a zero value for the last argument.
									Call MDPrefRead(LineIndex, FileIOLine, appNumbers.appNumberCurrent, 0.0!)
								End If
								
							Case dbcategoryPrefIndex.dbcategoryVRColors
								
								Call LoadHeadingData(fnum, DatabaseObj(1).GetDBSectionHeader(dbcategoryPrefIndex.dbcategoryVRColors, False), NumPipeMatLines, False, False)
								If NumPipeMatLines > 0 Then
									LineIndex = 0
									Call BuildVRControlData(-1, VisualOutput, "", FileIOLine)
								End If
						End Select
						
						Finally
							FileClose(fnum)
						End Try
						
					End If
					
				End If
			End If
		Next 'i
		' The wait cursor is set only when a file is read, and it is reset once after the whole
		' loop.
		Cursor.Current = Cursors.Default
		
	End Sub
	
	'Delete database
	Private Sub BTN_DeleteDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteDB.Click
		
		Dim Response As System.Windows.Forms.DialogResult
		
		Dim sb As New StringBuilder
		sb.AppendLine("Are you sure you want to delete the selected database?")
		sb.AppendLine()
		sb.AppendLine(LBL_TargetDBTitle.Text)
		sb.AppendLine(LBL_TargetDBFileName.Text)
		' The second button, No, is the default, so pressing Enter does not delete.
		Response = ShowMessage(sb.ToString, MsgBoxStyle.YesNo, MsgBoxStyle.Exclamation, Me, , MessageBoxDefaultButton.Button2)
		If Response = System.Windows.Forms.DialogResult.Yes Then
			' Kill removes the file on disk at once; closing the form cannot undo it.
			Kill(LBL_TargetDBFileName.Text)
			Call ClearTargetDBInfo()
			' The target fields are cleared, and the change flag makes the close handler clear
			' output windows.
			DataChangedFlag = True
		End If
		
	End Sub
	
	Private Sub BTN_DeleteSection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteSection.Click
		
		Dim fname As String
		Dim SectionID As Integer
		Dim Response As System.Windows.Forms.DialogResult
		
		Dim sb As New StringBuilder
		
		If EXE_Mode Then On Error Resume Next
		
		With CMB_TargetSection
			' Nothing happens without sections or without a selected section.
			If .RENVEVIAList.Count = 0 Or .SelectedIndex < 0 Then Exit Sub
		End With 'CMB_TargetSection
		
		sb.AppendLine("Are you sure you want to delete the following section?")
		sb.AppendLine()
		sb.AppendLine(CMB_TargetSection.Text)
		Response = ShowMessage(sb.ToString, MsgBoxStyle.YesNo, MsgBoxStyle.Exclamation, Me, , MessageBoxDefaultButton.Button2)
		If Response = System.Windows.Forms.DialogResult.Yes Then
			fname = LBL_TargetDBFileName.Text
			SectionID = CMB_TargetSection.RENVEVIAListSelectedValue()
			' This mode removes every item of the chosen section in the target file, unlike the
			' per-item delete.
			Call ChangeDBSectionItems(dbmChangeMode.dbmDeleteAllSectionItems, fname, SectionID)
			
			DataChangedFlag = True
		End If
		
	End Sub
	
End Class
