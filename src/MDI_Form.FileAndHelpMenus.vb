Option Strict Off
Option Explicit On

Imports C1.C1Report
Imports C1.C1Excel
Imports System.IO
Imports System.Data.SqlClient
Imports AdvancedDataGridView
Imports C1.Win.C1Ribbon
Imports EGIS.ShapeFileLib


Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form

	' Keep track of the active MDI child window
	' if it requires a toolbar other than the basic workspace one
	' Keep track of the primary window that has focus

	' Flag to use during application shutdown

	Friend Sub MNU_EditSelectSpecial()

		Dim i As Integer
		Dim ObjIndex As Integer

		Cursor.Current = Cursors.WaitCursor

		Dim SelectSpecial As New SelectSpecial_Form(True)
		With SelectSpecial
			.AllowOnlyObjType = 0

			'For each junction, check if selected
			For i = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
				' Value is the index into JctObj, not the list position.
				ObjIndex = .LST_ShowJcts.RENVEVIAList(i).Value
				If JctObj(ObjIndex).Selected Then
					.LST_ShowJcts.SetItemChecked(i, True)
				Else
					.LST_ShowJcts.SetItemChecked(i, False)
				End If
			Next i

			'For each pipe, check if selected
			For i = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
				ObjIndex = .LST_ShowPipes.RENVEVIAList(i).Value
				If PipeObj(ObjIndex).Selected Then
					.LST_ShowPipes.SetItemChecked(i, True)
				Else
					.LST_ShowPipes.SetItemChecked(i, False)
				End If
			Next i

			' The wait cursor is cleared before the dialog opens so the user does not see it while
			' choosing objects.
			Cursor.Current = Cursors.Default

			If SelectSpecial.ShowDialog() = DialogResult.OK Then
				' Cancelled is checked even on OK, and the current selection is then left
				' untouched.
				If SelectSpecial.Cancelled Then Exit Sub

				'Clear selection
				FORMWorkspace.DiagramWS.Selection.Clear()

				'For each junction, if checked then select
				For i = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
					ObjIndex = .LST_ShowJcts.RENVEVIAList(i).Value
					If .LST_ShowJcts.GetItemChecked(i) Then
						JctObj(ObjIndex).Selected = True
						FORMWorkspace.DiagramWS.Selection.Add(JctObj(ObjIndex).GoJunction.Image)
					Else
						JctObj(ObjIndex).Selected = False
					End If
				Next i

				'For each pipe, if checked then select
				For i = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
					ObjIndex = .LST_ShowPipes.RENVEVIAList(i).Value
					If .LST_ShowPipes.GetItemChecked(i) Then
						PipeObj(ObjIndex).Selected = True
						FORMWorkspace.DiagramWS.Selection.Add(PipeObj(ObjIndex).GoPipe)
					Else
						PipeObj(ObjIndex).Selected = False
					End If
				Next i

				' Runs after every Selected flag is set, so the selected arrays are built from the
				' final state.
				SetSelectedArrays()
				FORMWorkspace.UpdateSelectionCount(True, True)
			End If
		End With
	End Sub

	Friend Sub MNU_EditUndo()
		Select Case PrimaryWindowActive
			Case PrimaryWindowEnum.WORKSPACE_WINDOW
				' Undo only acts when the workspace is the active primary window. Other windows
				' ignore the command.
				UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1)
				UpdateEditMenus()
		End Select
	End Sub

	Friend Sub MNU_EditUndo_SubItemClick(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

		With CType(e.Item, AFTBarButtonItem)
			' UserData carries the number of action sets to undo for the chosen dropdown entry.
			UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, CType(.UserData, Integer), , True)
			UpdateEditMenus()
		End With

	End Sub

	Friend Sub MNU_EditRedo()
		Select Case PrimaryWindowActive
			Case PrimaryWindowEnum.WORKSPACE_WINDOW
				UndoRedoManager.RedoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1)
				UpdateEditMenus()
		End Select
	End Sub

	Friend Sub MNU_EditRedo_SubItemClick(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

		With CType(e.Item, AFTBarButtonItem)
			UndoRedoManager.RedoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, CType(.UserData, Integer))
			UpdateEditMenus()
		End With

	End Sub

	Friend Sub MNU_Edit_SelectIcon()

		Dim JctType As JunctionTypeEnum
		Dim IconIdx As Integer
		Dim RotateType As System.Drawing.RotateFlipType
		Dim IconColor As System.Drawing.Color

		Dim IconForm As New CustomizeIcon_Form

		'Make sure only one junction is selected
		If SelectedObjs.NumSelectedJcts <> 1 Then Exit Sub

		With JctObj(SelectedObjs.GetSelectedJct(1))

			JctType = .JctType
			IconForm.IconJctType = JctType

			'Get icon index
			IconIdx = .IconIndex
			' -1 icon index, a negative rotation and an empty colour all mean the junction uses
			' its toolbox default.
			If IconIdx = -1 Then IconIdx = ToolboxData(.JctType).UserDefaultIcon
			IconForm.IconIdx = IconIdx

			'Get icon rotation
			RotateType = CType(.IconRotation, RotateFlipType)
			If RotateType < 0 Then RotateType = ToolboxData(.JctType).UserDefaultRotation
			IconForm.IconRotation = RotateType

			'Get icon color
			IconColor = .WSLabelColor
			If IconColor.IsEmpty Then IconColor = ToolboxData(.JctType).UserDefaultColor
			IconForm.IconColor = IconColor
			IconForm.tbColor.Color = IconColor					'Update the default junction color in the icon window

			IconForm.LoadIcons()
			Cursor.Current = Cursors.WaitCursor

			Select Case IconForm.ShowDialog

				Case Windows.Forms.DialogResult.OK
					.GoJunction.Image.Image = GetJunctionIcon(CType(.JctType, JunctionTypeEnum), CInt(IconForm.IconIdx), IconForm.IconRotation, IconForm.IconColor)
					.IconIndex = CInt(IconForm.IconIdx)
					.WSLabelColor = IconForm.IconColor
					.IconRotation = CType(IconForm.IconRotation, RotateFlipType)

				' Yes resets only the image to the toolbox defaults. IconIndex, WSLabelColor and
				' IconRotation keep their stored values.
				Case Windows.Forms.DialogResult.Yes
					.GoJunction.Image.Image = GetJunctionIcon(CType(IconForm.IconJctType, JunctionTypeEnum), ToolboxData(IconForm.IconJctType).UserDefaultIcon, CType(ToolboxData(IconForm.IconJctType).UserDefaultRotation, RotateFlipType), ToolboxData(IconForm.IconJctType).UserDefaultColor)
			End Select

		End With

		Cursor.Current = Cursors.Default

	End Sub

	Friend Sub MNU_Edit_AutoRotateIcon()

		Cursor.Current = Cursors.WaitCursor

		Dim JctType, IconIndex, Rotation As Integer
		Dim IconColor As Color

		' Selected junctions are indexed from 1, not 0.
		For i As Integer = 1 To SelectedObjs.GetSelectedJcts.Count
			With JctObj(SelectedObjs.GetSelectedJct(i))

				Dim PipeAnglesString As String = .GoJunction.AFTPipeAnglesString
				' Junctions whose pipe-angle pattern has no entry in the table are skipped and
				' keep their icon, colour and rotation.
				If JunctionImages.IconAutoRotations.ContainsKey(PipeAnglesString) Then
					Dim AutoRotation As IconAutoRotation = JunctionImages.IconAutoRotations(PipeAnglesString)

					'Store current junction properties
					JctType = .JctType
					IconIndex = ConvertRotatedImageIndex(AutoRotation.Index, .IconIndex, .JctType)
					Rotation = AutoRotation.Rotation
					' An empty colour falls back to the toolbox default and is then stored on the
					' junction, so afterwards the colour is explicit.
					IconColor = If(.WSLabelColor.IsEmpty, ToolboxData(.JctType).UserDefaultColor, .WSLabelColor)

					'Update junction image
					.GoJunction.Image.Image = GetJunctionIcon(CType(.JctType, JunctionTypeEnum), IconIndex, Rotation, IconColor)
					.IconIndex = IconIndex
					.WSLabelColor = IconColor
					.IconRotation = Rotation

				End If
			End With
		Next i

		Cursor.Current = Cursors.Default

	End Sub

	'This function converts image index from the Auto Rotate data to the appropriate index for the current image type.
	'Auto Rotate data is for heat exchanges that are in 4,5,6, but can be rotated to show 8,9,10 when connected to
	'at 90 degree angle pipe
	Private Function ConvertRotatedImageIndex(ByVal AutoRotatedIndex As Integer, ByVal CurrentIndex As Integer, JctType As JunctionTypeEnum) As Integer

		' -1 means the junction uses the toolbox default icon, so it is resolved before the group
		' lookup.
		If CurrentIndex = -1 Then CurrentIndex = ToolboxData(JctType).UserDefaultIcon

		Select Case JctType
			Case JunctionTypeEnum.HEAT_EXCH
				Const HeatExchFlowBase As Integer = 0
				Dim FlowType As Integer  'Rotated image lookup
				Dim Type As Integer 'old image lookup
				' With HeatExchFlowBase at 0 the offset is AutoRotatedIndex - 1, and the current
				' icon's group (1-3, 4-6 or 8-10) sets the base. For example, AutoRotatedIndex 3
				' with current icon 5 gives offset 2, base 4, result 6.
				Dim RelativeIconRotation As Integer = AutoRotatedIndex - (HeatExchFlowBase + 1)

				Type = -1
				Select Case True
					Case CurrentIndex >= HeatExchFlowBase + 1 AndAlso CurrentIndex <= HeatExchFlowBase + 3
						Type = HeatExchFlowBase + 1
					Case CurrentIndex >= HeatExchFlowBase + 4 AndAlso CurrentIndex <= HeatExchFlowBase + 6
						Type = HeatExchFlowBase + 4
					Case CurrentIndex >= HeatExchFlowBase + 8 AndAlso CurrentIndex <= HeatExchFlowBase + 10
						Type = HeatExchFlowBase + 8
					' An icon outside those three groups, such as 0 or 7, is returned unchanged
					' and the auto rotation does not change the icon.
					Case Else
						Return CurrentIndex
				End Select

				FlowType = Type + RelativeIconRotation

				Return FlowType
			' Other junction types take the auto-rotate index directly and ignore the current
			' icon.
			Case Else
				Return AutoRotatedIndex
		End Select
	End Function
	Friend Sub MNU_File()
		' The menus are rebuilt only when they do not already match the active primary window.
		If MenuIndex <> CInt(PrimaryWindowActive) Then ChangeMenus(PrimaryWindowActive)
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()
	End Sub

	Friend Sub MNU_FileBatch()
		If EXE_Mode Then
			' Errors are suppressed only in EXE_Mode. Otherwise they propagate to the caller.
			On Error Resume Next
		End If
		FormBatchManager = New BatchManager_Form
		FormBatchManager.ShowDialog()
	End Sub

	Friend Sub MNU_FileExit()
		If CloseSuppressedByAPI Then Exit Sub

		FORMMDI.DeactivateHelperForms(False)
		Dim Cancel As Boolean
		' Quit sets Cancel when the user aborts shutdown, and in that case the application stays
		' open.
		Quit(Cancel, False)			 ' go through quit procedures
		If Cancel Then Exit Sub
		' The flag is set before Application.Exit so that close handlers running during shutdown
		' can see it.
		ApplicationExiting = True 'set flag that we are shutting down
		Application.Exit()		 ' end execution
	End Sub

	Friend Sub MNU_FileExport()
		Dim Print_OutputItems(FORMOutput.PrintFormat.General.Count - 1) As Boolean
		Dim Print_PickOutputItems(FORMOutput.PrintFormat.Pipe.Count - 1) As Boolean
		Dim Print_JctOutputItems(FORMOutput.PrintFormat.Junction.Count - 1) As Boolean

		Dim DemoMsg As String

		FORMInput.RefreshForm()
		' Demo option 1 blocks exporting. The input form is refreshed before this check either
		' way.
		If DemoType = 1 Then
			DemoMsg = "You cannot export output in Demo Option 1."
			Common_Mod.ShowMessage(DemoMsg, 0, MessageBoxIcon.Information)
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor

		With New PrintFormat_Form
			.SetUpFormBeforeLoad()
			.FormatType = FormatOutputEnum.Export
			.ShowDialog(Me)
		End With

	End Sub

	Friend Sub MNU_FileExportInput()

		Dim DemoMsg As String

		If DemoType = 1 Then
			DemoMsg = "You cannot export input in Demo Option 1."
			Common_Mod.ShowMessage(DemoMsg, 0, MessageBoxIcon.Information)
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor

		With New PrintFormat_Form
			.SetUpFormBeforeLoad()
			.FormatType = FormatOutputEnum.Export
			.ShowDialog(Me)
		End With

	End Sub

	Friend Sub MNU_FileExportForceFileCaesar()

	End Sub

	Friend Sub MNU_FileExportForceFileTriflex()

	End Sub

	Friend Sub MNU_FileExportForceFileRohr2()

	End Sub

	Friend Sub MNU_FileExportForceFileAutoPIPE()


	End Sub


	Friend Sub MNU_GISShapefileImport()
		Dim gisForm As GISMainForm = New GISMainForm()
		gisForm.ShowDialog()
	End Sub


	Friend Sub MNU_FileImport()
		OpenGraphData()
	End Sub

	Friend Sub MNU_FileMerge()
		MergeModel(FORMWorkspace.DiagramWS)
	End Sub

	Friend Sub MNU_FileNew()

		Dim Message As String
		Dim Flag As Boolean
		Dim Response As MsgBoxResult

		'Save current model if necessary
		If ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
			' The warning about erasing output appears only when output exists and unsaved changes
			' require it to be erased.
			If (OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then
				Message = "Save changes to '" & ProjectName & "'?"
				Message = Message & vbCrLf & vbCrLf & "If the model is not saved the output will be erased."
			Else
				Message = "Save changes to '" & ProjectName & "'?"
			End If
			Response = CType(Common_Mod.ShowMessage(Message, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me), MsgBoxResult)
			If Response = MsgBoxResult.Cancel Then Exit Sub
			If Response = MsgBoxResult.Yes Then
				' Flag comes back True when the save did not happen, for example when the save
				' dialog is cancelled.
				SaveProjectDialog(Flag)
				'Don't proceed with new model if the save didn't happen
				If Flag Then Exit Sub
			Else		'Not saving model
				'Must ask if the output should be deleted
				If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
					' If the user confirms the erase instead of cancelling, the active scenario is
					' marked unsaved and unsaved output files are removed so the output gets
					' regenerated.
					If UserCancelCheck Then
						Flag = True
						Exit Sub
					Else
						'User didn't cancel, so set flags to force regeneration of output
						ScenarioMgr.ActiveScenario.ScenarioDataSavedFlag = False
						ScenarioMgr.DeleteAllUnSavedOutFiles()
					End If
				End If
			End If
		End If

		'Don't want to leave around a recovery file for the unsaved project
		DeleteRecoveryFile()

		'Write the project list to the INI file
		Write_INI_Lastfiles()
		'Update menu with most recent file used
		Update_LastFileOnMenus()

		'Clear data structures
		ClearModelObjects()

		ClearOutputWindows(False, False, False, False, False)

		'delete .ptp file of the current project path. (if project is locked)
		Try
			' This runs before the project is reinitialised, while ProjectPathName still names the
			' model being closed.
			Dim deleteFile = ProjectPathNameLocked(ProjectPathName) 'path name of file to be deleted
			If File.Exists(deleteFile) Then
				' Read-only or hidden attributes are cleared first so that Kill can remove the
				' lock file.
				File.SetAttributes(deleteFile, FileAttributes.Normal)    ' remove any read only or hidden attribute so it can be deleted
				Kill(deleteFile)
			End If
		Catch ep As Exception
		End Try


		' Project Initialization
		InitializeProjectObjects()
		' This order matters: the objects are initialised, then the new project is set up, and
		' only then are the scenario manager, view and layers rebuilt on top of it.
		SetupNewProject()
		ScenarioMgrControl1.initialize()
		FORMWorkspace.ClearLastView()
		InitializeLayers(True)
		WorkspaceLayers.AnimLayerVisibleCheck()

	End Sub

	Friend Sub MNU_FileOpenProject()
		OpenProjectDialog()
	End Sub

	Friend Sub MNU_FileOpenPreview()
		Dim Message As String
		Dim Flag As Boolean
		Dim Response As MsgBoxResult
		If ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
			If (OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then
				Message = "Save changes to '" & ProjectName & "'?"
				Message = Message & vbCrLf & vbCrLf & "If the model is not saved the output will be erased."
			Else
				Message = "Save changes to '" & ProjectName & "'?"
			End If
			Response = CType(Common_Mod.ShowMessage(Message, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me), MsgBoxResult)
			If Response = MsgBoxResult.Cancel Then Exit Sub
			If Response = MsgBoxResult.Yes Then
				SaveProjectDialog(Flag)
				'Don't proceed with new model if the save didn't happen
				If Flag Then Exit Sub
			Else		'Not saving model
				'Must ask if the output should be deleted
				If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
					If UserCancelCheck Then
						Flag = True
						Exit Sub
					Else
						'User didn't cancel, so set flags to force regeneration of output
						ScenarioMgr.ActiveScenario.ScenarioDataSavedFlag = False
						ScenarioMgr.DeleteAllUnSavedOutFiles()
					End If
				End If
			End If
		End If

		'Write the project list to the INI file
		Write_INI_Lastfiles()

		'Update menu with most recent file used
		Update_LastFileOnMenus()


		' Workspace initialization
		ClearModelObjects()
		ClearOutputWindows(False, False, False, False, False)

		Try
			Dim deleteFile = ProjectPathNameLocked(ProjectPathName) 'path name of file to be deleted
			If File.Exists(deleteFile) Then
				File.SetAttributes(deleteFile, FileAttributes.Normal)    ' remove any read only or hidden attribute so it can be deleted
				Kill(deleteFile)
			End If
		Catch ep As Exception
		End Try

		InitializeProjectObjects()
		SetupNewProject()
		ScenarioMgrControl1.initialize()
		FORMWorkspace.ClearLastView()
		InitializeLayers(True)

		Dim OpenPreview As New OpenPreview_Form()
		OpenPreview.StartPosition = FormStartPosition.Manual
		' The preview window fills the screen height less 100 pixels, sits against the right edge
		' of the screen and starts 20 pixels from the top.
		OpenPreview.Height = Screen.FromControl(Me).Bounds.Height - 100
		OpenPreview.MinimumSize = New Size(450, 600)
		OpenPreview.Location = New Point(Screen.FromControl(Me).Bounds.Right - OpenPreview.Width, 20)

		If OpenPreview.ShowDialog() = Windows.Forms.DialogResult.OK Then  ' show open window.
			ProjectPathName = OpenPreview.SelectedFile.Trim()
			' ProjectName is set to the full trimmed path, not just the file name.
			ProjectName = ProjectPathName.Trim()
			Environment.CurrentDirectory = GetFolderPathOnly(ProjectPathName)
			OldProject()
		Else
			' On cancel the model is marked saved so that MNU_FileNew starts a blank model without
			' prompting again.
			ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
			FORMMDI.MNU_FileNew()
			Exit Sub

		End If


	End Sub

	'MRU list handlers
	Friend Sub MNU_FilePrevious(ByRef Index As Integer)

		Dim Response As MsgBoxResult
		Dim Message As String
		Dim CancelProjectOpen As Boolean
		Dim ModelWasNotSaved As Boolean

		'Save current model if necessary and ask if output should be deleted
		If (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) And Not ViewerVersion And DemoType <> 4 Then

			If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
				Message = "Save changes to '" & ProjectName & "'?"
				Message = Message & vbCrLf & vbCrLf & "If the model is not saved the output will be erased."
			Else
				Message = "Save changes to '" & ProjectName & "'?"
			End If

			Response = CType(Common_Mod.ShowMessage(Message, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me), MsgBoxResult)
			If Response = MsgBoxResult.Cancel Then Exit Sub

			If Response = MsgBoxResult.Yes Then
				' ModelWasNotSaved is reset before the call because SaveProjectDialog reports
				' through it.
				ModelWasNotSaved = False
				SaveProjectDialog(ModelWasNotSaved)
				If ModelWasNotSaved Then Exit Sub      'User clicked Cancel on the save dialog
			Else		'Not saving model
				'Must ask if the output should be deleted
				If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
					CancelProjectOpen = UserCancelCheck()
					If CancelProjectOpen Then
						ModelWasNotSaved = True
						Exit Sub
					Else
						'User didn't cancel, so set flags to force regeneration of output
						ScenarioMgr.ActiveScenario.ScenarioDataSavedFlag = False
						ScenarioMgr.DeleteAllUnSavedOutFiles()
					End If
				End If
			End If
		End If


		'Don't want to leave a recovery file for the workspace if the user chooses to open a different file
		DeleteRecoveryFile()

		'Update project path and name
		ProjectPathName = LastFile(Index)
		ProjectName = ProjectPathName.Trim()

		'Check existence
		If Not FileExists(ProjectPathName) Then
			Cursor.Current = Cursors.Default
			Message = "The following file does not exist:" & vbCrLf & vbCrLf & ProjectPathName
			Common_Mod.ShowMessage(Message, 0, MessageBoxIcon.Exclamation, Me)
			' The model is marked saved so that MNU_FileNew does not prompt about the model that
			' was just handled.
			ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
			FORMMDI.MNU_FileNew()
			WorkspaceChangeFlag = True
			FORMMDI.SetActiveForm(FORMWorkspace)
		Else
			Environment.CurrentDirectory = GetFolderPathOnly(ProjectPathName)
			OldProject()
			'Automatically put up underdefined objects form
			FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()
		End If
	End Sub

	Friend Sub MNU_FilePrint()
		PrintReport()
	End Sub

	Friend Sub MNU_FilePrintSetup()
		Dim PrintSetupForm As New Print_Form
		' Print_Form edits the page setup of the diagram and print document handed in, as
		' AFTDiagram.PrintShowDialog hands them in: here the workspace's.
		PrintSetupForm.Diagram = FORMWorkspace.DiagramWS
		Printer_Mod.PrinterDoc = New Drawing.Printing.PrintDocument
		PrintSetupForm.ShowDialog()
	End Sub

	Friend Sub MNU_FilePrintSpecial()
		PrintReport()
	End Sub

	Friend Sub MNU_FileSave()
		Dim ProjectNotSaved As Boolean

		SaveProjectDialog(ProjectNotSaved)
		' The undo state is cleared only when the save actually happened.
		If Not ProjectNotSaved Then FORMWorkspace.UndoFlag() = editEnum.EditNone
	End Sub

	Friend Sub MNU_FileSaveAs()
		Dim ProjectNotSaved As Boolean

		SaveProjectAsDialog(ProjectNotSaved)
		If Not ProjectNotSaved Then FORMWorkspace.UndoFlag() = editEnum.EditNone

	End Sub

	Friend Sub MNU_FileSaveGraphData()
		If DemoType = 1 Then
			Dim DemoMsg As String
			DemoMsg = "You cannot save graph data in Demo Option 1."
			Common_Mod.ShowMessage(DemoMsg, 0, MessageBoxIcon.Information)
		Else
			' Graph data is written tab-delimited.
			SaveGraphDataDialog(vbTab)
		End If
	End Sub

	Friend Sub MNU_Help()
		If MenuIndex <> CInt(PrimaryWindowActive) Then ChangeMenus(PrimaryWindowActive)
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()
	End Sub

	Friend Sub MNU_HelpAbout()
		Dim AboutForm As New About_Form
		AboutForm.ShowDialog(Me)
	End Sub

	Friend Sub MNU_HelpContent()
		HelpLinks(HelpEnum.Home).OpenHelpFile()
	End Sub

	Friend Sub MNU_HelpDemoChange()
	End Sub

	Public Function MNU_HelpKeyboard() As General_Info_Form
		HelpLinks(HelpEnum.Keyboard_Shortcuts_for_Workspace).OpenHelpFile()
		' Only opens the help topic and always returns Nothing.
		Return Nothing
	End Function

	Friend Sub MNU_HelpAppAssistant()
		'Check for automated sizing use
		If IsAutomatedSizingUsedAny() Then ShowOptimizationAssistant()
	End Sub

	Friend Sub MNU_HelpOrder()
		ShowOrderForm()
	End Sub

	Friend Sub MNU_HelpOverview()
		HelpLinks(HelpEnum.Overview_of_Help).OpenHelpFile()
	End Sub

	'Display a walk through
	Friend Sub MNU_HelpShowWalkThru(ByRef UnitType As unitsystemEnum)
		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim HelpFileName As String            'Walk through help file in use
		Dim FileString, FullPathName As String

		Select Case UnitType
			Case unitsystemEnum.unitsystemEnglish
				HelpFileName = "ArrowExamples.chm"
			Case unitsystemEnum.unitsystemSI
				HelpFileName = "ArrowExamples_Metric.chm"
		End Select
		FileString = "Examples\" & HelpFileName

		FullPathName = BuildFilePath(FileString, 1)
		' The Examples subfolder is checked first, then the application folder.
		If Not FileExists(FullPathName) Then
			FullPathName = BuildFilePath(HelpFileName, 1)
		End If
		If FileExists(FullPathName) Then
			LaunchApp(FullPathName)
			Exit Sub
		End If

		' if we get here, the help file was not found
		FileString = "Could not find " & HelpFileName & " file."
		Common_Mod.ShowMessage(FileString, 0, MessageBoxIcon.Exclamation, Me)
	End Sub

	Friend Sub MNU_HelpSlurryModuleGuide(ByVal UnitType As unitsystemEnum)

		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim FullPathName As String
		Dim FileString As String
		Dim Success As Boolean

		' The slurry guide opens only when DemoType is 0.
		If DemoType = 0 Then
			Select Case UnitType
				Case unitsystemEnum.unitsystemEnglish
					FileString = AppNameVer & " Slurry Modules Guide.pdf"
				Case unitsystemEnum.unitsystemSI
					FileString = AppNameVer & " Slurry Modules Guide Metric.pdf"
			End Select
			FullPathName = BuildFilePath(FileString, 1)
			Success = LaunchApp(FullPathName)
		End If

	End Sub

	Friend Sub MNU_HelpSupport()
		ShowSupportForm()
	End Sub


End Class
