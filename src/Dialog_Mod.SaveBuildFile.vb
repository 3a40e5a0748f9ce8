#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.FileStream
Imports System.Runtime.InteropServices

#End Region

Partial Module Dialog_Mod

#Region "ProgressBar Storage"

	''' <summary>
	''' Display the Cancel Form for a call to SaveBuildFile
	''' </summary>
	''' <remarks>Use Parameter if you do not want to adjust permissions on certain toolbars while making calls to SaveBuildFile.</remarks>
	Public Sub SaveProcessStart(Optional ByVal SuppressCancelForm As Boolean = False)

		' When SuppressCancelForm is True, no new form is created, and the form left from an
		' earlier call is used for the cursor below.
		If SuppressCancelForm Then
			''Do nothing
		Else
			formCancel = New Cancel_Form
			''Open in non-modal mode so form does not close
			formCancel.Show()
			formCancel.ShowGenericMessage(AFTAppName, "Saving model. Please wait...", False)
			formCancel.BringToFront()
		End If

		formCancel.Cursor = Cursors.WaitCursor

		''Disable any further functions (user will be able to move form)
		FORMMDIControls.Enabled = False

		''Disable all menus except Help in Menubar
		AFTBarEnable(FORMMDI.ts_Main, False)
		' Help stays available; only these two bars are disabled.
		AFTBarEnable(FORMMDI.tsb_Common, False)

		''Disable the windows from properties
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
	End Sub
	''' <summary>
	''' Close the Cancel_Form Object
	''' </summary>
	''' <remarks>Use Parameter if you do not want to adjust permissions on certain toolbars while making calls to SaveBuildFile.</remarks>
	Public Sub SaveProcessEnd(Optional ByVal SuppressCancelForm As Boolean = False)

		' This reverses SaveProcessStart step by step, and the controls are re-enabled even when
		' no form exists.
		If formCancel IsNot Nothing Then formCancel.Cursor = Cursors.Default

		''Enable any further functions
		FORMMDIControls.Enabled = True

		AFTBarEnable(FORMMDI.ts_Main, True)
		AFTBarEnable(FORMMDI.tsb_Common, True)

		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
		''Allow for disable to apply
		Application.DoEvents()

		''Methodology change as defined for only having 1 instance (Speeds SaveProcess by another 2 seconds)
		If SuppressCancelForm Then
			''Do nothing
		Else
			' Returns after the controls and windows have already been restored, so a missing form
			' only skips the close.
			If formCancel Is Nothing Then Exit Sub
			formCancel.Close()
		End If
	End Sub

#End Region

