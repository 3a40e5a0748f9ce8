' Routes clicks from the main window's menu and toolbar items to the commands behind them.
' Command_Click first sends any item whose name starts with TB_EDIT_GLOBALJ to the global junction
' editor. It then compares the clicked item by reference with the form's bar item fields and calls
' the matching MNU_ routine, form method or window method. Zoom and magnifier commands go through
' CommandClickDiagram, CommandClickMagnifierZoom and CommandClickMagnifierSize, which read
' PrimaryWindowActive to choose between the visual report and the workspace. Scenario comparison
' commands share CommandClickCompareScenarios, which opens, runs and disposes one comparison
' dialog per click. Option Strict Off permits implicit narrowing conversions and late binding
' throughout the file.
Option Strict Off
Option Explicit On

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The shared click handler that MDIMenusTools_Load attaches to every AFTBarButtonItem of
	''' BarManager1. Each item runs the MNU_ handler (or the form's own routine) that its name and
	''' caption name; items of the same command in several menus and toolbars share one Case. Items
	''' that have their own Handles clause are not listed, so they run once, and so are items with
	''' no code behind them.
	''' </summary>
	Private Sub Command_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		' e.Item is the bar item that was clicked. Every Case below compares it with Is, so only
		' that exact item instance matches; another item with the same caption or name does not.
		Dim Item As DevExpress.XtraBars.BarItem = e.Item

		' Global junction edit: the button's UserData holds the junction type (-1 for the current
		' selection, 0 for common data).
		If Item.Name.StartsWith("TB_EDIT_GLOBALJ") Then
			' The prefix test uses String.StartsWith, which is case-sensitive, so only names
			' beginning with exactly TB_EDIT_GLOBALJ come here. The CType needs the item to be an
			' AFTBarButtonItem, as items wired by MDIMenusTools_Load are.
			MNU_EditGlobalJunctions(CType(Item, AFTBarButtonItem))
			' Returning here keeps a global junction button from also reaching the Select Case
			' below.
			Exit Sub
		End If

		' Select Case True runs only the first Case whose test is True. A comma inside a Case acts
		' as Or, which is how one command's menu item, toolbar button and popup item all land on
		' one routine.
		Select Case True
#Region "File"
			Case Item Is tb_File_new
				MNU_FileNew()
			' The tb_Common_ items are the common toolbar's copies of File commands; they run the
			' same routine as the File menu item they are paired with.
			Case Item Is tb_File_open, Item Is tb_Common_Open
				MNU_FileOpenProject()
			Case Item Is tb_File_openPreview
				MNU_FileOpenPreview()
			Case Item Is tb_File_merge
				MNU_FileMerge()
			Case Item Is tb_File_save, Item Is tb_Common_Save
				MNU_FileSave()
			Case Item Is tb_File_saveas
				MNU_FileSaveAs()
			' The four recent-file items share MNU_FilePrevious and pass the number in their own
			' name, 1 to 4.
			Case Item Is tb_File_Previous1
				MNU_FilePrevious(1)
			Case Item Is tb_File_Previous2
				MNU_FilePrevious(2)
			Case Item Is tb_File_Previous3
				MNU_FilePrevious(3)
			Case Item Is tb_File_Previous4
				MNU_FilePrevious(4)
			Case Item Is tb_File_startBatchRun
				MNU_FileBatch()
			Case Item Is tb_File_exit
				MNU_FileExit()
			Case Item Is tb_File_print, Item Is tb_Common_Print
				MNU_FilePrint()
			Case Item Is tb_File_printsetup
				MNU_FilePrintSetup()
			Case Item Is tb_File_PrintPreViewSpecial
				MNU_FilePrintSpecial()
			Case Item Is tb_File_PrintNFPA
				MNU_File_PrintNFPA()
			Case Item Is tb_File_exportoutput
				MNU_FileExport()
			Case Item Is tb_File_ExportInput
				MNU_FileExportInput()
			Case Item Is tb_File_SaveInput
				MNU_FileSaveOutputToFile()
			Case Item Is tb_File_saveoutputas
				MNU_FileSaveOutputToFileAs()
			Case Item Is tb_File_Export_PDF
				MNU_FileExportPDF()
			Case Item Is tb_File_ExportPicture
				MNU_FileExportPicture()
			Case Item Is tb_File_savegraphas
				MNU_FileSaveGraphAs()
			Case Item Is tb_File_savegraphdataas
				MNU_FileSaveGraphData()
			Case Item Is tb_File_importGraphData
				MNU_FileImport()
			Case Item Is tb_File_LoadBackgroundPicture
				MNU_FileLoadBackgroundPicture()
			Case Item Is tb_File_LoadBackgroundPictureSettings
				MNU_FileBackgroundImageSettings()
			Case Item Is tb_File_Excel_Import
				MNU_FileExcelImport()
			Case Item Is tb_File_Import_EPANet
				MNU_File_ImportEPA()
			Case Item Is tb_File_ExportEPANet
				MNU_File_ExportEPA()
			' PCF and CNF imports share MNU_File_TransferPipeLayout and differ only in the
			' TransferPipeLayout_Form.FormUsageEnum value they pass.
			Case Item Is tb_File_Import_PCF
				MNU_File_TransferPipeLayout(TransferPipeLayout_Form.FormUsageEnum.FormUsageENumPCF)
			Case Item Is tb_file_import_CNF
				MNU_File_TransferPipeLayout(TransferPipeLayout_Form.FormUsageEnum.FormUsageENumCNF)
			Case Item Is tb_File_Import_GIS
				MNU_GISShapefileImport()
			' Each piping stress program's force file export has its own routine, so adding a new
			' format means adding a new Case here.
			Case Item Is TB_File_ExportForceFileCaesar
				MNU_FileExportForceFileCaesar()
			Case Item Is TB_File_ExportForceFileTriflex
				MNU_FileExportForceFileTriflex()
			Case Item Is tb_File_ExportForceFileRohr2
				MNU_FileExportForceFileRohr2()
			Case Item Is TB_File_ExportForceFileAutoPIPE
				MNU_FileExportForceFileAutoPIPE()
			Case Item Is tb_TB_File_ImportSPPID
				MNU_FileImportSmartPlant()
			Case Item Is tb_TB_File_ExportSPPID
				MNU_FileExportSmartPlant()
			Case Item Is tb_File_addPassword
				' The password commands call the form's own routines, not MNU_ handlers.
				AddPassword()
			Case Item Is tb_File_changePassword
				ChangePassword()
			Case Item Is tb_File_removePassword
				RemovePassword()
			Case Item Is tb_File_passwordReadOnlySettings
				ChangePasswordSettings()
#End Region

#Region "Edit"
			Case Item Is tb_Workspace_Undo
				MNU_EditUndo()
			Case Item Is tb_Workspace_Redo
				MNU_EditRedo()
			Case Item Is tb_Edit_Cut, Item Is tb_Workspace_Cut
				MNU_EditCut()
			' Copy items from the main menu, workspace, output, visual report, graph and model
			' data toolbars all call MNU_EditCopy with no argument, so any difference by window
			' has to come from state that the routine reads itself.
			Case Item Is tb_Edit_Copy, Item Is tb_Workspace_Copy, Item Is tb_Output_Copy, Item Is tb_VR_Copy, Item Is tb_GR_Copy, Item Is tb_ModelDataCopy
				MNU_EditCopy()
			Case Item Is tb_Edit_Paste, Item Is tb_Workspace_Paste
				' Both paste items pass ProcessClipStrOffsetEnum.none, and no item in this handler
				' passes any other value.
				MNU_EditPaste(ProcessClipStrOffsetEnum.none)
			Case Item Is tb_Edit_Delete, Item Is tb_Workspace_Delete
				MNU_EditDelete()
			Case Item Is tb_Edit_Duplicate, Item Is tb_Workspace_Duplicate
				MNU_EditDuplicate()
			' The workspace popup's own handlers.
			Case Item Is tb_P_SelectAll
				' sender and e are passed on unchanged, so the workspace's own handlers see the
				' same ItemClickEventArgs as if the popup item had been wired to them directly.
				FORMWorkspace.tb_P_SelectAll_Click(sender, e)
			Case Item Is tb_P_Delete
				FORMWorkspace.tb_P_Delete_Click(sender, e)
			Case Item Is tb_P_Duplicate
				FORMWorkspace.tb_P_Duplicate_Click(sender, e)
			Case Item Is tb_Edit_DuplicateSpecial
				MNU_EditDuplicateSpecial()
			Case Item Is tb_Edit_SelectAll
				MNU_EditSelectAll()
			Case Item Is tb_Edit_SelectSpecial, Item Is tb_P_SelectSpecial
				MNU_EditSelectSpecial()
			Case Item Is tb_Edit_SelectLinkedPipes, Item Is tb_SelectLinkedPipesO
				MNU_EditSelectLinkedPipes()
			Case Item Is tb_Edit_SFP_AllObjectsExcluding
				MNU_EditSelectObjects()
			Case Item Is tb_Edit_SFP_AllObjectsIncluding
				MNU_EditSelectObjEnds()
			Case Item Is tb_Edit_SFP_JunctionsOnly
				MNU_EditSelectJcts()
			Case Item Is tb_Edit_SFP_PipesOnly
				MNU_EditSelectPipes()
			Case Item Is tb_Edit_GlobalPipeEdit, Item Is tb_GE_GlobalPipeEdit
				MNU_EditGlobalPipes()
			Case Item Is TB_Edit_JoinSelectedPipes
				MNU_EditJoinSelectedPipes()
			Case Item Is tb_Edit_RenumberAutomatic
				MNU_EditRenumber()
			' The developer renumbering item shares the ordinary Renumber Increment command.
			Case Item Is tb_Edit_RenumberIncrement, Item Is TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS
				MNU_EditRenumberIncrement()
			Case Item Is tb_Edit_RenumberWizard
				MNU_EditRenumberWizard()
			Case Item Is tb_Edit_GroupCreate
				MNU_EditGroupCreate()
			Case Item Is tb_Edit_GroupManager
				MNU_EditGroupManager()
			Case Item Is tb_Edit_GroupSelect
				MNU_EditGroupSelect()
			Case Item Is tb_Edit_GroupFluids
				MNU_EditGroupFluid()
			Case Item Is tb_Edit_clear
				MNU_EditClearInitial()
			' The Edit menu item and the output toolbar button run the same transfer of results to
			' initial values.
			Case Item Is tb_Edit_TransferResultsToInitial, Item Is tb_Output_TransferResultsToInitial
				MNU_EditTransfer()
			Case Item Is tb_Edit_CopyGraphics
				MNU_EditCopyGraphics()
			Case Item Is tb_Edit_CopyData, Item Is tb_GR_CopyData
				MNU_EditCopyGraphData()
			Case Item Is tb_Edit_CreateAnnotation, Item Is tb_VR_Create_Annotation
				MNU_EditCreateAnnotation()
			' Three items open the custom icon selection from the Edit menu, the workspace popup
			' and the workspace toolbar.
			Case Item Is tb_Edit_CustomIcon, Item Is tb_P_CustomIcon, Item Is tb_Workspace_SelectIcon
				MNU_Edit_SelectIcon()
			Case Item Is tb_P_AutoRotateIcon
				MNU_Edit_AutoRotateIcon()
			Case Item Is tb_Edit_specialconditions, Item Is tb_Workspace_spec_cond
				' Both special conditions items call TB_Button_SpecialConditions_ItemClick with no
				' arguments, so that routine gets neither sender nor e.
				TB_Button_SpecialConditions_ItemClick()
			Case Item Is ts_Edit_SameAsParent_All
				MNU_SameAsParent_AllSelected()
			Case Item Is ts_Edit_SameAsParent_Pipe
				MNU_SameAsParent_AllSelectedPipes()
			Case Item Is ts_Edit_SameAsParent_Jct
				MNU_SameAsParent_AllSelectedJcts()
#End Region

#Region "Arrange"
			' Lock, reverse and the icon rotations each pair an Arrange menu item with a workspace
			' toolbar button.
			Case Item Is tb_Arrange_lock, Item Is tb_Workspace_lock
				MNU_ArrangeLock()
			Case Item Is tb_P_NoSnap
				MNU_ArrangeNoSnap()
			Case Item Is tb_Arrange_ReverseDirection, Item Is tb_Workspace_Reverse
				MNU_ArrangeReverse()
			Case Item Is tb_Arrange_RotateIconLeft, Item Is tb_Workspace_RotateIconsLeft
				MNU_ArrangeRotateLeft()
			Case Item Is tb_Arrange_RotateIconRight, Item Is tb_Workspace_RotateIconsRight
				MNU_ArrangeRotateRight()
			Case Item Is tb_Arrange_RotateSelectionLeft
				MNU_ArrangeRotateObjectsLeft()
			Case Item Is tb_Arrange_RotateSelectionRight
				MNU_ArrangeRotateObjectsRight()
			Case Item Is tb_Arrange_ScaleFlipWorkspace
				MNU_ArrangeScaleFlip()
			Case Item Is tb_Arrange_SetLocationsToParent
				MNU_ArrangeSetLocationsToParent()
			Case Item Is tb_Arrange_ShowGrid
				MNU_ArrangeShowGrid()
			Case Item Is tb_Arrange_SnaptoGrid
				MNU_ArrangeSnapTo()
			Case Item Is tb_Arrange_2D
				' The three pipe drawing mode items differ only in the
				' ComponentData.PipeDrawModeEnum value passed.
				ChangePipeDrawMode(ComponentData.PipeDrawModeEnum.Line)
			Case Item Is tb_Arrange_Orthogonal
				ChangePipeDrawMode(ComponentData.PipeDrawModeEnum.Orthogonal)
			Case Item Is tb_Arrange_Isometric
				ChangePipeDrawMode(ComponentData.PipeDrawModeEnum.Isometric)
			' Isometric snapping: -1 snaps to the grid lines, 2 to the grid points, 0 turns it off.
			Case Item Is tb_Arrange_SnaptoGridIsoLines
				SetSnapToState(-1)
			Case Item Is tb_Arrange_SnaptoGridIsoPoints
				SetSnapToState(2)
			Case Item Is tb_Arrange_SnaptoGridIsoFree
				SetSnapToState(0)
			Case Item Is tb_Arrange_OrthogonalizeSelected
				MNU_ArrangeOrthogonalizeSelected()
			Case Item Is tb_Arrange_FlipVertex
				MNU_ArrangeFlipVertex()
			Case Item Is tb_Arrange_ResetLabels
				MNU_ArrangeResetLabels()
			Case Item Is tb_Arrange_SortTables, Item Is tb_Output_SortOutput
				MNU_ArrangeSort()
			Case Item Is TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT
				MNU_ArrangePrimarySaveOnExit()
			Case Item Is tb_AlignLeft, Item Is TB_ARRANGE_ALIGN_BOTH_left
				' Alignment covers three object filters times six edges, eighteen commands in all.
				' Only the both-types commands have two items each. For example,
				' TB_ARRANGE_ALIGN_PIPES_Top passes objtypePipe with Tops. Every alignment acts on
				' FORMWorkspace.DiagramWS whatever window is active, unlike zoom.
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Lefts, FORMWorkspace.DiagramWS)
			Case Item Is tb_AlignCenter, Item Is TB_ARRANGE_ALIGN_BOTH_Center
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Centers, FORMWorkspace.DiagramWS)
			Case Item Is tb_AlignRight, Item Is TB_ARRANGE_ALIGN_BOTH_right
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Rights, FORMWorkspace.DiagramWS)
			Case Item Is tb_AlignTop, Item Is TB_ARRANGE_ALIGN_BOTH_Top
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Tops, FORMWorkspace.DiagramWS)
			Case Item Is tb_AlignMiddle, Item Is TB_ARRANGE_ALIGN_BOTH_Middle
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Middles, FORMWorkspace.DiagramWS)
			Case Item Is tb_AlignBottom, Item Is TB_ARRANGE_ALIGN_BOTH_Bottom
				AlignObjects(objtypesEnum.objtypeBoth, AlignObjectsEnum.Bottoms, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Left
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Lefts, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Center
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Centers, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Right
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Rights, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Top
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Tops, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Middle
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Middles, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_JUNCTIONS_Bottom
				AlignObjects(objtypesEnum.objtypeJct, AlignObjectsEnum.Bottoms, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Left
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Lefts, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Center
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Centers, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Right
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Rights, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Top
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Tops, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Middle
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Middles, FORMWorkspace.DiagramWS)
			Case Item Is TB_ARRANGE_ALIGN_PIPES_Bottom
				AlignObjects(objtypesEnum.objtypePipe, AlignObjectsEnum.Bottoms, FORMWorkspace.DiagramWS)
			' Segments: a positive action inserts a bend (at a corner when one is given), a negative
			' one removes that segment, 0 removes every bend.
			Case Item Is TB_ARRANGE_SEGMENTPIPE_ADD_ONE
				' Segment commands always act on the workspace diagram. SegmentTop and
				' SegmentBottom insert one bend like TB_ARRANGE_SEGMENTPIPE_ADD_ONE but also name
				' a SegmentCornerEnum corner.
				SegmentPipes(1, FORMWorkspace.DiagramWS, SegmentCornerEnum.None)
			Case Item Is SegmentTop
				SegmentPipes(1, FORMWorkspace.DiagramWS, SegmentCornerEnum.Top)
			Case Item Is SegmentBottom
				SegmentPipes(1, FORMWorkspace.DiagramWS, SegmentCornerEnum.Bottom)
			' Two items share the remove-one action, -1; only TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL
			' passes 0.
			Case Item Is TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE, Item Is TB_ARRANGE_SEGMENTPIPE_REMOVE
				SegmentPipes(-1, FORMWorkspace.DiagramWS, SegmentCornerEnum.None)
			Case Item Is TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL
				SegmentPipes(0, FORMWorkspace.DiagramWS, SegmentCornerEnum.None)
#End Region

#Region "View"
			Case Item Is tb_View_ShowMap
				' Show Map is handled by a method on FORMMDIControls, not by an MNU_ routine.
				FORMMDIControls.tb_View_ShowMap_Click()
			Case Item Is tb_View_Find, Item Is tb_Workspace_Find
				MNU_ViewFind()
			Case Item Is tb_View_Last, Item Is tb_Workspace_LastView
				MNU_ViewLast()
			Case Item Is tb_View_LastScenario, Item Is tb_Common_LastScenario
				MNU_ViewLastScenario()
			' Scenario Manager can be reached from three items: the View menu, the common toolbar
			' and the workspace popup.
			Case Item Is tb_View_ScenarioManager, Item Is tb_Common_ScenarioManager, Item Is tb_P_ScenarioManager
				MNU_ViewScenarioManager()
			Case Item Is tb_View_ModelDataControl, Item Is tb_modelData
				MNU_ViewModelData()
			Case Item Is tb_View_OutputControl, Item Is tb_Common_OutputControl, Item Is tb_Output_OutputControl
				MNU_AnalysisOutput()
			Case Item Is tb_View_PrintFormatInput, Item Is tb_ModelDataPrint
				MNU_ViewPrintContentInput()
			Case Item Is tb_View_PrintFormatOutput, Item Is tb_Output_PrintFormatOutput
				MNU_ViewPrintContentOutput()
			Case Item Is tb_View_GenerateDisconnectScenario, Item Is tb_Output_GenerateOptimizedScenario
				MNU_ViewOptScenario()
			Case Item Is tb_View_ExtendedModelCheck
				MNU_ViewExtended()
			Case Item Is tb_View_ListUndefined, Item Is tb_Workspace_ListUndefinedObjects
				' MNU_ViewUndefined gets this main form as its argument, unlike most MNU_ routines
				' here.
				MNU_ViewUndefined(Me)
			Case Item Is tb_View_ShowObjectStatus, Item Is tb_Workspace_status
				' The item's Checked value, as it stands when this handler runs, is passed on as
				' the show-status flag.
				MNU_ViewShowDefine(CType(Item, AFTBarButtonItem).Checked)
			Case Item Is tb_View_FlowTotal
				MNU_ViewFlowTotal()
			Case Item Is tb_View_Calculator
				MNU_ViewCalculator()
			Case Item Is tb_View_WorkspaceSize
				MNU_ViewSize()
			Case Item Is tb_View_DisplayPipesAndJunctions
				MNU_ViewDisplay()
			Case Item Is tb_tools_Integration_Query
				MNU_ViewIntegrationQuery()
			Case Item Is tb_View_CostSummary
				MNU_ViewCostSummary()
			Case Item Is tb_View_CostAppManager
				MNU_ViewCostAppManager()
			Case Item Is tb_View_AnnotationManager
				MNU_ViewAnnotationManager()
			Case Item Is tb_View_VisualReportControl, Item Is tb_VR_Control
				MNU_ViewVisualReport()
			Case Item Is tb_View_GSCManager
				' The GSC manager opens as a modal dialog owned by this form, and the Case waits
				' until it closes.
				Dim GSCManager As New GSCMgr_Form
				GSCManager.ShowDialog(Me)
			Case Item Is TB_VIEW_BOOKMARK_SET
				MNU_ViewSetBookmark()
			Case Item Is TB_VIEW_BOOKMARK_NEXT
				MNU_ViewNextBookmark()
			Case Item Is TB_VIEW_BOOKMARK_PREVIOUS
				MNU_ViewPreviousBookmark()
			Case Item Is TB_VIEW_BOOKMARK_DELETE
				MNU_ViewDeleteBookmark()
			Case Item Is TB_VIEW_BOOKMARK_DELETEALL
				MNU_ViewDeleteAllBookmarks()
			' Zoom acts on the visual report while it is the active window, else on the workspace.
			Case Item Is tb_View_Zoom25
				' Preset zooms pass the zoom as text ("25%", "Fit" and so on). Steps pass +1 or
				' -1. Each goes to whichever diagram CommandClickDiagram picks at click time.
				DoZoom("25%", CommandClickDiagram())
			Case Item Is tb_View_Zoom50
				DoZoom("50%", CommandClickDiagram())
			Case Item Is tb_View_Zoom75
				DoZoom("75%", CommandClickDiagram())
			Case Item Is tb_View_ZoomNormal, Item Is TB_ZOOM100, Item Is TB_ZOOM100alt
				DoZoom("100%", CommandClickDiagram())
			Case Item Is tb_View_ZoomFit
				DoZoom("Fit", CommandClickDiagram())
			Case Item Is tb_View_ZoomIn, Item Is tb_Workspace_ZoomIn
				DoZoom(1, CommandClickDiagram())
			Case Item Is tb_View_ZoomOut, Item Is tb_Workspace_ZoomOut
				DoZoom(-1, CommandClickDiagram())
			Case Item Is tb_VR_ZoomIn
				' The visual report toolbar's zoom-in always targets FORMVisual.DiagramVR, even
				' when the workspace is the active window.
				DoZoom(1, FORMVisual.DiagramVR)
			Case Item Is tsbPan, Item Is ts_View_Pan
				' Pan and select on the workspace set FORMWorkspace's mode. The VR items set
				' FORMVisual.VisualReportMode instead, so the two windows keep separate modes.
				FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModePan)
			Case Item Is tsbPoint, Item Is ts_View_Select
				FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
			Case Item Is tsbPanVR
				FORMVisual.VisualReportMode = visualReportModeEnum.visualreportModePan
			Case Item Is tsbPointVR
				FORMVisual.VisualReportMode = visualReportModeEnum.visualreportModeNone
			Case Item Is tb_Workspace_Magnifier
				FORMWorkspace.MagnifierShowOrHide()
			Case Item Is tsbMagnifierVR
				FORMVisual.MagnifierShowOrHide()
			Case Item Is tb_Workspace_Magnifier_ZoomSize50
				' Magnifier zoom and eye size items do not name a window; the helpers below send
				' them to the visual report or the workspace.
				CommandClickMagnifierZoom(AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50)
			Case Item Is tb_Workspace_Magnifier_ZoomSize100
				CommandClickMagnifierZoom(AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100)
			Case Item Is tb_Workspace_Magnifier_ZoomSize200
				CommandClickMagnifierZoom(AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200)
			Case Item Is tb_Workspace_Magnifier_EyeSizeSmall
				CommandClickMagnifierSize(AFTView_Magnifier_Form.MagnifierSizeEnum.Small)
			Case Item Is tb_Workspace_Magnifier_EyeSizeMedium
				CommandClickMagnifierSize(AFTView_Magnifier_Form.MagnifierSizeEnum.Medium)
			Case Item Is tb_Workspace_Magnifier_EyeSizeLarge
				CommandClickMagnifierSize(AFTView_Magnifier_Form.MagnifierSizeEnum.Large)
#End Region

#Region "Window"
			Case Item Is tb_Window_Workspace, Item Is tb_ChangeWorkspaceP
				' Each pair, a Window menu item and a popup item, makes one child window active
				' through SetActiveForm.
				SetActiveForm(FORMWorkspace)
			Case Item Is tb_Window_ModelData, Item Is tb_ChangeModelDataP
				SetActiveForm(FORMInput)
			Case Item Is tb_Window_Output, Item Is tb_ChangeOutputP
				SetActiveForm(FORMOutput)
			Case Item Is tb_Window_GraphResults, Item Is tb_ChangeGraphResultsP
				SetActiveForm(FormGraphTabber)
			Case Item Is tb_Window_VisualReport, Item Is tb_ChangeVisualReportP
				SetActiveForm(FORMVisual)
			Case Item Is tb_Window_Sizing
				SetActiveForm(FORMSizingPanel)
			Case Item Is TB_WindowReset
				' Layout items differ only in the ArrangeWindowsEnum value passed to WindowsSet.
				WindowsSet(ArrangeWindowsEnum.Reset)
			Case Item Is TB_WindowVert2
				WindowsSet(ArrangeWindowsEnum.Vertical2)
			Case Item Is TB_WindowVert3
				WindowsSet(ArrangeWindowsEnum.Vertical3)
			Case Item Is tb_WindowHorz2
				WindowsSet(ArrangeWindowsEnum.Horizontal2)
			Case Item Is tb_WindowHorz3
				WindowsSet(ArrangeWindowsEnum.Horizontal3)
			Case Item Is tb_windowTile4
				WindowsSet(ArrangeWindowsEnum.Tile4)
			Case Item Is tb_tabReset
				' The tab layout items forward sender and e to the form's own tab handlers.
				tbTabReset_Click(sender, e)
			Case Item Is tbTabV
				tbtabVert_Click(sender, e)
			Case Item Is tb_tabH
				tbTabsHorz_Click(sender, e)
#End Region

#Region "Analysis"
			Case Item Is tb_Analysis_SystemProperties, Item Is tb_Common_SystemProperties
				MNU_AnalysisFluid()
			Case Item Is tb_Analysis_AnalysisSetup, Item Is tb_AnalysisInput_AnalysisSetup
				MNU_Analysis_AnalysisSetup()
			Case Item Is tb_Analysis_RunModel, Item Is tb_Common_Run
				MNU_AnalysisRun()
			Case Item Is tb_Analysis_ContinueFromCheckpoint
				MNU_AnalysisLoadCheckpoint()
			Case Item Is tb_Analysis_SolutionControl, Item Is tb_Common_SolCtrl
				MNU_AnalysisSolution()
			Case Item Is tb_Analysis_Section, Item Is tb_Common_Sectioning
				MNU_AnalysisSectionPipes()
			Case Item Is TB_ParaOpenSettings
				MNU_AnalysisSectionParametric()
			Case Item Is TB_ParaOpenViewer
				MNU_LaunchParametricTool()
			Case Item Is tb_Analysis_Steady
				' Steady, transient and MOC steady share MNU_AnalysisTypeIndex and differ only in
				' the analysisTypeEnum value.
				MNU_AnalysisTypeIndex(analysisTypeEnum.analysisTypeSteady)
			Case Item Is tb_Analysis_Transient
				MNU_AnalysisTypeIndex(analysisTypeEnum.analysisTypeTransientXTS)
			Case Item Is tb_Analysis_MOCSteady
				MNU_AnalysisTypeIndex(analysisTypeEnum.analysisTypeSteadyMOC)
			Case Item Is tb_Analysis_TransientControl
				MNU_AnalysisTransientControl()
			Case Item Is tb_Analysis_PulsationSetup
				' Pulsation setup reuses the transient control routine, passing Nothing and True
				' where Transient Control passes no arguments.
				MNU_AnalysisTransientControl(Nothing, True)
			Case Item Is tb_Analysis_GSC_USE
				MNU_AnalysisGSCAccessIndex(gscAccessEnum.gscAccessUse)
			Case Item Is tb_Analysis_GSC_Ignore
				MNU_AnalysisGSCAccessIndex(gscAccessEnum.gscAccessIgnore)
			Case Item Is tb_Analysis_PFA_Use
				MNU_AnalysisPFAAccess(pfaAccessEnum.pfaAccessUse)
			Case Item Is tb_Analysis_PFA_Ignore
				MNU_AnalysisPFAAccess(pfaAccessEnum.pfaAccessIgnore)
			Case Item Is tb_Analysis_Cost_DontCalc
				MNU_Analysis_CostCalc(costcalcmodeEnum.costcalcDoNotCalc)
			Case Item Is tb_Analysis_Cost_PumpEnergy
				MNU_Analysis_CostCalc(costcalcmodeEnum.costcalcPumpEnergy)
			Case Item Is tb_Analysis_Cost_Calculate
				MNU_Analysis_CostCalc(costcalcmodeEnum.costcalcFullCost)
			Case Item Is tb_Analysis_AutoSize_NotUsed
				MNU_Analysis_ApsAns(aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone)
			Case Item Is tb_Analysis_AutoSize_SinglePipeline
				MNU_Analysis_ApsAns(aps_ans_sizingmodeEnum.aps_ans_sizingmodePipeline)
			Case Item Is tb_Analysis_AutoSize_Network
				MNU_Analysis_ApsAns(aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork)
			Case Item Is tb_Analysis_NFPAConfig_Disabled
				MNU_Analysis_NFPAMode(NFPAmodeEnum.NFPAmodeIgnore)
			Case Item Is tb_Analysis_NFPAConfig_Quick
				MNU_Analysis_NFPAMode(NFPAmodeEnum.NFPAmodeQuickEasy)
			Case Item Is tb_Analysis_NFPAConfig_Exhaustive
				MNU_Analysis_NFPAMode(NFPAmodeEnum.NFPAmodeExhaustive)
			Case Item Is tb_Analysis_Slurry_Disable
				' The slurry mode is stored in SlurryModulesAccess before MNU_AnalysisSlurry is
				' called without arguments, so anything that call reads from that field already
				' holds the new mode.
				SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesDisable
				MNU_AnalysisSlurry()
			Case Item Is tb_Analysis_Slurry_Settling
				SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling
				MNU_AnalysisSlurry()
			Case Item Is tb_Analysis_CostSettings
				' Call is needed because VB cannot start a statement with a New expression. The
				' dialog opens on the CostSettings section and gets no owner form.
				Call New AnalysisSetup_Form(AnalysisSetup.Section.CostSettings, False).ShowDialog()
			Case Item Is tb_Analysis_OptimizationControl, Item Is tb_OptimizationControlO
				MNU_AnalysisOptimization()
			Case Item Is tb_Analysis_ExtendedOpt
				MNU_Analysis_ExtendedOpt()
			Case Item Is tb_Options_Modules
				MNU_OptionsModules()
#End Region

#Region "Sizing"
			Case Item Is tb_Optimization_OpenSizePanel
				MNU_OptimizationOpenSizingPanel()
			' Pipe linking is reached from the Sizing menu and from the output toolbar's
			' link-selected-pipes button.
			Case Item Is tb_Optimization_Linking, Item Is tb_LinkSelectedPipesO
				MNU_OptimizationLinking()
			Case Item Is tb_P_CreateForceSet
				MNU_CreateForceSet()
			Case Item Is tb_Sizing_Summary, Item Is tb_OptimizationSummaryO
				' Sizing summary forwards sender and e to the form's own
				' tb_Tools_ShowSizingSummary_Click.
				tb_Tools_ShowSizingSummary_Click(sender, e)
			Case Item Is tb_Help_OptAssistant, Item Is tb_OptimizationAssistantO
				MNU_HelpAppAssistant()
#End Region

#Region "Database"
			Case Item Is tb_Database_LibraryManager
				' Each Database item maps to its own MNU_Database routine, with no item shared
				' between two Cases.
				MNU_DatabaseLibraryManager()
			Case Item Is tb_Database_ComponentBrowse
				MNU_DatabaseComponent()
			Case Item Is tb_Database_FluidEdit
				MNU_DatabaseFluid()
			Case Item Is tb_Database_MaterialEdit
				MNU_DatabaseMaterial()
			Case Item Is tb_Database_InsulationEdit
				MNU_DatabaseInsulation()
			Case Item Is tb_Database_Fittings_Losses
				MNU_DatabaseFittingsAndLosses()
			Case Item Is tb_Database_SolidsEdit
				MNU_DatabaseSolid()
			Case Item Is tb_Database_AddComponent
				MNU_DatabaseAdd()
			Case Item Is tb_Database_DatabaseManager
				MNU_DatabaseManager()
			Case Item Is tb_Database_ReviewContent
				MNU_DatabaseReview()
			Case Item Is tb_Database_Reinitialize
				MNU_DatabaseReindex()
			Case Item Is tb_Database_CreatedCostDB
				MNU_DatabaseCostDatabaseCreate()
			Case Item Is tb_Database_EnergyCost
				MNU_DatabaseEnergyCreate()
			Case Item Is tb_Database_SuggestPump, Item Is tb_Output_SuggestPump
				MNU_DatabaseSuggestPump()
			Case Item Is tb_Database_KbaseBuild
				MNU_DatabaseKbaseBuild()
			Case Item Is tb_Database_KbaseEdit
				MNU_DatabaseKbaseEdit()
			Case Item Is tb_Database_KbaseRead
				MNU_DatabaseKbaseRead()
			Case Item Is tb_Database_KbaseDelete
				MNU_DatabaseKbaseDelete()
			Case Item Is tb_Database_KbaseValidate
				MNU_DatabaseKbaseValidate()
#End Region

#Region "Tools and Options"
			' Five items, the Tools Options entry and four preference entries, all open the same
			' general options dialog through MNU_OptionsGeneral.
			Case Item Is tb_Tools_Options, Item Is tb_Options_WorkspacePreferences, Item Is tb_Options_ParameterandUnitPreferences, Item Is tb_Options_ToolboxPreferences, Item Is tb_Options_ToolbarandTooltips
				MNU_OptionsGeneral()
			Case Item Is tb_Options_Highlight
				MNU_OptionsHighlight()
			Case Item Is tb_Options_CustomizeGraph
				MNU_OptionsCustomizeGraph()
			Case Item Is tb_Options_ToolbarCustomize
				MNU_OptionsToolbars()
			Case Item Is tb_GR_FormatDetail, Item Is tb_GR_GraphFormatting
				MNU_OptionsAuxiliaryGraphFormatting()
			Case Item Is tb_Options_language_English
				' The nine output language items differ only in the LanguageNames value they pass.
				MNU_OptionsOutLanguage(LanguageNames.English)
			Case Item Is tb_Options_language_French
				MNU_OptionsOutLanguage(LanguageNames.French)
			Case Item Is tb_Options_language_Spanish
				MNU_OptionsOutLanguage(LanguageNames.Spanish)
			Case Item Is tb_Options_language_German
				MNU_OptionsOutLanguage(LanguageNames.German)
			Case Item Is tb_Options_language_Italian
				MNU_OptionsOutLanguage(LanguageNames.Italian)
			Case Item Is tb_Options_language_Portuguese
				MNU_OptionsOutLanguage(LanguageNames.Portuguese)
			Case Item Is tb_Options_language_Chinese
				MNU_OptionsOutLanguage(LanguageNames.Chinese)
			Case Item Is tb_options_language_SpanishIberian
				MNU_OptionsOutLanguage(LanguageNames.SpanishIberian)
			Case Item Is tb_Options_language_UserSpecified
				MNU_OptionsOutLanguage(LanguageNames.UserSpecified)
			Case Item Is mCustomUnits_Enabled
				' Custom units on and off share MNU_CustomUnits with True or False; the xUnitx
				' item has its own routine.
				MNU_CustomUnits(True)
			Case Item Is mCustomUnits_Disabled
				MNU_CustomUnits(False)
			Case Item Is mCustomUnits_xUnitx
				MNU_CustomUnitsxUnitx()
			Case Item Is tb_Tools_DesignAlerts
				MNU_Tools_DesignAlerts()
			Case Item Is tb_tools_MultiConditionEvents
				MNU_tools_MultiConditionEvents()
			Case Item Is tb_Tools_NFPAOptions
				MNU_Tools_NFPAOptions()
			Case Item Is tb_Tools_ModelDiagnostics
				MNU_Tools_ModelDiagnostics_Click()
			Case Item Is tb_Tools_DetailedTeeCheck
				MNU_Tools_DetailedTeeCheck_Click()
			Case Item Is tb_Tools_TooltipEditor
				MNU_Tools_TooltipEditor_Click()
			Case Item Is tb_Tools_DesignNotebook
				MNU_Tools_DeisgnNotebook_Click()
			Case Item Is tb_Tools_MeVsParent, Item Is tb_CompareScen_Parent
				' The three comparison modes each pair a Tools menu item with a compare-scenarios
				' item.
				CommandClickCompareScenarios(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeParent)
			Case Item Is tb_Tools_MyAncestors, Item Is tb_CompareScen_Ancestors
				CommandClickCompareScenarios(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeAncestors)
			Case Item Is tb_Tools_OpenScenarioCompare, Item Is tb_CompareScen_Custom
				CommandClickCompareScenarios(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeCustom)
			Case Item Is tb_propView_SC
				MNU_Launch_SteamCalc()
			Case Item Is tb_propViewer_CP
				MNU_Launch_Chempak()
			Case Item Is tb_tool_ShowELicenseStatus
				' A new eLManager is set to display mode before it is shown modally, so the form
				' opens in that mode.
				Dim LicenseInfo As New eLManager
				LicenseInfo.FormUsage = eLManager.FormUsageEnum.Display
				LicenseInfo.ShowDialog(Me)
			' Checked is read from tb_tool_KeepNetworkLicenseCheckedOut, the same item the Case
			' just matched. It is written as the text TRUE or FALSE under section Network, key
			' KeepCheckedOut, through the Windows WritePrivateProfileString call into the file
			' named by elMod.elGlobalRegFile.
			Case Item Is tb_tool_KeepNetworkLicenseCheckedOut
				' The choice is kept where tb_Configure_Popup and elEnd read it.
				WritePrivateProfileString("Network", "KeepCheckedOut", If(tb_tool_KeepNetworkLicenseCheckedOut.Checked, "TRUE", "FALSE"), elMod.elGlobalRegFile)
			Case Item Is tb_IconRotations
				Dim IconRotations As New IconRotateSet_Form
				IconRotations.ShowDialog(Me)
#End Region

#Region "Graph list"
			Case Item Is tb_gr_Load
				' Graph list commands call methods on the GraphList object, one method per item.
				GraphList.menuLoad()
			Case Item Is tb_gr_LoadInNewTab
				GraphList.menuLoadIntoNewTab()
			Case Item Is tb_Gr_LoadSetsInNewTabs
				GraphList.menuLoadSetsInNewTabs()
			Case Item Is tb_gr_LoadSetsSame
				GraphList.menuLoadSetsInSameTab()
			Case Item Is tb_gr_LoadAllInSameGraph
				GraphList.menuLoadSetsInSameGraph()
			Case Item Is tb_gr_MultiScenario
				GraphList.menuLoadMultiScenario()
			Case Item Is tb_Gr_Rename
				GraphList.menuRename()
			Case Item Is tb_gr_GraphSetCopy
				GraphList.menuDupe()
			Case Item Is tb_gr_save
				GraphList.menuSave()
			Case Item Is tb_gr_delete
				GraphList.menuDelete()
			Case Item Is tb_gr_PrintAll
				GraphList.menuPrintAll()
			Case Item Is tb_gr_NewGroup
				GraphList.menuNewGroup()
			Case Item Is tb_gr_AddNewGroup
				GraphList.menuAddNewGroup()
			' Save-layout and keep-layout both save the group layout; group-load-layout and
			' reset-layout both call menuResetGroupLayout.
			Case Item Is tb_gr_GroupSaveLayout, Item Is tb_gr_KeepLayout
				GraphList.menuSaveGroupLayout()
			Case Item Is tb_gr_GroupLoadLayout, Item Is tb_gr_ResetLayout
				GraphList.menuResetGroupLayout()
			Case Item Is tb_gr_LoadGroupLayout
				GraphList.menuLoadGroupLayout()
			Case Item Is tb_gr_GraphMoveUp
				GraphList.menumoveGraphUp()
			Case Item Is tb_gr_GraphMoveDown
				GraphList.menuMoveGraphDown()
			Case Item Is tb_gr_FormatQuick
				GraphList.menuFormatEasy()
			Case Item Is tb_gr_ShowData
				GraphList.menuShowHideData()
#End Region

#Region "Help"
			Case Item Is tb_Help_Contents
				MNU_HelpContent()
			Case Item Is tb_Help_Keyboard
				MNU_HelpKeyboard()
			Case Item Is tb_Help_About
				MNU_HelpAbout()
			Case Item Is tb_Help_HowtoOrder
				MNU_HelpOrder()
			Case Item Is tb_Help_ContactInformation
				MNU_HelpSupport()
			Case Item Is tb_Help_ChangeDemoOption
				MNU_HelpDemoChange()
			Case Item Is tb_Help_WebHome
				MNU_HelpWebHome()
			Case Item Is tb_Help_WebLatest_Release
				MNU_HelpWebLatestRelease()
			Case Item Is tb_Help_WebSupport
				MNU_HelpWebSupport()
			Case Item Is tb_Help_OpenLogs
				' Process.Start on a folder path hands it to the Windows shell, which opens it in
				' a file window. A path that does not exist makes the call throw.
				Process.Start(PathObj(PathNames.pathErrorLogs).CurrentPath)
			Case Item Is tb_WhatsNew
				Dim NewFeatures As New NewVersionWelcome
				NewFeatures.Owner = Me
				' The form is shown modeless and owned by this form, so it stays above the main
				' window and closes with it. It is shown only when FeaturesLoaded is True.
				If NewFeatures.FeaturesLoaded Then NewFeatures.Show()
			Case Item Is tb_Help_Waterhammer_Assistant
				MNU_HelpWaterhammerAssistant()
			Case Item Is mOfflineHelpToggle
				MNU_Help_UseOfflineHelp()
			Case Item Is tb_Help_Examples_English
				' Help guides come in English and SI pairs that differ only in the unitsystemEnum
				' value passed.
				MNU_HelpShowWalkThru(unitsystemEnum.unitsystemEnglish)
			Case Item Is tb_Help_Examples_SI
				MNU_HelpShowWalkThru(unitsystemEnum.unitsystemSI)
			Case Item Is tb_Help_UserGuides_Standard_English
				MNU_HelpUserGuide(unitsystemEnum.unitsystemEnglish)
			Case Item Is tb_Help_UserGuides_Standard_SI
				MNU_HelpUserGuide(unitsystemEnum.unitsystemSI)
			Case Item Is tb_Help_UserGuides_Quick_Start_English
				MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemEnglish)
			Case Item Is tb_Help_UserGuides_Quick_Start_SI
				MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemSI)
			Case Item Is tb_Help_UserGuides_Modules_English
				MNU_HelpModuleGuide(unitsystemEnum.unitsystemEnglish)
			Case Item Is tb_Help_UserGuides_Modules_SI
				MNU_HelpModuleGuide(unitsystemEnum.unitsystemSI)
			Case Item Is tb_Help_UserGuides_SlurryModules_English
				MNU_HelpSlurryModuleGuide(unitsystemEnum.unitsystemEnglish)
			Case Item Is tb_Help_UserGuides_SlurryModules_SI
				MNU_HelpSlurryModuleGuide(unitsystemEnum.unitsystemSI)
#End Region

#Region "Developer"
			Case Item Is TB_DEVELOPER_PRINTINDEXES
				' Developer items map one to one to MNU_Dev routines.
				MNU_DevIndex()
			Case Item Is TB_DEVELOPER_PRINTLEGS
				MNU_DevLegs()
			Case Item Is TB_DEVELOPER_PRINTLEGTYPES
				MNU_DevLegType()
			Case Item Is TB_DEVELOPER_EXEMODE
				MNU_Dev_EXEMode()
			Case Item Is TB_DEVELOPER_SOLVERERRORTRAPPING
				MNU_DevErrorTrapping()
			Case Item Is TB_DEVELOPER_OPT_DOTPRINT
				MNU_DevDOTPrint()
			Case Item Is TB_DEVELOPER_OPT_OPENDOTFILE
				MNU_DevOpenDOTFile()
			Case Item Is TB_DEVELOPER_OPT_DEBUGALL
				MNU_DevOptDebug()
			Case Item Is TB_DEVELOPER_OPT_DEBUGLINKBASIS
				MNU_DevOptDebugLinkBasis()
			Case Item Is TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR
				MNU_DevDefaultToolbar()
			Case Item Is TB_DEVELOPER_ENABLE_ALL_TB
				MNU_DevEnableToolbars()
			Case Item Is TB_DEVELOPER_CHANGETEETOBRANCH
				MNU_Dev_TeeBranch()
			Case Item Is TB_DEVELOPER_CHANGEALLTEESTOBRANCHES
				MNU_Dev_TeeBranchAll()
			Case Item Is TB_DEVELOPER_CLEAR_ARCHIVE
				MNU_DevClearArchive()
			Case Item Is TB_DEVELOPER_HIDEDEVELOPERMENU
				MNU_DevHideMenu()
#End Region

			Case Else
				' Items with their own Handles clause, and items no code stands behind.
		End Select
	End Sub

	''' <summary>The diagram that zoom commands act on: the visual report while it is active, else the workspace.</summary>
	Private Function CommandClickDiagram() As AFTDiagram
		' Only the visual report window sends zoom to DiagramVR. Any other active window, model
		' data or output included, falls back to the workspace diagram. For example,
		' tb_View_ZoomIn while the output window is active zooms the workspace.
		If PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then Return FORMVisual.DiagramVR
		Return FORMWorkspace.DiagramWS
	End Function

	''' <summary>
	''' Uses the same window rule as CommandClickDiagram: the visual report's magnifier while it is
	''' active, else the workspace's.
	''' </summary>
	Private Sub CommandClickMagnifierZoom(ByVal ZoomLevel As AFTView_Magnifier_Form.MagnifierZoomEnum)
		If PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
			FORMVisual.MagnifierZoom(ZoomLevel)
		Else
			FORMWorkspace.MagnifierZoom(ZoomLevel)
		End If
	End Sub

	''' <summary>
	''' Eye size follows the same rule, so magnifier zoom and size always go to the same window for
	''' a given active window.
	''' </summary>
	Private Sub CommandClickMagnifierSize(ByVal SizeLevel As AFTView_Magnifier_Form.MagnifierSizeEnum)
		If PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
			FORMVisual.MagnifierSize(SizeLevel)
		Else
			FORMWorkspace.MagnifierSize(SizeLevel)
		End If
	End Sub

	''' <summary>Opens the scenario comparison tool in the given mode for the current scenario.</summary>
	Private Sub CommandClickCompareScenarios(ByVal Mode As ScenarioCompareSelect_UC.ScenarioCompareMode)
		' A new comparison form is made on each call. SetupSelectionFor runs before ShowDialog so
		' that the chosen mode is in place when the dialog opens. Dispose is called afterwards
		' because Windows Forms does not dispose a form shown with ShowDialog when it closes.
		Dim CompareForm As New ScenarioCompare_Form
		CompareForm.AncestralDataSelect.SetupSelectionFor(Mode)
		CompareForm.ShowDialog(Me)
		CompareForm.Dispose()
	End Sub

End Class
