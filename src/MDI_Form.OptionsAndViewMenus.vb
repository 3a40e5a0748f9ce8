' Handles the main form's Optimization, Options, Arrange, View and Window menu commands: opening
' dialogs, switching toolbar states and walking the 1-based pipe and junction arrays or the
' current selection. The link-coloring and design-requirement coloring handlers keep the last
' colored value in previousGroupColored and previousDRColored, so clicking the same item twice
' turns coloring off. Settings changed in memory, such as highlighting and output language, are
' then written to the INI file before the interface is refreshed. The extended model check runs a
' fixed sequence of cleanup steps, then re-checks whether the model is defined and marks any
' results as out of date.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Brings the menu set in line with the active primary window when the menu opens, and raises
	''' the drawing tools on the workspace window; MNU_Options, MNU_View and MNU_Window run the same
	''' two steps.
	''' </summary>
	Friend Sub MNU_Optimization()

		' The doubled parentheses turn the argument into an expression, so ChangeMenus gets a copy
		' and cannot change PrimaryWindowActive even if its parameter is ByRef.
		If MenuIndex <> PrimaryWindowActive Then ChangeMenus((PrimaryWindowActive))
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()

	End Sub

	''' <summary>
	''' UserData on the clicked item selects the action: 0 clears all coloring, -1 colors with group
	''' -1, and any other value colors that group unless it is the group already colored. Example:
	''' with previousGroupColored = 3, clicking item 3 clears the colors and records 0, and clicking
	''' item 3 again colors group 3 and records 3.
	''' </summary>
	Friend Sub MNU_OptimizationColorLinks(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

		' Option Strict Off lets e.Item be assigned to AFTBarButtonItem without a cast; an item of
		' any other type raises InvalidCastException here.
		Dim MenuItemr As AFTBarButtonItem = e.Item


		' Every button in the dropdown is raised first, so no earlier pick stays shown as down.
		For Each BBI As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_Optimization_ColorLinks.CommandLinks
			Dim BB As DevExpress.XtraBars.BarButtonItem = BBI.Item
			BB.Down = False
		Next

		Dim GroupIndex As Integer = 0
		' Any existing coloring is cleared with group 0 before new coloring is applied, so at most
		' one group is colored at a time.
		ShowLinkPipesInColor(GroupIndex, False)

		If MenuItemr.UserData = 0 Then 'make all black
			FORMMenus.tb_Optimization_ColorLinks.Pressed = False
		ElseIf MenuItemr.UserData = -1 Then

			' A second -1 click in a row flips the toolbar button's pressed state; coming from any
			' other group, it is always pressed.
			If previousGroupColored = -1 Then
				FORMMenus.tb_Optimization_ColorLinks.Pressed = Not FORMMenus.tb_Optimization_ColorLinks.Pressed
			Else
				FORMMenus.tb_Optimization_ColorLinks.Pressed = True
			End If
			If MenuItemr.UserData = -1 Then 'user data is a indicator if option is checked, if less than zero, own index number
				GroupIndex = -1
				ShowLinkPipesInColor(GroupIndex, True)
			Else
				GroupIndex = 0
				ShowLinkPipesInColor(GroupIndex, True)
			End If

		Else

			' Picking the group already colored leaves GroupIndex at 0, so the clear done above
			' stays in effect and 0 is recorded.
			If MenuItemr.UserData = previousGroupColored Then
				FORMMenus.tb_Optimization_ColorLinks.Pressed = False
			Else
				FORMMenus.tb_Optimization_ColorLinks.Pressed = True
				With MenuItemr
					GroupIndex = .UserData
					ShowLinkPipesInColor(GroupIndex, True)
					' Whatever GroupIndex holds after the coloring call is stored back on the
					' item's UserData.
					.UserData = GroupIndex
				End With
			End If

		End If

		FORMMenus.tb_Optimization_ColorLinks.Checked = MenuItemr.Checked

		' The group now colored is recorded so the next click can tell whether the same group was
		' chosen again. A clear or an off toggle records 0, so the next pick of any group colors
		' again.
		previousGroupColored = GroupIndex
	End Sub
	''' <summary>
	''' Uses the same click rules as link coloring, applied to design requirements. Example: with
	''' previousDRColored = 2, clicking item 2 clears the colors and records 0, and clicking item 5
	''' colors requirement 5 and records 5.
	''' </summary>
	Friend Sub MNU_ViewColorDR(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

		Dim MenuItemr As AFTBarButtonItem = e.Item

		For Each BBI As DevExpress.XtraBars.BarItemLink In FORMMenus.tb_View_ColorDRs.CommandLinks
			Dim BB As DevExpress.XtraBars.BarButtonItem = BBI.Item
			BB.Down = False
		Next


		If (MenuItemr.UserData = 0) Then
			FORMMenus.tb_View_ColorDRs.Pressed = False
			ShowPipeDesignReqsInColor(0, True, True)
			previousDRColored = 0
		Else
			If (MenuItemr.UserData = previousDRColored) Then
				FORMMenus.tb_View_ColorDRs.Pressed = False
				ShowPipeDesignReqsInColor(0, True, True)
				previousDRColored = 0
			Else
				FORMMenus.tb_View_ColorDRs.Pressed = True
				ShowPipeDesignReqsInColor(MenuItemr.UserData, False, True)
				previousDRColored = MenuItemr.UserData
			End If
		End If

		' The group button and the clicked item both take their Checked state from Pressed, so the
		' check marks match the coloring shown.
		FORMMenus.tb_View_ColorDRs.Checked = FORMMenus.tb_View_ColorDRs.Pressed
		MenuItemr.Checked = FORMMenus.tb_View_ColorDRs.Pressed

	End Sub

	''' <summary>
	''' Opens the cost summary modally, owned by the main MDI form.
	''' </summary>
	Friend Sub MNU_OptimizationLinking()

		Dim CostSummaryForm As CostSummary_Form
		Dim Response As System.Windows.Forms.DialogResult

		CostSummaryForm = New CostSummary_Form
		Response = CostSummaryForm.ShowDialog(FORMMDI)

	End Sub

	Friend Sub MNU_DevOptTransferPipe()

		Dim PI As Integer

		' Pipe indexes start at 1, so this loop visits every pipe up to MaxPipeIndex, and an empty
		' model skips the loop.
		For PI = 1 To MaxPipeIndex
			Call PipeObj(PI).SetPipeSizeToOptimum(False)
		Next PI

	End Sub

	Friend Sub MNU_OptimizationOpenSizingPanel()

		' Each call creates a new non-modal panel and replaces the reference held in
		' FORMSizingPanel.
		FORMSizingPanel = New SizingConfigPanel_Form
		FORMSizingPanel.Show()

	End Sub


	Friend Sub MNU_Options()

		If MenuIndex <> PrimaryWindowActive Then ChangeMenus((PrimaryWindowActive))
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()

	End Sub
	''' <summary>
	''' Each tee-branch junction is destroyed and then recreated at the same index i, one at a time.
	''' </summary>
	Friend Sub MNU_Dev_TeeBranchAll()

		'converts all tee branches into tee branches one at a time

		Dim i, ii, NewImageIndex As Integer

		Cursor.Current = Cursors.WaitCursor

		For i = 1 To MaxJctIndex

			If JctObj(i).JctType = JunctionType.TEE_BRANCH Then

				' The same ii variable is passed to both calls, so whatever DestroyJctObject
				' leaves in it is handed to CreateJctObject.
				DestroyJctObject(i, True, ii, True)

				CreateJctObject("", i, 1, True, ii)
				NewImageIndex = JctObj(i).ImageIndex

			End If

		Next i

		' The extended model check runs after all junctions are rebuilt, reconnecting pipes and
		' re-checking definition, and shows its completion message.
		Call MNU_ViewExtended(True)

		Cursor.Current = Cursors.Default

	End Sub
	''' <summary>
	''' Has no body, so this menu command does nothing.
	''' </summary>
	Friend Sub MNU_OptionsCustomizeGraph()

	End Sub

	Friend Sub MNU_OptionsGeneral()

		Dim PrefForm As New UserOptions_Form
		PrefForm.ShowDialog(Me)

	End Sub
	''' <summary>
	''' Each call inverts Highlight, so two calls restore it. Callers pass False to change only the
	''' in-memory state and the toolbar without writing the INI file.
	''' </summary>
	Friend Sub MNU_OptionsHighlight(Optional UpdateGeneralPref As Boolean = True)

		'   Update highlighting state
		ParameterData.Highlight = Not ParameterData.Highlight
		FORMMenus.tb_Options_Highlight.Pressed = ParameterData.Highlight

		'Update General Preferences
		If UpdateGeneralPref = True Then
			GeneralPref.HighlightRequired = CBool(ParameterData.Highlight)
			Call Write_INI_Highlight()
		End If

	End Sub

	''' <summary>
	''' Values above 7 are stored as 99: Index 9 gives 99, Index 3 stays 3. The language is written
	''' to the INI file before the interface is updated and the notice is shown.
	''' </summary>
	Friend Sub MNU_OptionsOutLanguage(ByRef Index As Integer)

		LanguageObj.OutputLanguage = Index
		If LanguageObj.OutputLanguage > 7 Then LanguageObj.OutputLanguage = 99
		Write_INI_Language()
		LanguageObj.UpdateLanguage(True, True)
		LanguageObj.GiveUpdateMessage()
	End Sub

	Friend Sub MNU_OptionsToolbars()

	End Sub

	''' <summary>
	''' Unchecking the toolbar button turns snapping off. Checking it may ask whether to snap
	''' existing objects, turns snapping on, offers to show the grid and makes sure the grid size is
	''' not 0 before any objects are snapped.
	''' </summary>
	Friend Sub MNU_ArrangeSnapTo()

		Dim DoAllGrid As Boolean
		Dim Response As System.Windows.Forms.DialogResult
		Dim DefMsg As String

		If FORMMenus.tb_Arrange_SnaptoGrid.Checked = False Then
			Call SetSnapToState(SnapToEnum.OFF)
		Else
			DoAllGrid = False

			' An empty model has nothing to snap, so the Yes/No/Cancel question is skipped; Cancel
			' returns before snapping is turned on.
			If MaxJctIndex + MaxPipeIndex > 0 Then
				DefMsg = "Snap all current pipes and junctions to the grid?"
				Select Case Common_Mod.ShowMessage(DefMsg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1)
					Case DialogResult.Yes
						DoAllGrid = True
					Case DialogResult.No
						DoAllGrid = False
					Case DialogResult.Cancel
						Exit Sub
				End Select
			End If

			Call SetSnapToState(SnapToEnum.ON)

			If FORMMenus.tb_Arrange_ShowGrid.Checked = False Then
				DefMsg = "Do you want the grid to be visible?"
				Response = Common_Mod.ShowMessage(DefMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1)
				If Response = DialogResult.Yes Then Call MNU_ArrangeShowGrid()
			End If

			' A grid size index of 0 is replaced with 2 before SnapAllPipeAndJunctions runs, so
			' objects are snapped on a grid that has a size set.
			If WorkspacePref.GridSizeIndex = 0 Then
				WorkspacePref.GridSizeIndex = 2
			End If


			If DoAllGrid Then
				Call SnapAllPipeAndJunctions(True, False, True, True)
			End If

		End If

	End Sub

	Friend Sub MNU_View()

		If MenuIndex <> PrimaryWindowActive Then ChangeMenus((PrimaryWindowActive))
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()

	End Sub

	Friend Sub MNU_ViewCalculator()

	End Sub

	Friend Sub MNU_ViewDeleteAllBookmarks()

		Dim Response As System.Windows.Forms.DialogResult
		Dim DefMsg As String

		DefMsg = "Delete all bookmarks?"
		Response = Common_Mod.ShowMessage(DefMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1)
		' Bookmarks are cleared only on Yes; No leaves them unchanged.
		If Response = DialogResult.Yes Then Bookmarks.ClearAllBookmarks()


	End Sub
	''' <summary>
	''' Removes bookmarks for the selected junctions and then the selected pipes, keyed by each
	''' object's Number rather than its array index.
	''' </summary>
	Friend Sub MNU_ViewDeleteBookmark()

		Dim I, J As Integer

		' In EXE_Mode a failed removal is skipped and the loops go on with the next object.
		If EXE_Mode Then On Error Resume Next

		For J = 1 To SelectedObjs.NumSelectedJcts
			I = SelectedObjs.GetSelectedJct(J)
			Bookmarks.RemoveBookmark(JctObj(I).Number, BookmarkType.JUNCTION)
		Next J

		For J = 1 To SelectedObjs.NumSelectedPipes
			I = SelectedObjs.GetSelectedPipe(J)
			Bookmarks.RemoveBookmark(PipeObj(I).Number, BookmarkType.PIPELINE)
		Next J

	End Sub


	Friend Sub MNU_ViewDisplay()

	End Sub

	''' <summary>
	''' The order matters: zero-length pipes, labels and connections are fixed and deleted tags,
	''' unused tags and deleted group members are cleared before references are reset, connections
	''' are checked again, definition is re-checked and the model is marked changed and unsolved.
	''' </summary>
	Friend Sub MNU_ViewExtended(Optional ByRef ShowMessages As Boolean = True)

		Dim NewDefStatus As Boolean

		' Returns without changing anything while another run is being cancelled or reset.
		If UserCancelCheck(False, False) Then 'Check if we are cancel/reseting another run, exit if we are
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor

		'Extend Model Check
		RemoveZeroPipeLineLength()
		CheckOutOfBoundsWSLabels() 'Fix labels whose arrows stick out of WKSheet

		AutoConnectAll(False, False) 'Autoconnect/disconnect pipe connections

		JctTagRegister.CleanUpDeletedTags(False) 'delete all deleted tags so we check only un-deleted tags for duplicates
		PipeTagRegister.CleanUpDeletedTags(False) 'delete all deleted tags so we check only un-deleted tags for duplicates

		GSCManager.ClearAllUnusedTags() ' Removes unused tags from data objects

		WkspGroups.ClearDeletedObjs()

		Call SetRawDataReferences(0) 'Updates all object references to the primary data
		' Connections are checked again after the references are reset by SetRawDataReferences.
		AutoConnectAll(False, False) 'Autoconnect/disconnect pipe connections

		SetModelDefinedStatus(0, True)
		NewDefStatus = CheckAllDefined(True) 'Check that model is defined
		' Undo is set to none, so no undo is offered for the changes made by the check.
		FORMWorkspace.UndoFlag = editEnum.EditNone

		ModelChangeEffect(0, False, False) 'Flag model as changed and delete results
		SetModelStatus(False, False, True) 'Flag as not solved

		Cursor.Current = Cursors.Default

		If ShowMessages Then
			Common_Mod.ShowMessage("Extended Model Check Completed.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End If

	End Sub
	''' <summary>
	''' Sets a wait cursor, runs the search, then sets undo to none.
	''' </summary>
	Friend Sub MNU_ViewFind()

		Cursor.Current = Cursors.WaitCursor
		Call FindObject()
		FORMWorkspace.UndoFlag = editEnum.EditNone

	End Sub


	''' <summary>
	''' Sums flow over the selected open flow junctions in lbm/s and converts the total to the
	''' preferred units. Volume flows are turned into mass with the system density in lbm/ft3.
	''' Example: assigned inflows of 2 lbm/s and 1 ft3/s at 62.4 lbm/ft3, plus an assigned outflow
	''' of 0.4 lbm/s, sum to 2 + 62.4 − 0.4 = 64 lbm/s.
	''' </summary>
	Friend Sub MNU_ViewFlowTotal()

		Dim BoundProp As Branch
		Dim TotalFlow As Single
		Dim SourceCount, JI As Integer
		Dim I As Integer
		Dim MsgStr As String
		Dim ConvertDen As Single
		Dim IncludesVolume As Integer


		' In EXE_Mode a failing junction or conversion is skipped and summing goes on.
		If EXE_Mode Then On Error Resume Next

		SourceCount = 0

		If UnitsExist(SystemData.DensityUnits) Then
			ConvertDen = SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits)
		End If

		TotalFlow = 0
		IncludesVolume = 0

		For JI = 1 To SelectedObjs.NumSelectedJcts
			I = SelectedObjs.GetSelectedJct(JI)

			' Junctions with JctClosedBy set are left out. Boundary flows are always added, so any
			' sign they carry comes from the value itself.
			If (JctObj(I).JctType = JunctionType.BOUNDARY) And String.IsNullOrEmpty(JctObj(I).JctClosedBy) Then

				BoundProp = JctObj(I).JBranch

				If (BoundProp.BoundaryFlow <> 0) And (UnitsExist(BoundProp.BoundaryFlowUnits)) Then
					SourceCount = SourceCount + 1
					If BoundProp.BoundaryFlowType = FlowSpecEnum.MASS_FLOW Then
						TotalFlow = TotalFlow + BoundProp.BoundaryFlow * Convert_To_lbm_s(BoundProp.BoundaryFlowUnits)
					Else
						If BoundProp.BoundaryFlow <> 0 Then IncludesVolume = True
						TotalFlow = TotalFlow + BoundProp.BoundaryFlow * ConvertDen * Convert_To_CFS(BoundProp.BoundaryFlowUnits)
					End If
				End If
			ElseIf (JctObj(I).JctType = JunctionType.ASSIGNED_FLOW) And String.IsNullOrEmpty(JctObj(I).JctClosedBy) Then
				Dim FlowProp As AssignedFlow = JctObj(I).JFlowKnown
				If UnitsExist(FlowProp.FlowUnits) Then
					SourceCount = SourceCount + 1
					If FlowProp.FlowType = 1 Then 'mass flow
						' For assigned flows, Position 0 adds the flow and any other value
						' subtracts it.
						If FlowProp.Position = 0 Then 'inflow
							TotalFlow = TotalFlow + FlowProp.Flow * Convert_To_lbm_s(FlowProp.FlowUnits)
						Else
							TotalFlow = TotalFlow - FlowProp.Flow * Convert_To_lbm_s(FlowProp.FlowUnits)
						End If
					Else 'volume flow
						IncludesVolume = True
						If FlowProp.Position = 0 Then 'inflow
							TotalFlow = TotalFlow + FlowProp.Flow * ConvertDen * Convert_To_CFS(FlowProp.FlowUnits)
						Else
							TotalFlow = TotalFlow - FlowProp.Flow * ConvertDen * Convert_To_CFS(FlowProp.FlowUnits)
						End If
					End If
				End If
			End If

		Next JI

		' SourceCount counts only junctions with usable units, and a boundary junction also needs
		' a nonzero flow, so a selection without these gets the explanation message instead.
		If SourceCount > 0 Then

			'   Convert to preferred units
			If ParameterData.FlowType = FlowSpecEnum.VOLUME_FLOW Then
				' Dividing by the density turns mass back into volume: 64 lbm/s at 62.4 lbm/ft3 is
				' about 1.026 ft3/s, which is then converted to preferred volume unit 4.
				TotalFlow = (TotalFlow / ConvertDen) * Convert_From_CFS(ParameterData.PreferredUnits(4))
			Else
				TotalFlow = TotalFlow * Convert_from_lbm_s(ParameterData.PreferredUnits(5))
			End If

			' Chooses the singular or plural wording from the count.
			If SourceCount > 1 Then
				MsgStr = "Total inflow for " + ToSTR(SourceCount) + " currently selected flow junctions is:" & vbCrLf & vbCrLf
			Else
				MsgStr = "Total inflow for " + ToSTR(SourceCount) + " currently selected flow junction is:" & vbCrLf & vbCrLf
			End If

			MsgStr = MsgStr + ToSTR(TotalFlow) + " " + GetPreferredFlowUnits(ParameterData.FlowType)

			' The warning appears only when volume input was summed, variable properties are
			' enabled and ConstantDensity is TriState.True (-1).
			If (IncludesVolume = True) And (SystemData.VariableProperties >= varPrpsEnum.ONE_VAR_ENABLED) And (SystemData.ConstantDensity = TriState.True) Then
				MsgStr = MsgStr & vbCrLf & vbCrLf & "WARNING! This model assumes variable fluid density exists. Some of the selected flow junctions have volumetric flow rate input. The total flow shown above may be in error."
			End If

		Else
			MsgStr = "No flow junctions are currently selected. A flow junction is either an Assigned Flow or a Branch with a flow source or sink specified."
		End If

		Common_Mod.ShowMessage(MsgStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)


	End Sub

	Friend Sub MNU_ViewLast()

		'Changes workspace view to last view
		Call FORMWorkspace.RestoreLastWorkspaceView()

	End Sub

	Friend Sub MNU_ViewIntegrationQuery()

	End Sub


	''' <summary>
	''' Returns at once when there is no last scenario. Otherwise the current scenario is updated
	''' before the other one is loaded, and the scenario tree is reloaded to match.
	''' </summary>
	Friend Sub MNU_ViewLastScenario()

		If ScenarioMgr.LastScenarioExists = False Then Exit Sub

		Dim TempString As String

		ScenarioMgr.UpdateCurrentScenario(True, True, False)

		ScenarioMgr.LoadNewScenario(TempString, True, False, False)

		FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(True)

	End Sub

	''' <summary>
	''' The input form is refilled and rearranged only when the dialog was not cancelled.
	''' </summary>
	Friend Sub MNU_ViewModelData()

		'   Show Modal Model Data Dialog
		Dim ModelDataForm As New ModelDataControl_Form

		ModelDataForm.ShowDialog()

		If ModelDataForm.Cancelled = False Then
			FormInputFillData()
			ArrangeFormInput()
			ModelDataForm.Close()
		End If

	End Sub

	''' <summary>
	''' Moves forward one bookmark; MNU_ViewPreviousBookmark passes -1 to move back.
	''' </summary>
	Friend Sub MNU_ViewNextBookmark()

		Bookmarks.CycleBookmark(1)

	End Sub


	''' <summary>
	''' Two guards come first: an XTS transient run whose output comes from the archive, and
	''' automated sizing with level 4 (continuous). After that the name is asked for, and a name
	''' that is empty after trimming creates nothing.
	''' </summary>
	Friend Sub MNU_ViewOptScenario()

		'Create new Optimized Scenario
		'Deletes all jcts/branches/loops not included and modifies any configured values

		Dim OptScenName As String
		Dim txtbox As General_Textbox_Form
		Dim sb As New System.Text.StringBuilder()

		'If the analysis type is a transient simulation and we have an XTS simulation archive stored...
		If XTSEnabled = True And AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And OutputDataFromArchive = True Then

			sb.AppendLine("Cannot create disconnected scenario. When running XTS simulation, a disconnected scenario can only be created after the XTS run. If you unload/reload the scenario you cannot make a disconnected scenario.")
			sb.AppendLine()
			sb.AppendLine("It is recommended that you rerun the XTS simulation and then create the disconnected scenario.")
			Common_Mod.ShowMessage(sb.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

			Exit Sub

		End If

		' Text is added to sb only on paths that exit, so sb is still empty when the success text
		' is built.
		If IsAutomatedSizingUsedAny() = True Then
			If Optimization_Mod.OptimizationData.OptimizeLevel = 4 Then 'Continuous
				sb.AppendLine("Cannot create disconnected scenario. Disconnected scenarios cannot be generated while the Sizing Level is Continuous. Please select 'Discrete Sizing' on the Sizing Method Panel to generate a disconnected scenario.")
				Common_Mod.ShowMessage(sb.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
				Exit Sub
			End If
		End If


		txtbox = New General_Textbox_Form
		With txtbox
			.Text = "Create Disconnected Scenario"
			.LBL_Header.Text = "Disconnected Scenario &Name:"
			' The default name is fully selected, so typing replaces it.
			With .TXT_Name
				.Text = "Disconnected Scenario"
				.SelectionStart = 0
				.SelectionLength = .Text.Length
			End With
		End With

		txtbox.ShowDialog(Me)


		If txtbox.DialogResult = System.Windows.Forms.DialogResult.OK Then
			OptScenName = txtbox.TXT_Name.Text.Trim
			If EmptyString(OptScenName) Then
				Common_Mod.ShowMessage("Not a valid name. Disconnected scenario was not created.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
				Exit Sub

			End If
		Else
			'User canceled the dialog - so abort!
			Exit Sub
		End If


		Cursor.Current = Cursors.WaitCursor

		'Creates optimized scenario
		ScenarioMgr.MakeDisconnectedScenario(OptScenName, False, True, False)


		' The scenario tree is reloaded to list the new scenario, while the original scenario
		' stays active.
		FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(False)

		Cursor.Current = Cursors.Default

		sb.AppendLine("The disconnected scenario was created successfully.")
		sb.AppendLine()
		sb.AppendLine("NOTE: The active scenario is still the original scenario. Use the Scenario Manager to change to the newly created disconnected scenario.")

		Common_Mod.ShowMessage(sb.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)


	End Sub

	Friend Sub MNU_ViewPreviousBookmark()

		Bookmarks.CycleBookmark(-1)

	End Sub

	''' <summary>
	''' Shows the same print format dialog as the output command, then also sets undo to none and
	''' refreshes the edit menus.
	''' </summary>
	Friend Sub MNU_ViewPrintContentInput()

		Dim PrintContentForm As New PrintFormat_Form
		PrintContentForm.SetUpFormBeforeLoad()
		PrintContentForm.ShowDialog(Me)
		FORMWorkspace.UndoFlag = editEnum.EditNone
		UpdateEditMenus()

	End Sub

	Friend Sub MNU_ViewPrintContentOutput()

		Dim PrintContentForm As New PrintFormat_Form
		PrintContentForm.SetUpFormBeforeLoad()
		PrintContentForm.ShowDialog(Me)

	End Sub

	Friend Sub MNU_ViewScenarioManager()

		' In EXE_Mode errors while opening the dialog are skipped. The wait cursor is set before
		' the modal dialog opens.
		If EXE_Mode Then On Error Resume Next

		Cursor.Current = Cursors.WaitCursor
		Dim scenDialog As New ScenarioMgr_Form()
		scenDialog.ShowDialog()

	End Sub

	''' <summary>
	''' Adds bookmarks for the selected junctions and then the selected pipes, keyed by object
	''' Number; in EXE_Mode a failed add is skipped.
	''' </summary>
	Friend Sub MNU_ViewSetBookmark()

		Dim I, J As Integer

		If EXE_Mode Then On Error Resume Next

		For J = 1 To SelectedObjs.NumSelectedJcts
			I = SelectedObjs.GetSelectedJct(J)
			Bookmarks.AddBookmark(JctObj(I).Number, BookmarkType.JUNCTION)
		Next J

		For J = 1 To SelectedObjs.NumSelectedPipes
			I = SelectedObjs.GetSelectedPipe(J)
			Bookmarks.AddBookmark(PipeObj(I).Number, BookmarkType.PIPELINE)
		Next J


	End Sub


	''' <summary>
	''' State is passed as the second argument to ShowObjStatus, which turns the marking on or off.
	''' </summary>
	Friend Sub MNU_ViewShowDefine(ByVal State As Boolean)
		''Shows what needs to be defined

		ShowObjStatus(True, State, False)
	End Sub

	Friend Sub MNU_ViewSize()

	End Sub

	''' <summary>
	''' Shows the Visual Report control window, whose Show draws on the Visual Report window; that
	''' window is then shown and made the active primary window. Prompt is False for the opening
	''' that comes with switching to the Visual Report window (WindowPrimary): a model with no pipes
	''' or junctions then opens nothing silently, where the command tells the user.
	''' </summary>
	Friend Sub MNU_ViewVisualReport(Optional ByVal Prompt As Boolean = True)
		If MaxPipeIndex + MaxJctIndex = 0 Then
			If Prompt Then ShowMessage("There are no pipes or junctions for a Visual Report.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			Exit Sub
		End If
		Dim VRControl As New VisualReportControl_Form
		VRControl.ShowDialog(Me)
		' The dock panel is shown after the dialog closes, whatever the dialog result was.
		DockLayer.DockPanel5.Visible = True
		' The Visual Report window is made active only if it is not the active window already.
		If PrimaryWindowActive <> PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then SetActiveForm(FORMVisual)
	End Sub

	Friend Sub MNU_CreateForceSet()

		CreateForceSet()

	End Sub


	Friend Sub MNU_Window()

		If MenuIndex <> PrimaryWindowActive Then ChangeMenus((PrimaryWindowActive))
		If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()

	End Sub

	Friend Sub MNU_Launch_SteamCalc()
		'This sub launches the steamcalc program which is an independent windows application written in C++
		'PWA does not start the process, the steamcalc program does any needed communication with IPC
		Dim sCommandString As String

		' The path is quoted so the command still parses when the application folder contains
		' spaces; the current process id is passed last so the launched program can find this one.
		sCommandString = """" & My.Application.Info.DirectoryPath & "\" & "SteamCalc.exe" & """" & " " & "LAUNCH_KEY_PLACEHOLDER" & " " & "SteamCalc" & " " & System.Diagnostics.Process.GetCurrentProcess.Id.ToString
		Try
			' Shell raises an exception when the file is missing, which the Catch below turns into
			' a message instead of a crash.
			Shell(sCommandString, AppWinStyle.NormalFocus)
		Catch ex As Exception
			Common_Mod.ShowMessage("Cannot find the SteamCalc.exe file. Please ensure it is in the same file folder as the main application.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End Try
	End Sub

	Friend Sub MNU_Launch_Chempak()
		'This sub launches the chempak program which is an independent windows application written in C++
		'PWA does not start the process, the chempak program does any needed communication with IPC
		Dim sCommandString As String, LauncherNeeded As Boolean

		' The second = is a comparison, so LauncherNeeded is True only when ChempakStatus is
		' LAUNCHER.
		LauncherNeeded = ChempakStatus = AvailabilityEnum.LAUNCHER
		' LauncherNeeded is joined to the command as the text True or False, after the same
		' arguments that MNU_Launch_SteamCalc sends.
		sCommandString = """" & My.Application.Info.DirectoryPath & "\" & "ChempakViewer.exe" & """" & " " & "LAUNCH_KEY_PLACEHOLDER" & " " & "Chempak" & " " & Process.GetCurrentProcess.Id.ToString & " " & LauncherNeeded
		Try
			Shell(sCommandString, AppWinStyle.NormalFocus)
		Catch ex As Exception
			Common_Mod.ShowMessage("Cannot find the ChempakViewer.exe file. Please ensure it is in the same file folder as the main application.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End Try
	End Sub

End Class
