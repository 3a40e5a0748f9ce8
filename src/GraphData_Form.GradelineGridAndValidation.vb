' Builds the group-based gradeline grid, checks the settings on whichever graph tab is selected,
' and reloads the form from its stored parameter string. SetupGradelineGrid takes each general
' workspace group that has pipes and asks FindFlowPath to put its pipes in path order. Each group
' that forms a path gets a grid row and a matching flow path on FORMGraph.GraphGrTransObj, so grid
' row N below the header lines up with flow path N. ValidateMe checks only the selected tab and
' marks every failing control through ErrorProvider1SetError before returning. ReLoad restores
' saved parameters through GraphParamsLoad and then sets which scenario panels show.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports C1.Win.C1FlexGrid.Classic
Imports ParametricDataDotNetStandard

Partial Friend Class GraphData_Form

	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Rebuilds the grid and the flow path list from nothing on each call, so rows never pile up
	''' across calls.
	''' </summary>
	Private Sub SetupGradelineGrid(Optional ByRef AllTransientDataRequired As Boolean = False)
		Dim I As Integer
		Dim J As Integer
		Dim K As Integer
		Dim pipeTags As New List(Of Integer)()
		Dim pathPipeTags As New List(Of Integer)()
		Dim pathJctTags As New List(Of Integer)()
		Dim ErrorMsg As String

		With GRD_GradelinePipes
			I = 0
			' Cutting the grid to its header row and clearing the flow paths must happen together;
			' the row-to-path pairing below depends on both starting empty.
			.Rows = 1
			.Cols = 4
			FORMGraph.GraphGrTransObj.ClearGradelineFlowPaths(False)
			.TextMatrix(I, 0) = ""
			' PR#46617
			.TextMatrix(I, 1) = "Pipe Group"
			.TextMatrix(I, 2) = "Start Pipe"
			.TextMatrix(I, 3) = "Common"
			.ColumnCollection(0).AllowEditing = True
			' Only the group name column is read-only; the check box, start pipe and common pipe
			' columns stay editable.
			.ColumnCollection(1).AllowEditing = False
			.ColumnCollection(2).AllowEditing = True
			.ColumnCollection(3).AllowEditing = True
			.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always

			' Group indexes start at 1; only general-type groups with at least one pipe are
			' considered.
			For J = 1 To ComponentData.WkspGroups.NumGroups
				If ComponentData.WkspGroups(J).NumPipes() > 0 And ComponentData.WkspGroups(J).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
					GetPipeTagsListFromGroup(ComponentData.WkspGroups(J), pipeTags)
					'this will fix path pipe selection order
					Try
						' FindFlowPath returns the group's pipes in path order in pathPipeTags and
						' their junctions in pathJctTags. An exception becomes the error message,
						' so a group that cannot form a path is skipped and the loop goes on.
						FindFlowPath(pipeTags, pathPipeTags, pathJctTags, ErrorMsg, False, Nothing, False)
					Catch ex As Exception
						ErrorMsg = ex.Message
					End Try
					' Only groups with a usable path get a row, so rows can be fewer than groups;
					' RowData keeps the group index J for each row.
					If String.IsNullOrEmpty(ErrorMsg) Then
						.Rows = .Rows + 1
						I = .Rows - 1
						' PR#46617
						.TextMatrix(I, 1) = ComponentData.WkspGroups(J).GroupName
						' Every row starts unchecked; ValidateMe later requires at least one
						' checked row when the path type is group-based.
						.Cell(CellPropertySettings.flexcpChecked, I, 0, I, 0) = CellCheckedSettings.flexUnchecked
						.RowData(I) = J
						' AddGradelineFlowPath appends a path, so NumGradelineFlowPaths then
						' indexes the new one used on the lines below.
						FORMGraph.GraphGrTransObj.AddGradelineFlowPath()
						' Copies as many pipe entries from pathPipeTags as the group has pipes,
						' starting at index 1, in path order.
						For K = 1 To pipeTags.Count
							FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).AddPipe(pathPipeTags(K))
						Next K
						' The start column shows the pipe's number and name when the path has a
						' positive PipeIndexFirst; otherwise it shows the raw tag from
						' pathPipeTags(1).
						If FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).PipeIndexFirst > 0 Then .TextMatrix(I, 2) = PipeObj(FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).PipeIndexFirst).NumberAndName(False, 1, True) Else .TextMatrix(I, 2) = pathPipeTags(1)
						' PR#46617
						.TextMatrix(I, 3) = .TextMatrix(I, 2)
						' The common pipe starts out as the first pipe on the path, matching the
						' text just copied into column 3.
						FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).PipeTagCommon = pathPipeTags(1)
						' Reads one more junction than pipes, since a chain of n pipes has n+1 end
						' junctions; for example, 3 pipes read junction entries 1 through 4.
						For K = 1 To pipeTags.Count + 1
							FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).AddJct(pathJctTags(K))
						Next K
						FORMGraph.GraphGrTransObj.GradelineFlowPaths(FORMGraph.GraphGrTransObj.NumGradelineFlowPaths).GroupName = .TextMatrix(I, 1)
						' Start and common cells hold data 1 for groups with more than one pipe
						' and 0 for a single pipe; a 3-pipe group stores 1 in both columns.
						If pipeTags.Count > 1 Then
							.Cell(CellPropertySettings.flexcpData, I, 2, I, 2) = 1
							.Cell(CellPropertySettings.flexcpData, I, 3, I, 3) = 1
						Else
							.Cell(CellPropertySettings.flexcpData, I, 2, I, 2) = 0
							.Cell(CellPropertySettings.flexcpData, I, 3, I, 3) = 0
						End If
					End If
				End If
			Next J

			' Column layout is applied only when at least one flow path was added.
			If FORMGraph.GraphGrTransObj.NumGradelineFlowPaths > 0 Then
				J = 0
				.ColAlignment(J) = AlignmentSettings.flexAlignCenterCenter
				' Picture alignment covers rows 1 to the last row of column 0, where the check
				' boxes are drawn; the header row is left out.
				.Cell(CellPropertySettings.flexcpPictureAlignment, 1, J, .Rows - 1, J) = PictureAlignmentSettings.flexPicAlignCenterCenter
				.FixedAlignment(J) = AlignmentSettings.flexAlignCenterCenter
				.AutoSize(J)
				J = 1 'Pipe Group
				.ColAlignment(J) = AlignmentSettings.flexAlignLeftCenter
				.FixedAlignment(J) = AlignmentSettings.flexAlignCenterCenter
				J = 2 'Flow Path PipeStart
				.ColAlignment(J) = AlignmentSettings.flexAlignLeftCenter
				.FixedAlignment(J) = AlignmentSettings.flexAlignCenterCenter
				J = 3 'Flow Path PipeCommon
				.ColAlignment(J) = AlignmentSettings.flexAlignLeftCenter
				.FixedAlignment(J) = AlignmentSettings.flexAlignCenterCenter

			Else
				' With no usable group path, a gradeline path type of 1 (group-based) is reset to 0
				' (pipe list), so validation never reads from an empty group grid.
				If cmb_GradelinePathType.SelectedIndex = 1 Then
					cmb_GradelinePathType.SelectedIndex = 0
				End If
			End If
		End With

		' Marks the workspace groups as unchanged now that the grid has been rebuilt from them.
		ComponentData.WkspGroups.ClearChangeFlag()
	End Sub

	Sub PageVisibleChanged(ByVal o As Object, ByVal e As System.EventArgs)
		Dim tp As DevExpress.XtraTab.XtraTabPage = o
	End Sub
	''' <summary>
	''' Returns True at once while parameters are loading, so no errors are raised against
	''' half-filled controls; this return comes before SuspendLayout, so layout is never left
	''' suspended. Each tab branch runs all of its checks and only raises VarError, so every failing
	''' control gets its icon in one pass.
	''' </summary>
	Public Function ValidateMe() As Boolean
		Dim CheckMaxMinParam As Boolean
		'called by pipelib
		If LoadingParams Then Return True

		tab_Specs.SuspendLayout()


		Dim DeleteComponent As Boolean
		Dim VarError As Boolean

		' Clears icons from earlier runs, so only the current failures show.
		ErrorProvider1.Clear()


		With ErrorProvider1

			.SetIconAlignment(pnl_Apply, ErrorIconAlignment.TopRight)
			.SetIconPadding(pnl_Apply, 8)

			VarError = False
			' selectVar is True, so each test below holds only for the selected tab; if the
			' selected page matches none of them, no tab check runs.
			Dim selectVar = True

			If selectVar = (tab_Specs.SelectedTabPage Is tab_Gradeline) Then
				Dim PathSelected As Boolean
				' Path type 0 means pipes picked from the check list; any other index reads the
				' checked rows of the group grid.
				If cmb_GradelinePathType.SelectedIndex = 0 Then
					If chklst_GradelinePipes.CheckedItems.Count = 0 Then
						ErrorProvider1SetError(chklst_GradelinePipes, "Pipe selection required")
						VarError = True
					End If
				Else
					PathSelected = False
					For I As Integer = 0 To GRD_GradelinePipes.Rows - 1
						If GRD_GradelinePipes.Cell(CellPropertySettings.flexcpChecked, I, 0) = 1 Then
							PathSelected = True
						End If
					Next I
					If Not PathSelected Then
						ErrorProvider1SetError(GRD_GradelinePipes, "Group selection required")
						VarError = True
					End If
				End If
				' In transient analyses a gradeline needs max, min or an animation; with animation
				' set to None and both boxes clear, two controls are flagged.
				If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
					If OPT_GradelineAnimateNone.Checked = True And chk_GradelineMax.Checked = False And chk_GradelineMin.Checked = False Then
						VarError = True
						ErrorProvider1SetError(OPT_GradelineAnimateNone, "Max, Min or Animation selection required.")
						ErrorProvider1SetError(chk_GradelineMax, "Max, Min or Animation selection required.")
					End If
				End If
				If chklst_GradelineParameters.CheckedItems.Count = 0 Then
					ErrorProvider1SetError(chklst_GradelineParameters, "Parameter required")
					VarError = True
				End If

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_Profile) Then

				' AFTNeedsChecks must be set before the tree's ValidateMe below, because that call
				' reads it.
				If opt_ProfileAnimateNone.Checked = True And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
					tvw_ProfileParameters.AFTNeedsChecks = True
				Else
					tvw_ProfileParameters.AFTNeedsChecks = False
				End If

				' CheckMaxMinParam becomes True only when the parameter tree validates; the
				' animation check further down depends on it.
				If tvw_ProfileParameters.ValidateMe Then CheckMaxMinParam = True Else VarError = True
				If cmb_ProfilePathType.SelectedIndex = 0 Then
					If chklst_ProfilePipes.CheckedItems.Count = 0 Then
						ErrorProvider1SetError(chklst_ProfilePipes, "Pipe selection required")
						VarError = True
					End If
				Else
					Dim PathSelected As Boolean
					PathSelected = False
					For I As Integer = 1 To GRD_ProfilePipes.Rows - 1
						If GRD_ProfilePipes.Cell(CellPropertySettings.flexcpChecked, I, 0) = 1 Then
							PathSelected = True
						End If
					Next I
					If Not PathSelected Then
						ErrorProvider1SetError(GRD_ProfilePipes, "Group Selection required")
						VarError = True
					End If


				End If
				If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
					' When solver animation is checked but that option is hidden, the choice moves
					' to output animation instead of raising an error.
					If Opt_ProfileAnimateSolver.Checked = True And Opt_ProfileAnimateSolver.Visible = False Then
						Opt_ProfileAnimateOutput.Checked = True
					End If

					' With no animation and a parameter tree that failed, the animation controls
					' are flagged as well.
					If opt_ProfileAnimateNone.Checked = True And CheckMaxMinParam = False Then
						VarError = True
						ErrorProvider1SetError(opt_ProfileAnimateNone, "Animation selection required when Max/Min/Steady-State not selected.")
						ErrorProvider1SetError(lbl_ProfileMaxMin, "Animation selection required when Max/Min/Steady-State not selected.")
					End If
				End If
				lbl_TextChanged(lbl_ProfileScenario, Nothing)

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_Solutions) Then
				' Filter index 0 means pipes and any other index means junctions; the label and
				' the error text follow the same choice.
				If cmb_SolutionsComponentsFilter.SelectedIndex = 0 Then
					lbl_SolutionsComponents.Text = "Pipes:"
					If chklst_SolutionsComponents.CheckedItems.Count = 0 Then
						ErrorProvider1SetError(chklst_SolutionsComponents, "Pipe Selection required")
						VarError = True
					End If
				Else
					lbl_SolutionsComponents.Text = "Junctions:"
					If chklst_SolutionsComponents.CheckedItems.Count = 0 Then
						ErrorProvider1SetError(chklst_SolutionsComponents, "Junction selection required")
						VarError = True
					End If

				End If
				If chklst_SolutionsParameters.CheckedItems.Count = 0 Then
					ErrorProvider1SetError(chklst_SolutionsParameters, "Parameter required")
					VarError = True
				End If

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_PvS) Then
				' Indexes 1 and 2 are the multiple pump curve types. An empty check list is first
				' refilled from the pumps checked in the tree, so checks made there count as a
				' selection.
				If cmb_PvSCurveType.SelectedIndex > 0 And cmb_PvSCurveType.SelectedIndex < 3 Then 'multiple pump curves
					If chklst_PvSMultiplePumps.CheckedItems.Count = 0 Then
						For Each Pump As GraphMultiPump In tvw_PVSMultiPump.GetPumps(GraphDataMultiPump_Form.GetPumpsEnum.Checked, False)
							chklst_PvSMultiplePumps.RENVEVIAListSetCheckedItem(Pump.Tag)
						Next

					End If
					If chklst_PvSMultiplePumps.CheckedItems.Count = 0 Then
						ErrorProvider1SetError(chklst_PvSMultiplePumps, "Pump selection required")
						VarError = True
					End If
				Else ' Single or Limit Pump
					If lst_PvSSinglePumps.SelectedItems.Count = 0 Then
						ErrorProvider1SetError(lst_PvSSinglePumps, "Pump selection required")
						VarError = True
					End If
				End If

				' The multi-pump tree is validated whatever the curve type is; a False result
				' fails the tab.
				DeleteComponent = tvw_PVSMultiPump.ValidateMe

				If DeleteComponent = False Then
					VarError = True
				End If

				If IsNumeric(cmb_PvSDataPoints.Text) Then
					' Data points must lie in 2 to 9999: 10000 and 1 fail, 2 passes. CInt rounds
					' first, so the text 1.6 becomes 2 and passes.
					If CInt(cmb_PvSDataPoints.Text) >= 10000 Or CInt(cmb_PvSDataPoints.Text) < 2 Then
						ErrorProvider1SetError(cmb_PvSDataPoints, "Invalid Value")
						VarError = True
					End If
				Else
					ErrorProvider1SetError(cmb_PvSDataPoints, "Numeric Value Required")
					VarError = True
				End If

				' Runs after the checks whether or not they passed.
				ShowOrHidePVSControls()

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_SystemCurve) Then
				' An index of -1 means no junction is selected.
				If cmb_SystemJunctions.SelectedIndex = -1 Then
					ErrorProvider1SetError(cmb_SystemJunctions, "Junction selection required")
					VarError = True
				End If
				If Not IsNumeric(txt_SystemFlowStart.Text) Then
					ErrorProvider1SetError(txt_SystemFlowStart, "Numeric Value required")
					VarError = True
				End If
				If Not IsNumeric(txt_SystemFlowEnd.Text) Then
					ErrorProvider1SetError(txt_SystemFlowEnd, "Numeric Value required")
					VarError = True
				End If
				' The comparison is skipped once any check on this tab has failed, including the
				' junction check; this also keeps CDbl from being given non-numeric text.
				If VarError Then
					' don't check if these differ...
				Else
					' CDbl reads the decimal separator of the current culture, as the other tabs
					' do.
					If CDbl(txt_SystemFlowEnd.Text) <= CDbl(txt_SystemFlowStart.Text) Then
						ErrorProvider1SetError(txt_SystemFlowEnd, "Value must be greater than Start Flow")
						VarError = True
					End If
				End If
			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_SlurrySystem) Then
				If IsNumeric(txt_SlurryEnd.Text) = False Then
					ErrorProvider1SetError(txt_SlurryEnd, "Numeric Value required")
					VarError = True
				End If
				If IsNumeric(txt_SlurryStart.Text) = False Then
					ErrorProvider1SetError(txt_SlurryStart, "Numeric Value required")
					VarError = True
				End If
				' Same rule as the system curve: the range is compared only when both values are
				' numeric and nothing else on the tab has failed.
				If VarError = False Then
					If CDbl(txt_SlurryEnd.Text) <= CDbl(txt_SlurryStart.Text) Then
						ErrorProvider1SetError(txt_SlurryEnd, "Value must be greater than start value")
						VarError = True
					End If
				End If
				If IsNumeric(cmb_SlurryDataPoints.Text) Then
					' Same 2 to 9999 bounds as the PvS data points.
					If CInt(cmb_SlurryDataPoints.Text) >= 10000 Or CInt(cmb_SlurryDataPoints.Text) < 2 Then
						ErrorProvider1SetError(cmb_SlurryDataPoints, "Invalid Value")
						VarError = True
					End If
				Else
					ErrorProvider1SetError(cmb_SlurryDataPoints, "Numeric Value Required")
					VarError = True
				End If

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_XTS) Then
				'check for valid timerange
				If opt_XTSTimeRange_AllTimes.Checked = False Then
					If Not IsNumeric(txt_XTSTimeRangeStart.Text) Then
						ErrorProvider1SetError(txt_XTSTimeRangeStart, "Numeric Value required")
						VarError = True
					End If
					If Not IsNumeric(txt_XTSTimeRangeStop.Text) Then
						ErrorProvider1SetError(txt_XTSTimeRangeStop, "Numeric Value required")
						VarError = True
					End If

					' Start and stop are compared only when both parsed; with All Times checked,
					' neither field is checked at all.
					If VarError = False Then
						If CDbl(txt_XTSTimeRangeStop.Text) <= CDbl(txt_XTSTimeRangeStart.Text) Then
							ErrorProvider1SetError(txt_XTSTimeRangeStop, "Value must be greater than start value")
							VarError = True
						End If
					End If
				End If
				' At least one XTS object must be checked, whatever the time range.
				If chklst_XTSObjects.CheckedItems.Count <= 0 Then
					ErrorProvider1SetError(chklst_XTSObjects, "Selection required")
					VarError = True
				End If

				lbl_TextChanged(lbl_XTSScenario, Nothing)

				' XTS parameters do not need to all be enabled (in the current build)
				' if they weren't then the variable wouldn't have been stored during retrieval.

			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_TransientJct) Then

				' DeleteComponent holds the tree's validation result here; a failed tree also
				' stops the time comparison below, which runs only while VarError is False.
				DeleteComponent = tvw_TransientJunctionParameters.ValidateMe
				If DeleteComponent = False Then
					VarError = True
				End If
				' check the time range validity
				If opt_TransientJunctionsTimeAllTimes.Checked = False Then
					If Not IsNumeric(txt_TransientJunctionsStartTime.Text) Then
						ErrorProvider1SetError(txt_TransientJunctionsStartTime, "Numeric Value required")
						VarError = True
					End If
					If Not IsNumeric(txt_TransientJunctionsStoptime.Text) Then
						ErrorProvider1SetError(txt_TransientJunctionsStoptime, "Numeric Value required")
						VarError = True
					End If

					If VarError = False Then
						If CDbl(txt_TransientJunctionsStoptime.Text) <= CDbl(txt_TransientJunctionsStartTime.Text) Then
							ErrorProvider1SetError(txt_TransientJunctionsStoptime, "Value must be greater than start value")
							VarError = True
						End If
					End If
				End If
				' check the junction selection... there must be at least 1 junction
				If lst_TransientJunctions.Items.Count <= 0 Then
					' The icon goes on the button panel, and the test counts list items rather
					' than checked items, so any junction in the list is enough.
					ErrorProvider1SetError(pnl_TransientJunctionsBtns, "Selection required")
					VarError = True
				End If

				lbl_TextChanged(lbl_TransientJunctionsScenario, Nothing)
			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_TransientPipe) Then
				' As on the junction tab, a failed parameter tree sets VarError before the time
				' checks and so skips the start/stop comparison.
				DeleteComponent = tvw_TransientPipeParameters.ValidateMe
				If DeleteComponent = False Then
					VarError = True
				End If

				If opt_TransientPipeStartStoptimeAllTimes.Checked = False Then
					If Not IsNumeric(txt_TransientPipeStartTime.Text) Then
						ErrorProvider1SetError(txt_TransientPipeStartTime, "Numeric Value required")
						VarError = True
					End If
					If Not IsNumeric(txt_TransientPipeStoptime.Text) Then
						ErrorProvider1SetError(txt_TransientPipeStoptime, "Numeric Value required")
						VarError = True
					End If

					If VarError = False Then
						If CDbl(txt_TransientPipeStoptime.Text) <= CDbl(txt_TransientPipeStartTime.Text) Then
							ErrorProvider1SetError(txt_TransientPipeStoptime, "Value must be greater than start value")
							VarError = True
						End If
					End If
				End If

				If lst_TransientPipeSections.Items.Count <= 0 Then
					' The error is placed on the selection button panel next to the list.
					ErrorProvider1SetError(pnl_TransientPipeSelectBtns, "Selection required")
					VarError = True
				End If

				lbl_TextChanged(lbl_TransientPipeScenarios, Nothing)
			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_PFA) Then
				' An empty station list is accepted when at least one force is checked; the error
				' is raised only when both are empty.
				If lst_PFAPipeStationSelected.Items.Count <= 0 Then
					If chklist_PFAForces.CheckedItems.Count > 0 Then

					Else
						ErrorProvider1SetError(pnl_PFAPipeStationSelectedList, "Selection required")
						VarError = True
					End If
				End If
			ElseIf selectVar = (tab_Specs.SelectedTabPage Is tab_Forces) Then
				If chklst_Forces.CheckedItems.Count <= 0 Then
					ErrorProvider1SetError(chklst_Forces, "Selection required")
					VarError = True
				End If
				lbl_TextChanged(lbl_ForcesScenario, Nothing)
			End If

		End With

		' Pairs with the SuspendLayout at the start; Invalidate repaints so the new icons appear.
		tab_Specs.ResumeLayout()
		tab_Specs.Invalidate()

		' This extra check runs only when the tab passed. XTS data graphs fail if tab_XTS is
		' hidden. For other graph types, and when DataGraphSet is Nothing, the result is left as
		' it is. The graph checked is the one being made (the form's usage type, set by the page
		' shown or the graph loaded); DataGraphSet still holds the last graph made until
		' GraphParamsSave.
		If Not VarError Then
			If DataGraphSet Is Nothing Then 'not an error)
			ElseIf (mFormUsageType = formusageEnum.formusageTransientXTSData) And Not tab_XTS.PageVisible Then
				VarError = True
			ElseIf Not (mFormUsageType = formusageEnum.formusageTransientXTSData) Then
				VarError = False
			End If
		End If

		If VarError Then
			Return False
		Else
			Return True
		End If
	End Function
	''' <summary>
	''' A padding of -32 with top-right alignment draws the icon inside the control's right edge
	''' rather than beside it; the settings are made per control, so each flagged control gets its
	''' own placement.
	''' </summary>
	Public Sub ErrorProvider1SetError(ctrl As Control, errmsg As String)

		ErrorProvider1.SetIconPadding(ctrl, -32)
		ErrorProvider1.SetIconAlignment(ctrl, ErrorIconAlignment.TopRight)
		ErrorProvider1.SetError(ctrl, errmsg)

	End Sub
	' REload the form from the current document 
	Public Sub ReLoad()
		lbl_Error.Text = ""

		' Values below 10000 are replaced: 0 or 5000 become 500000, while 20000 is kept.
		If GraphMaxTotalPoints < 10000 Then GraphMaxTotalPoints = 500000

		chklst_ProfilePipes.DrawMode = DrawMode.OwnerDrawVariable
		opt_DisplayPairs_ShowApplied.Image = My.Resources.aft16_showSelected
		opt_DisplayPairs_ShowAll.Image = My.Resources.aft16_showAll
		btn_Apply.Image = My.Resources.aft16_Check_Blue
		lbl_ProfileParameter.RENVEVIACollapseButton.Visible = False
		lbl_ProfileParameter.SuppressButtonClick = True
		' Click handlers are wired only when the form is not shown modally.
		If Not Modal Then
			InitializeClickHandlers()
		End If

		' An empty parameter string leaves the controls as they are; otherwise GraphParamsLoad
		' restores them from the string.
		If GraphParametersString = "" Then
			' do nothing
		Else
			GraphParamsLoad(GraphParametersString)
		End If

		' hard coded for 1 scenario
		' Gradeline Wizard
		pnl_ProfileScenario.Visible = True
		' These panel settings come after the parameter load, so they take effect over any
		' visibility the load may have set.
		pnl_ProfileScenarios.Visible = True

		' XTS
		pnl_TransientJunctionsScenarios.Visible = False
		pnl_TransientJctScenario.Visible = False
		pnl_TransientPipeScenario.Visible = False
		pnl_TransientPipeScenarios.Visible = False
		pnl_ForcesScenario.Visible = False
		pnl_ForcesScenarios.Visible = False

		pnl_XTSScenario.Visible = True
		pnl_XTSScenarios.Visible = True
	End Sub


End Class