#Region "Save To File"


	''' <summary>
	''' Save a version of the build file in its present state to disk.
	''' </summary>
	''' <param name="SuperfileNum"></param>
	''' <param name="StartingScenarioIndex">if called by the quick save button, the active scenario index is to be passed in, otherwise 0 for all scenarios</param>
	''' <param name="IncludeChildren"></param>
	''' <param name="ShowStatusMsgs"></param>
	''' <param name="WriteBackup"></param>
	''' <param name="tempFilePath">Alternate path to write the model to instead of the project file</param>
	''' <remarks></remarks>
	''WrapperFunction to encapsulate everything that is done when a save occurs.
	Friend Sub SaveBuildFile(ByVal SuperfileNum As Integer, ByVal StartingScenarioIndex As Integer, ByVal IncludeChildren As Boolean, ByVal ShowStatusMsgs As Boolean, Optional ByVal WriteBackup As Boolean = True, Optional ByVal tempFilePath As String = Nothing)

		Dim TempStr As String

		Dim TempFile As System.IO.StreamWriter

		Try
			''Display the Cancel Form
			If BatchMode Then
				If Not SilentBatchRun Then
					SaveProcessStart()
				Else
					''Do nothing
				End If
			Else
				' No progress form appears while an autosave or recovery update runs. The Finally
				' block repeats this test so that start and end stay paired.
				If FORMMDI.AutoSaveThreadInProgress = True Or FORMMDI.RecoveryFileUpdateInProgress = True Then
					''Do nothing
				Else
					SaveProcessStart()
				End If
			End If

			''Set the SaveStatus
			If (FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.NotInProgress Or FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Complete) Then
				' Only an idle or finished save is moved to Started. A save that is already in
				' progress keeps its current phase.
				FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Started
			End If

			Dim TempFileName As String
			TempFileName = ""

			' Returns before any backup or file write. The Finally block still ends the progress
			' display.
			If Not CheckDemoFileSave() Then
				Exit Sub
			End If

			''Delete the Backup files here if requested (Preference)
			If ComponentData.GeneralPref.NumBackups > 0 And SolveMod.BatchFlagConvertFiles = False Then
				If WriteBackup Then
					If ShowStatusMsgs Then
						FORMMDI.displayStatus("Creating Backup File")
					End If
					Call FileIO_Mod.BackupModelFile()
				End If
			End If

			Dim SaveFile As String
			' A String compared with Nothing also matches "", so an empty tempFilePath falls back
			' to the project file as well.
			If tempFilePath <> Nothing Then
				SaveFile = tempFilePath
			Else
				SaveFile = ProjectPathName
			End If

			''Open the file for writing.
			Try
				Delay(1)
				If ComponentData.GeneralPref.FilesInUnicode Then
					' Append is False, so any existing file is overwritten from the start. Unicode
					' writes UTF-16 with a byte order mark; Default uses the system ANSI code
					' page.
					TempFile = New System.IO.StreamWriter(SaveFile, False, System.Text.Encoding.Unicode)
				Else
					TempFile = New System.IO.StreamWriter(SaveFile, False, System.Text.Encoding.Default)
				End If

			Catch ex As Exception
				' Leaves before any section is written, and the project file is not marked as
				' saved. The Finally block still ends the progress display.
				ShowMessage("Failed to open file (may be read-only): " & SaveFile, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End Try

			Try
				''WrapperCod to write the saveFile back to XML 
				WriteXMLModelFile()

				''Next items to save.
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Headers

				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Header Information")
				End If
				''***
				''*** Print Header Information
				''***
				If PulsePakMode Then
					TempFile.WriteLine(CommonStrings.ToUpperAFT(GetAppVersionString(5)) & " " & CommonStrings.ToUpperAFT(GetAppVersionString(1)) & " PULSEPAK EDITION INPUT FILE")
				Else
					TempFile.WriteLine(CommonStrings.ToUpperAFT(GetAppVersionString(5)) & " " & CommonStrings.ToUpperAFT(GetAppVersionString(1)) & " INPUT FILE")
				End If
				TempFile.WriteLine()
				TempFile.WriteLine("[APPLICATION]")
				If PulsePakMode Then
					TempFile.WriteLine("AppName= " & AppName & " PPE")
				Else
					TempFile.WriteLine("AppName= " & AppName)
				End If
				TempFile.WriteLine("Version= " & AppVersion)
				TempFile.WriteLine("Release Date= " & GetAppVersionString(9))
				TempFile.WriteLine("License Number= " & AppLicenseNum)
				TempFile.WriteLine("Original Version= " & ProjectOrigAppVer)
				TempFile.WriteLine("App Protection Type = " & CStr(ProtectionMode))
				If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then TempFile.WriteLine("App Key Type = " & CStr(AppKeyType))
				If ProtectionMode = protectmodeEnum.protectmodeELicense AndAlso GlobalDeclarations.AppProtectionID.Length > 12 Then
					' The ID is masked only when it is longer than 12 characters, so the two kept
					' parts never overlap. For example, a 20-character ID keeps its first 6 and
					' last 6 characters around "***", giving 15 characters.
					Dim strMasked As String = GlobalDeclarations.AppProtectionID.Substring(0, 6) & "***" & GlobalDeclarations.AppProtectionID.Substring(GlobalDeclarations.AppProtectionID.Length - 6)
					TempFile.WriteLine("App Protection ID = " & strMasked)
				Else
					TempFile.WriteLine("App Protection ID = " & AppProtectionID)
				End If
				TempFile.WriteLine("GSC Use= " & CInt(GSCEnabled))
				TempFile.WriteLine("XTS Use= " & CInt(XTSEnabled))
				TempFile.WriteLine("APS Use= " & CInt(APSEnabled))
				TempFile.WriteLine("ANS Use= " & CInt(ANSEnabled))
				''****
				''*** Print User Preferences
				''****   (Must happen here to ensure that database files are initialized so that
				''***    toolbar preferences can be updated properly)
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Preferences
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Toolbox Preferences")
				End If
				TempFile.WriteLine(" ")
				' Each section header comes from the first database object, selected by index.
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(6, False))
				SaveToolboxPref(TempFile)

				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Print Page Config")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(23, False))
				SavePrintPageConfig(TempFile)


				''Added now that style can be displayed in into sub category of preferences
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Graph Format")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(21, False))
				SaveGraphConfig(TempFile)


				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Workspace Preferences")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(5, False))
				SaveWorkspacePref(TempFile)
				SaveWorkspaceSymbPref(TempFile)

				''Save the Parameter Preferences
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Parameter Preferences")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(7, False))
				SaveParamPref(TempFile, True)

				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Unit Preferences")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(8, False))
				SaveUnitPref(TempFile)

				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Model Data Preferences")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(9, False))
				SaveMDPref(TempFile)

				''Save the Sizing Preferences
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Sizing Preferences")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine("[SIZING PREFERENCES]")
				ComponentData.SizingPrefs.PrintSizingPrefs(TempFile)
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Lock")
				End If
				TempFile.WriteLine(" ")
				TempFile.WriteLine("[LOCK]")
				ComponentData.Lock.PrintLockPrefs(TempFile)

				''****
				''*** Save Annotations
				''****
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Annotations")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Annotations
				ComponentData.AnnotationMgr.SaveAllAnnotations(TempFile)
				''****
				''*** Save Bookmarks
				''****
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Bookmarks")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Bookmarks
				ComponentData.Bookmarks.SaveAllBookmarks(TempFile)
				''******
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Groups")
				End If
				''***** Save Generic Groups
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Groups
				' The workspace groups are copied here, then replaced with scenario groups for
				' writing, then restored from this copy. Keep the copy before the reset and the
				' restore after SaveAllGroups, or the workspace is left holding the scenario's
				' groups.
				Dim TempGroupMgr As New GroupManager
				''Make copy of groups
				TempGroupMgr.CopyMeFrom(ComponentData.WkspGroups)

				''Make sure current active scenario groups are in the manager prior to saving
				If StartingScenarioIndex = 0 Then
					' The active scenario's groups are refreshed first, and only when general
					' scenario groups are not allowed.
					If AllowGeneralScenarioGroups = False Then ComponentData.ScenarioMgr.ActiveScenario.UpdateCurrentScenarioGroups(False)

					'' Always write out the first scenario to project scope so the workspace display options are restored correctly on open. 
					ComponentData.ScenarioMgr.Scenario(1).ResetGroupManagerToScenario(ComponentData.WkspGroups, False)

				Else
					'' Saving from file to scenario manager.
					''So if not in Scenario Mode need to use scenario for starting scenario.
					ComponentData.ScenarioMgr.Scenario(StartingScenarioIndex).ResetGroupManagerToScenario(ComponentData.WkspGroups, False)
				End If

				Try
					''Save all to file
					ComponentData.WkspGroups.SaveAllGroups(TempFile)
				Finally
					''Return groups to updated form
					''(Scenario mode may not have updated to current on workspace)
					ComponentData.WkspGroups.CopyMeFrom(TempGroupMgr)
				End Try

				''WrapperCod to Write the DesignAlerts (After Component Groups but before alerts)
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.DesignAlertsAndEvents
				''Save all Design Alerts
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Design Alerts")
				End If
				ComponentData.DesignAlertMgr.SaveAllDesignAlerts(TempFile, True)
				''*****
				''Save Events Here
				'*****
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Events")
				End If
				SaveAllEvents(TempFile)

				''***
				''*** Save all of the graph sets in a file
				''***
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Graphs
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Graph Groups")
				End If
				CGraphGroup.SaveAllGraphGroups(TempFile)
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Graph List Items")
				End If
				Call Graph_Cls.SaveAllGraphSets(TempFile)

				''***Write GSC Logic after Graph Sets
				If GlobalDeclarations.GSCEnabled Then
					If ShowStatusMsgs Then
						FORMMDI.displayStatus("Saving File - GSC Data")
					End If
					If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.GSCData
					GlobalDeclarations.GSCManager.SaveAllData(TempFile)
				End If
				''***Write Heat Exchanger Linking Manager Data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Heat Exchanger Linking Data")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.HeatExchangerLinks
				ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.SaveAllData(TempFile)

				''***Write Excel Export Manager Data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Excel Export Data")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.ExcelExport
				GlobalDeclarations.ExcelExportMgr.SaveAllExcelExportData(TempFile)

				''***Write Output Notes Manager Data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Output Notes")
				End If
				GlobalDeclarations.OutputNotesMgr.SaveAllOutputNoteData(TempFile)
				''*****
				''Save Layer information
				'*****
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Layers")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Layers
				Call Workspace_Layers_Module.SaveAllLayers(TempFile, Nothing, True)

				''***Write Parametric Data to file
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Parametric Manager Data")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.ExcelExport
				ComponentData.SolutionUtilitiesData.ParametricStudyManager.SaveParametricDataToStream(TempFile)

				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.DatabaseConnections

				''***Save pipe sizing optimization data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Pipe Sizing Parameters")
				End If
				SavePipeOptParameters(TempFile, 1, NumberOfProjectPipeSizeRanges, 1, PipeConstraints.NumConstraintSets)

				''***Save CV sizing optimization data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Control Valve Sizing Parameters")
				End If
				SaveCVOptParameters(TempFile)

				''***Save Pump sizing optimization data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Pump Sizing Parameters")
				End If
				SavePumpOptParameters(TempFile)

				''***Save Jct sizing optimization data
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Junction Sizing Parameters")
				End If
				SaveJctOptParameters(TempFile)

				''***Save Scenario Manager data - put here to ensure all preference updating is done
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Scenario Manager Parameters")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.ScenarioManager

				''Print scenario manager header
				TempFile.WriteLine(" ")
				' With DemoType 2 the header has two spaces between the words. Keep both spellings
				' exactly as written.
				If DemoType = 2 Then
					TempFile.WriteLine("[SCENARIO  MANAGER]")
				Else
					TempFile.WriteLine("[SCENARIO MANAGER]")
				End If
				' A StartingScenarioIndex of 0 means all scenarios. Any other value writes from
				' that scenario onward, with IncludeChildren passed through.
				If StartingScenarioIndex = 0 Then
					''******
					''Helps to update data if starting a scenario but saving before running
					''Always save to file the active scenario (1) or first scenario in file mode
					ComponentData.ScenarioMgr.UpdateCurrentScenario(True, ShowStatusMsgs, If(FileIO_Mod.SaveStatus >= 2, True, False))

					''***Save Scenario data
					ComponentData.ScenarioMgr.SaveScenarioManager(TempFile, ShowStatusMsgs)
				Else
					''******
					''Autosaving status, but still want to write old data
					''So call writing function here instead of autosave function
					ComponentData.ScenarioMgr.WriteScenariosStartingAt(TempFile, StartingScenarioIndex, IncludeChildren, ShowStatusMsgs)
				End If


				''***Save User Fittings & Losses
				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - User Fittings & Losses")
				End If
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.UserAddLoss
				ComponentData.AddLossMgr.WriteUsedLosses(TempFile)

				''***Save Raw Data Info
				''Need to be run after the scenario manager write (so all raw data has been created by scenarios)
				''Need to also run before print output properties so they are restored correctly (prior to running output properties)

				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.RawData
				ComponentData.RawDataManager.WriteAllRawDataSets(TempFile)
				''Need to write current values to file even if a scenario has been activated
				If StartingScenarioIndex = 0 Then
					''Save All Raw Data Selection, Sort, Filter, Active Data columns
					ComponentData.RawDataManager.WriteAllRawDataReferences(TempFile, False)
				Else
					''Raw Data references saved when scenarios are saved
					''Write the current raw data reference information (title, description, etc.)
					ComponentData.RawDataManager.WriteAllRawDataReferences(TempFile, True)
				End If

				''***Save the Design Notebook (its place in the save order: SaveStateEnum.DesignNotebook)
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.DesignNotebook
				DesignNotebookObj.WriteToFileJSON(TempFile)

				''**** 
				''*** Save the References to Components and Scenarios
				''****
				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.OutputReferences
				SaveReferences(TempFile)

				' Closing flushes the writer. It must come before CheckModelFileSave, which reads
				' the file back from disk and would otherwise see it incomplete.
				TempFile.Close()

				' Only a save to the project file marks the model as saved. A save to tempFilePath
				' leaves the flag unchanged.
				If tempFilePath = Nothing Then ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved

				AutoSaveObj.AutoSaveStarted = False

				If ShowStatusMsgs Then
					FORMMDI.displayStatus("Saving File - Resetting File Lock")
				End If
				''Reset the file lock to prevent multiple opens
				Call LockBuildFile(True, "")

				If ShowStatusMsgs Then
					''Set status back for scenarios
					FORMMDI.displayStatus(GetTrimmedScenarioName(ComponentData.ScenarioMgr.CurrentPathName, "Scenario: "))
				End If

				CheckModelFileSave(tempFilePath)

				If FileIO_Mod.SaveStatus >= 2 Then FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.Complete

				' The status drops back to NotInProgress only when no autosave or recovery update
				' is running. Otherwise it stays at Complete.
				If FORMMDI.AutoSaveThreadInProgress = False And FORMMDI.RecoveryFileUpdateInProgress = False Then
					FileIO_Mod.SaveStatus = FileIO_Mod.SaveStateEnum.NotInProgress
				End If

				Exit Sub

			Catch ex As Exception
				''Handle the error and write to the debug file in the event the debug file is still open
				Debug.WriteLine(ProjectPathName & " save failed: " & ex.ToString())
				WriteLog(ex)
				' The partly written file is closed and then checked. If it has no [REFERENCE]
				' line, the user is offered a second save before the warning below.
				TempFile.Close()

				If ShowStatusMsgs Then
					''Set status back for scenarios
					FORMMDI.displayStatus(GetTrimmedScenarioName(ComponentData.ScenarioMgr.CurrentPathName, "Scenario: "))
				End If

				CheckModelFileSave(tempFilePath)


			End Try

			''If an error occurs during write, don't want to recreate the file
			''****
			If Err.Number = 0 Then
				TempStr = "An unknown error has occurred during file save to disk."
			Else   'There is an error
				TempStr = "The following error has occurred during file save to disk:" & vbCrLf
				TempStr = TempStr & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
			End If
			ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Warning)

			TempFile.Close()

			If ShowStatusMsgs Then
				''Set status back for scenarios
				FORMMDI.displayStatus(GetTrimmedScenarioName(ComponentData.ScenarioMgr.CurrentPathName, "Scenario: "))
			End If

			Exit Sub
		Catch ex As Exception
			' Errors outside the write block, such as in the backup or the progress form, are
			' reported here with the full exception text.
			ShowMessage(ex.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Finally
			''Close the Cancel_Form
			If BatchMode Then
				If Not SilentBatchRun Then
					SaveProcessEnd()
				Else
					''Do nothing
				End If
			Else
				If FORMMDI.AutoSaveThreadInProgress = True Or FORMMDI.RecoveryFileUpdateInProgress = True Then
					''Do nothing
				Else
					SaveProcessEnd()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' Check if the file has been printed correctly
	''' </summary>
	''' <remarks>Search for the [REFERENCE section</remarks>
	Friend Function ModelFileSaveSuccessful(Optional ByVal FilePath As String = "") As Boolean
		' A FilePath that is Nothing or empty checks the project file.
		Dim SaveFile As String = If(String.IsNullOrEmpty(FilePath), ProjectPathName, FilePath)

		If System.IO.File.Exists(SaveFile) Then
			''Look for the reference section
			Dim lastLine As String
			Dim tr1 As New System.IO.StreamReader(SaveFile)
			' Only the last line read is kept. The whole file is read once just to reach it.
			Do While tr1.EndOfStream = False
				lastLine = tr1.ReadLine
			Loop
			tr1.Close()

			''The Reference Section is not always last - do quick search for last line instead
			If lastLine Is Nothing OrElse Not lastLine.Contains("[REFERENCE]") Then
				Debug.WriteLine("Initial REFERENCE check failed - checking full file: " & SaveFile)

				Dim allLines As New List(Of String)(System.IO.File.ReadAllLines(SaveFile))
				For i As Integer = allLines.Count - 1 To 0 Step -1
					If allLines(i).Contains("[REFERENCE]") Then
						Debug.WriteLine("Full REFERENCE check succeeded: " & SaveFile)
						Return True
					End If
				Next
				Debug.WriteLine("Full REFERENCE check failed - file did not print correctly: " & SaveFile)
				Return False
			Else
				Debug.WriteLine("Initial REFERENCE check succeeded: " & SaveFile)
				Return True
			End If
		Else
			' A missing file counts as a failed save.
			Return False
		End If

	End Function
	''' <summary>
	''' Check if the FileSave was successful, if not, ask the user if they want to save again.
	''' </summary>
	''' <param name="FilePath"></param>
	Friend Sub CheckModelFileSave(Optional ByVal FilePath As String = "")
		' The progress form is closed and the controls re-enabled before the prompt, so a retry
		' starts from a usable window.
		If Not ModelFileSaveSuccessful(FilePath) Then
			SaveProcessEnd()
			Dim result As MsgBoxResult = ShowMessage("It appears that the file was not saved correctly. Please try saving again to prevent data loss!" & vbCrLf & "Would you like " & AFTAppName & " to attempt saving the model again?", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
			If result = MsgBoxResult.Yes Then
				' The retry runs the whole menu save again, nested inside the save that is still
				' finishing.
				FORMMDI.MNU_FileSave()
			End If
		End If
	End Sub

#End Region

End Module
