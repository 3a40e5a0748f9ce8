' Menu and ribbon handlers on the main MDI form: they gate features by demo, viewer, scenario and
' model contents, then open dialogs, launch guide PDFs or rearrange the workspace.
' MNU_ArrangeIsometric switches between line and isometric drawing. It snaps every pipe and
' junction to the square grid, calls IsometricSnap_AnyPointsOutOfBounds to keep growing the ISO
' grid until all pipe points fit, and only then snaps to ISO coordinates. DisplayAlerts fills the
' shared AlertText, BackgroundColor and TextColor and pushes them to the alert button on four
' forms. BTN_AlertText_Click later reads that caption back to choose an output tab, and Option
' Compare Text makes that comparison case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.C1Report
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.Utils.Traversal
Imports DevExpress.Utils
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Imaging
Imports Northwoods.Go
Imports Northwoods.Go.Draw
Imports MatLibArrow11
Imports DevExpress.XtraBars

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form

#Region "Main Menu Routines"
	Friend Sub MNU_AnalysisPFA()
		
		'Main Menu / Analysis / PFA Use/Use, let the user either keep or ignore PFA flows
		' The same function is performed by both the Ribbon Toolbar and the Main Menu
		
		If PFAEnabled Then
			' When neither the Ignore nor the Use item is checked, WriteLog runs before one of
			' them is checked below.
			If Not FORMMenus.tb_Analysis_PFA_Ignore.Checked And Not FORMMenus.tb_Analysis_PFA_Use.Checked Then
				' If there is no check, then it needs to be written to the Log
				WriteLog()
			End If
			If pfaAccess = pfaAccessEnum.pfaAccessIgnore Then
				FORMMenus.tb_Analysis_PFA_Ignore.Checked = True
			Else
				' A non-steady analysis type forces pfaAccess to Ignore, so the Use item is only
				' ever checked for a steady analysis.
				If AnalysisType = analysisTypeEnum.analysisTypeSteady Then
					FORMMenus.tb_Analysis_PFA_Use.Checked = True 'if CLS / CLA has been run, keep
				Else
					pfaAccess = pfaAccessEnum.pfaAccessIgnore 'Must Ignore
					FORMMenus.tb_Analysis_PFA_Ignore.Checked = True
				End If
			End If
		End If
	End Sub
	Friend Sub MNU_ViewCostSummary()
		' With cost calculation off the summary form is never created.
		If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcmodeOff Then
			Exit Sub
		End If
		Dim frmCostSummary As New CostSummary_Form
		Dim DialogResult As DialogResult = frmCostSummary.ShowDialog()
	End Sub
	''' <summary>
	''' Overload taking a screen location; its body does the same as the parameterless version
	''' below.
	''' </summary>
	Friend Sub MNU_OptionsModules(ByVal location As Point)
		' Demo builds and the viewer version return before the Modules section of the setup form
		' opens.
		If DemoType <> DemoOptionEnum.demooptionNone Or ViewerVersion Then
			Exit Sub
		End If
		Dim AnalysisOptionsForm As New AnalysisSetup_Form(AnalysisSetup.Section.Modules, False)
		AnalysisOptionsForm.ShowDialog()
		' Runs after the modal dialog closes, so the menus reflect whatever module choices were
		' just made.
		PrimaryWindowTools.ChangeMenus(FORMMDI.PrimaryWindowActive) 'don't let user call a model module if not fullversion
	End Sub
	Friend Sub MNU_OptionsModules()
		If DemoType <> DemoOptionEnum.demooptionNone Or ViewerVersion Then
			Exit Sub
		End If
		Dim AnalysisOptionsForm As New AnalysisSetup_Form(AnalysisSetup.Section.Modules, False)
		AnalysisOptionsForm.ShowDialog()
		PrimaryWindowTools.ChangeMenus(FORMMDI.PrimaryWindowActive) 'don't let user call a model module if not fullversion
	End Sub
	Friend Sub MNU_Tools_DesignAlerts()
		Dim DesignAlertMgrForm As New DesignAlertMgr_Form 'add/edit custom design alerts and set critical warnings
		DesignAlertMgrForm.ShowDialog()
		' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
		' here explicitly.
		DesignAlertMgrForm.Dispose()
	End Sub
	Friend Sub MNU_tools_MultiConditionEvents()
		Dim TransEventManagerForm As New TransEventManager_Form
		TransEventManagerForm.ShowDialog()
	End Sub
	Friend Sub MNU_Tools_NFPAOptions()
	End Sub
	Private Sub MNU_File_ImportEPA()
		Dim ProceedWithImport As Boolean = False
		Dim ImportToBox As Boolean = False
		Dim Base As Boolean = True
		'do this before opening the window so other windows can have access to this information.
	
			If PipeObj IsNot Nothing AndAlso PipeObj.Length > 1 Then
				If PipeObj(1) Is Nothing Then ProceedWithImport = True
			Else
				ProceedWithImport = True
			End If
			If JctObj Is Nothing Then
				ImportToBox = True
			Else
				' Same test for junctions; an array shorter than 2 means no junction slot exists
				' beyond index 0.
				If JctObj.Length < 2 OrElse JctObj(1) Is Nothing Then ImportToBox = True
			End If
			' CurrentNumber 1 is treated as the base scenario, and any higher number blocks the
			' import.
			If ScenarioMgr.CurrentNumber > 1 Then
				Base = False
			End If
			' All three conditions must hold; one message covers every reason for refusing.
			If ImportToBox And ProceedWithImport And Base Then
				Dim TransferEPAForm As New TransferEPA_Form
				TransferEPAForm.StartPosition = FormStartPosition.CenterScreen
				TransferEPAForm.Initialize("Import")
				TransferEPAForm.ShowDialog(Me)
			Else
				ShowMessage("Import will only work in the base scenario and the model must have no existing pipes or junctions.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			End If
	End Sub
	Private Sub MNU_File_ExportEPA()
		' Export needs both arrays present and each longer than 1, i.e. at least one slot past
		' index 0; both failure paths show the same message.
		If PipeObj Is Nothing = False And JctObj Is Nothing = False Then
			If JctObj.Length > 1 And PipeObj.Length > 1 Then
				Dim TransferEPAForm As New TransferEPA_Form 'Verion 4.3 Form
				TransferEPAForm.StartPosition = FormStartPosition.CenterScreen
				TransferEPAForm.Initialize("Export")
				TransferEPAForm.ShowDialog(Me)
			Else
				ShowMessage("You need Pipes and Junctions to export to EPANET.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			End If
		Else
			ShowMessage("You need Pipes and Junctions to export to EPANET.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End If
	End Sub
	Private Sub MNU_File_TransferPipeLayout(ByVal TransferPipeLayoutFormUsage As TransferPipeLayout_Form.FormUsageEnum)
		Dim ProceedWithImport As Boolean
		' Demo options A and FlipSiphon are refused outright, before the scenario check.
		If DemoType = DemoOptionEnum.demooptionA Or DemoType = DemoOptionEnum.demooptionFlipSiphon Then  'this should not be available
			ShowMessage(AFTAppName & " only allows exporting in Demo Option 2.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			Exit Sub
		End If

		ProceedWithImport = True
		If ScenarioMgr.CurrentNumber > 1 Then
			ProceedWithImport = False
		End If
		If ProceedWithImport Then
			Dim TransferPipeLayoutForm As New TransferPipeLayout_Form
			TransferPipeLayoutForm.StartPosition = FormStartPosition.CenterScreen
			TransferPipeLayoutForm.FormUsage = TransferPipeLayoutFormUsage
			' Shown modeless and owned by this form, so this method returns while the transfer
			' window stays open.
			TransferPipeLayoutForm.Show(Me)
		Else
			ShowMessage("Import will only work in the base scenario.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End If
	End Sub
	Private Sub MNU_File_PrintNFPA()
	End Sub
	Friend Sub MNU_Analysis_ExtendedOpt()
	End Sub
	Private Function KbaseCheck(ByRef CheckType As String) As Boolean
		Return False
	End Function
	Friend Sub MNU_HelpQuickStartGuide(ByRef UnitType As unitsystemEnum)
		Dim Filenamestr As String 'the sample file's name
		Dim APPPathstr As String 'will be set to app.path + filenamestr

		' In EXE_Mode, On Error Resume Next lets the routine carry on past any runtime error, such
		' as a failed path build or launch, instead of raising it.
		If EXE_Mode Then On Error Resume Next
		' English units pick the standard guide and SI units the metric one.
		Select Case UnitType
			Case unitsystemEnum.unitsystemEnglish
				Filenamestr = AppNameVer & " Quick Start.pdf"

			Case unitsystemEnum.unitsystemSI
				Filenamestr = AppNameVer & " Quick Start Metric.pdf"
		End Select

		APPPathstr = BuildFilePath(Filenamestr, 1)
		Call LaunchApp(APPPathstr)

	End Sub
	Friend Sub MNU_HelpModuleGuide(ByRef UnitType As unitsystemEnum)
		Dim Filenamestr As String 'the sample file's name
		Dim APPPathstr As String 'will be set to app.path + filenamestr

		If EXE_Mode Then On Error Resume Next


		' Only non-demo builds open the modules guide; demo builds do nothing.
		If DemoType = DemoOptionEnum.demooptionNone Then 'Citrix limited 12.29.06
			Select Case UnitType
				Case unitsystemEnum.unitsystemEnglish
					Filenamestr = AppNameVer & " Modules Guide.pdf"
				Case unitsystemEnum.unitsystemSI
					Filenamestr = AppNameVer & " Modules Guide Metric.pdf"
			End Select

			APPPathstr = BuildFilePath(Filenamestr, 1)
			Call LaunchApp(APPPathstr)
		End If

	End Sub
	Friend Sub MNU_FileImportSmartPlant()
	End Sub
	Friend Sub MNU_FileExportSmartPlant()
	End Sub
	Friend Sub MNU_ArrangeIsometric()

		' Workspace changes are batched between this BeginUpdate and the EndUpdate at the end.
		' EndUpdate sits after the Try, so it runs whether the transform succeeds or its error is
		' caught.
		FORMWorkspace.DiagramWS.BeginUpdate()

		Dim transformingWaitDialog As Cancel_Form = New Cancel_Form()
		transformingWaitDialog.ShowGenericMessage(AFTAppName, "Transforming Workspace. Please wait.", False)
		transformingWaitDialog.Show()

		Try
			' Lets the non-modal wait dialog paint before the long transform ties up the UI
			' thread.
			Application.DoEvents()

			Dim movingFromISOtoOrthoLine As Boolean
			Dim movingFromISOtoOrthoISO As Boolean

			' Already isometric: the call goes back to plain line drawing and snaps everything
			' back to the 2D grid.
			If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric Then
				WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
				movingFromISOtoOrthoLine = True
				movingFromISOtoOrthoISO = False
				SnapAllPipeAndJunctionsTo2DFromISO(movingFromISOtoOrthoLine, movingFromISOtoOrthoISO)
			Else
				' Going to isometric: snap-to-grid is checked on and every object is selected; the
				' selection is cleared again after the mode change.
				FORMMenus.tb_Arrange_SnaptoGrid.Checked = True

				'Turn on the Snap to Grid
				Dim tempObj As JunctionCommon
				Dim tempPipe As Pipe_Cls

				Call MNU_EditSelectAll()

				' Each junction label not at its default location is reset to it and redrawn;
				' labels already at the default are skipped.
				If JctObj Is Nothing = False Then
					For Jct As Integer = 1 To JctObj.Length - 1
						If JctObj(Jct) Is Nothing Then Continue For
						tempObj = JctObj(Jct)
						If tempObj.WSLabelDefaultLocation Then
							Continue For
						End If

						tempObj.WSLabelDefaultLocation = True
						tempObj.UpdateJctLabel(True)
					Next Jct
				End If

				' Same label reset for pipes, walking slots 1 to Length - 1 and skipping empty
				' ones.
				If PipeObj Is Nothing = False Then
					For Pipe As Integer = 1 To PipeObj.Length - 1
						If PipeObj(Pipe) Is Nothing Then Continue For
						tempPipe = PipeObj(Pipe)
						If tempPipe.WSLabelDefaultLocation Then
							Continue For
						End If

						tempPipe.WSLabelDefaultLocation = True
						tempPipe.UpdateLabel(True)
					Next Pipe
				End If

				movingFromISOtoOrthoLine = True
				movingFromISOtoOrthoISO = False
				' Snapping to the square grid first puts every point on a cell corner, which the
				' bounds check and ISO conversion below expect.
				SnapAllPipeandJunctions(movingFromISOtoOrthoLine, movingFromISOtoOrthoISO)

				Try

					' Each pass adds 10000 grid lines and rebuilds the grid points, repeating
					' until every pipe point falls inside the grid. Any exception here or in the
					' ISO snap is reported, and the mode is then not switched to isometric.
					While IsometricSnap_AnyPointsOutOfBounds()
						DirectCast(FORMWorkspace.DiagramWS.Grid, AFTViewGrid).NumISOGridLines += 10000
						DirectCast(FORMWorkspace.DiagramWS.Grid, AFTViewGrid).InitializeIsoGridPoints()
					End While

					movingFromISOtoOrthoLine = True
					movingFromISOtoOrthoISO = False
					SnapAllPipeAndJunctionsToISOFrom2D(movingFromISOtoOrthoLine, movingFromISOtoOrthoISO)

					WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric

					SetSnapToState(BoolStateeNUM.BoolTOG)

					movingFromISOtoOrthoISO = True
					movingFromISOtoOrthoLine = True
					' Both flags are True here, unlike the earlier snap calls.
					SetIsometricState(movingFromISOtoOrthoISO, movingFromISOtoOrthoLine)
				Catch ex As Exception
					ShowMessage(ex.Message, , MessageBoxIcon.Exclamation, Me)
				End Try
			End If

			' Clears both the diagram selection and SelectedObjs so they stay in step, then
			' reapplies the view settings from WorkspacePref.
			FORMWorkspace.DiagramWS.Selection.Clear()
			SelectedObjs.ClearAllSelections()
			UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS)
		Catch ex As Exception
		Finally
			' Closes the wait dialog on every path out of the Try, including after a caught
			' exception.
			transformingWaitDialog.Close()
		End Try

		FORMWorkspace.DiagramWS.EndUpdate()
	End Sub
	''' <summary>
	''' True when any pipe point, once snapped to the square grid and turned into a cell index, lies
	''' past the last entry of SideA_Points. Empty pipe slots from 1 to MaxPipeIndex are skipped.
	''' Example: cell width 10, Y = 250 gives 25; with ISOStartLine 5 that is 20; with 20
	''' SideA_Points the highest index is 19, so this returns True.
	''' </summary>
	Private Function IsometricSnap_AnyPointsOutOfBounds() As Boolean

		Dim loc As System.Drawing.PointF
		' The highest valid ISO index; with 20 SideA_Points it is 19.
		Dim maxIsoIndexValue As Integer = DirectCast(FORMWorkspace.DiagramWS.Grid, AFTViewGrid).SideA_Points.Length - 1

		Dim tempPipe As Pipe_Cls
		' PipeObj must be non-null and hold at least MaxPipeIndex + 1 slots when this runs.
		For Pipe As Integer = 1 To MaxPipeIndex
			If PipeObj(Pipe) Is Nothing Then Continue For
			tempPipe = PipeObj(Pipe)
			' Every point of the link is tested, end points included.
			For Pt As Integer = 0 To tempPipe.GoPipe.RealLink.PointsCount - 1
				loc = tempPipe.GoPipe.RealLink.GetPoint(Pt)

				'transform the point to the ortho grid (the squares) before you can convert them to ISO grid coords
				loc = FORMWorkspace.DiagramWS.SnapPoint(loc, Nothing)
				' Both axes divide by the cell width, relying on square cells. Abs treats negative
				' coordinates by size, so with width 10 an X of -150 gives 15.
				loc.X = Math.Abs(loc.X / FORMWorkspace.DiagramWS.GridCellSize.Width)
				loc.Y = Math.Abs((loc.Y / FORMWorkspace.DiagramWS.GridCellSize.Width) - DirectCast(FORMWorkspace.DiagramWS.Grid, AFTViewGrid).ISOStartLine)

				If loc.X > maxIsoIndexValue Or loc.Y > maxIsoIndexValue Then
					Return True
				End If
			Next Pt
		Next Pipe

		Return False
	End Function
	Friend Sub MNU_ArrangeOrthogonal()

		Dim movingToISO As Boolean
		Dim movingToOrth As Boolean
		' Toggles between Orthogonal and Line. Leaving orthogonal passes False then True to
		' SetOrthogonalState; entering passes True for both.
		If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal Then
			WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
			movingToISO = False
			movingToOrth = True
			SetOrthogonalState(movingToISO, movingToOrth)
		Else
			WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal
			movingToOrth = True
			movingToISO = True
			SetOrthogonalState(movingToOrth, movingToISO)
		End If

		UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS)
	End Sub
	Friend Sub MNU_ArrangeOrthogonalizeSelected()
		' Only pipe objects in the selection are changed; junctions and other selected items are
		' passed over.
		For Each SelectedGoObj As GoObject In FORMWorkspace.DiagramWS.Selection
			If TypeOf SelectedGoObj Is AFTView_Pipe Then
				DirectCast(SelectedGoObj, AFTView_Pipe).MakeOrthogonal()
			End If
		Next

		' An undo action set still open after the loop is finalized here; when none is open
		' nothing is finalized.
		If UndoRedoManager.LiveActionSetExists = True Then
			UndoRedoManager.FinalizeUndoSet()
		End If
	End Sub
	Friend Sub MNU_ArrangeFlipVertex()
		Dim j As Integer
		Dim PipeBad As Boolean
		Dim i As Integer, VertexSelected As Boolean = False

		' Selected pipes are read by 1-based position, and nothing happens when no pipe is
		' selected.
		If SelectedObjs.NumSelectedPipes() > 0 Then 'must have one or more pipes selected
			PipeBad = False
			For i = 1 To SelectedObjs.NumSelectedPipes()
				j = SelectedObjs.GetSelectedPipe(i)
				With PipeObj(j)
					If .IsPipeOrthogonal Then
						'must change the position of the vertex and its adjacent neighbors
						For n As Integer = 2 To .NumVerticies - 1
							.FlipVertex(n)

							VertexSelected = True

						Next n
						.UpdateLabel(True)
					Else
						' A non-orthogonal pipe is left unchanged and only flagged; the remaining
						' pipes are still processed.
						PipeBad = True
					End If
				End With
			Next i
			' One flip-vertex move is recorded for the whole selection after all pipes are
			' processed.
			SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetFlipVertex)

			' The warning comes after the valid pipes were already flipped, so a mixed selection
			' is partly changed.
			If PipeBad Then
				ShowMessage("One or more pipes cannot flip vertices. Pipes must be orthogonal to the workspace grid.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End If
	End Sub
	Friend Sub MNU_ArrangeShowGrid()
		Dim movingToISO As Boolean
		Dim movingToOrth As Boolean
		' The requested state is the opposite of the current ShowGrid value.
		movingToISO = Not WorkspacePref.ShowGrid
		movingToOrth = movingToISO
		SetShowGrid(movingToOrth, True)


	End Sub
	Friend Sub MNU_EditJoinSelectedPipes()
		Workspace_Mod.JoinSelectedPipesAndJcts()
	End Sub

	Public Sub MNU_CreateNewGraph()

	End Sub
#End Region ' End of menu routines



	Private Sub MDI_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Call SetFonts(Me)

		DockLayer.Dock = DockStyle.Fill
		' DockLayer fills the form and is raised to the top of the z-order only after
		' ShowHideVisualReportWindow has run.
		Me.Controls.Add(DockLayer)
		Call ShowHideVisualReportWindow()
		DockLayer.BringToFront()

		'------------------------------------------------------------------------------------------------

		Dim HelpFileName As String = AppName
		HelpFileName &= ".chm"
		FORMMDI.Application_Help.HelpNamespace = HelpFileName 'RENVEVIA.chm or RENVEVIA Basic.chm

		Dim ExampleFileName As String = AppName
		' The example help paths are relative; with AppName "Net" they become
		' .\Examples\NetExamples.chm and .\Examples\NetExamples_Metric.chm.
		ExampleFileName = ".\Examples\" & ExampleFileName & "Examples.chm"
		FORMMDI.Examples_Help_US.HelpNamespace = ExampleFileName

		Dim ExampleFileNameSI As String = AppName
		ExampleFileNameSI = ".\Examples\" & ExampleFileNameSI & "Examples_Metric.chm"
		FORMMDI.Examples_Help_SI.HelpNamespace = ExampleFileNameSI

		'------------------------------------------------------------------------------------------------

		tb_View_ColorDRs.Image = My.Resources.Sizing_16x16_DesignReq
		'------------------------------------------------------------------------------------------------
		mCustomUnits.Delimiter = True

		Call SetStyles()

	End Sub

	Private Sub tb_SHOWOP_SelectedIndexChanged(sender As Object, e As EventArgs)
		Output_Mod.ArrangeFormOutput()
	End Sub

	Private Sub tb_SHOWMD_SelectedIndexChanged(sender As Object, e As EventArgs)
		ModelData_Mod.ArrangeFormInput()
	End Sub

	Friend Function GetCurrentStatusBarText() As String
		' CurrentStatusBarText is only bound the first time displayStatus runs, so before that
		' this returns an empty string.
		If CurrentStatusBarText Is Nothing Then
			Return ""
		Else
			Return CurrentStatusBarText.Caption
		End If
	End Function

	Friend Sub displayStatus(ByVal s As String)
		' When UpdateStatusDisplay is False the status text is left exactly as it was.
		If UpdateStatusDisplay = False Then Exit Sub


		Try
			' Binds to the workspace status item on first use.
			If CurrentStatusBarText Is Nothing Then CurrentStatusBarText = FORMWorkspace.SBR_Text
			' The caption is written and repainted only when the text actually changes.
			If CurrentStatusBarText.Caption = s Then
			Else
				CurrentStatusBarText.Caption = s
				CurrentStatusBarText.Refresh()
			End If
			' In batch mode the workspace and output status bars both get the text directly.
			If BatchMode Then
				FORMWorkspace.SBR_Text.Caption = s
				FORMOutput.SBR_Text.Caption = s
			End If
		Catch ex As Exception

		End Try

	End Sub

	Friend Sub DisplayAlerts()

		Dim warningLevel As warninglevelEnum = FORMOutput.WarningLevel

		Dim displayAlert As Boolean = False

		' The banner is chosen from the output warning level and whether any design alerts exist.
		If MessageManager.NumDesignAlerts > 0 Then

			Select Case warningLevel

				' Design alerts at warning level None or Info show only once output exists; before
				' that nothing in this branch is set.
				Case warninglevelEnum.warninglevelNone, warninglevelEnum.warninglevelInfo
					If OutputData.IsThereOutput <> OutputEnum.Output_None Then
						AlertText = "Design Alerts Exist"
						displayAlert = True
						BackgroundColor = Color.MediumVioletRed
						TextColor = Color.White
					End If

				Case warninglevelEnum.warninglevelCaution
					AlertText = "Cautions and Design Alerts Exist"
					displayAlert = True
					BackgroundColor = Color.FromArgb(255, 126, 0)
					TextColor = Color.White

				Case warninglevelEnum.warninglevelWarning
					AlertText = "Warnings and Design Alerts Exist"
					displayAlert = True
					BackgroundColor = Color.Red
					TextColor = Color.White

				' Critical warnings use the same red as Warning; Error and design-alerts-only
				' share MediumVioletRed.
				Case warninglevelEnum.warninglevelCritical
					AlertText = "Critical Warnings and Design Alerts Exist"
					displayAlert = True
					BackgroundColor = Color.Red
					TextColor = Color.White

				Case warninglevelEnum.warninglevelError
					AlertText = "Errors and Design Alerts Exist"
					displayAlert = True
					BackgroundColor = Color.MediumVioletRed
					TextColor = Color.White

			End Select

		Else

			' With no design alerts, None and Info match no case. AlertText and the colours keep
			' whatever they held before, and displayAlert stays False, which hides the buttons.
			Select Case warningLevel

				Case warninglevelEnum.warninglevelCaution
					AlertText = "Cautions Exist"
					displayAlert = True
					BackgroundColor = Color.FromArgb(255, 126, 0)
					TextColor = Color.White

				Case warninglevelEnum.warninglevelWarning
					AlertText = "Warnings Exist"
					displayAlert = True
					BackgroundColor = Color.Red
					TextColor = Color.White

				Case warninglevelEnum.warninglevelCritical
					AlertText = "Critical Warnings Exist"
					displayAlert = True
					BackgroundColor = Color.Red
					TextColor = Color.White


				Case warninglevelEnum.warninglevelError
					AlertText = "Errors Exist"
					displayAlert = True
					BackgroundColor = Color.MediumVioletRed
					TextColor = Color.White

			End Select

		End If

		' The English text is the lookup key, so translation happens only after a case is chosen;
		' BTN_AlertText_Click compares against the same translated key.
		If Not AlertText = "" Then
			AlertText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, AlertText)
		End If

		' All four forms get the same caption, visibility, separator and colours. Each button must
		' have at least one link, since Links.Item(0) is read.
		FORMWorkspace.BTN_AlertText.Caption = AlertText
		FORMInput.BTN_AlertText.Caption = AlertText
		FORMOutput.BTN_AlertText.Caption = AlertText
		FormGraphTabber.BTN_AlertText.Caption = AlertText
		DirectCast(FORMWorkspace.BTN_AlertText.Links.Item(0), BarItemLink).Visible = displayAlert
		DirectCast(FORMInput.BTN_AlertText.Links.Item(0), BarItemLink).Visible = displayAlert
		DirectCast(FORMOutput.BTN_AlertText.Links.Item(0), BarItemLink).Visible = displayAlert
		DirectCast(FormGraphTabber.BTN_AlertText.Links.Item(0), BarItemLink).Visible = displayAlert


		' BeginGroup follows displayAlert, so the separator appears only together with the button.
		DirectCast(FORMWorkspace.BTN_AlertText.Links.Item(0), BarItemLink).BeginGroup = displayAlert
		DirectCast(FORMInput.BTN_AlertText.Links.Item(0), BarItemLink).BeginGroup = displayAlert
		DirectCast(FORMOutput.BTN_AlertText.Links.Item(0), BarItemLink).BeginGroup = displayAlert
		DirectCast(FormGraphTabber.BTN_AlertText.Links.Item(0), BarItemLink).BeginGroup = displayAlert
		FORMWorkspace.BTN_AlertText.ItemAppearance.Normal.BackColor = BackgroundColor
		FORMInput.BTN_AlertText.ItemAppearance.Normal.BackColor = BackgroundColor
		FORMOutput.BTN_AlertText.ItemAppearance.Normal.BackColor = BackgroundColor
		FormGraphTabber.BTN_AlertText.ItemAppearance.Normal.BackColor = BackgroundColor
		FORMWorkspace.BTN_AlertText.ItemAppearance.Normal.ForeColor = TextColor
		FORMInput.BTN_AlertText.ItemAppearance.Normal.ForeColor = TextColor
		FORMOutput.BTN_AlertText.ItemAppearance.Normal.ForeColor = TextColor
		FormGraphTabber.BTN_AlertText.ItemAppearance.Normal.ForeColor = TextColor

	End Sub

	Friend Sub BTN_AlertText_Click(ByVal sender As Object, ByVal e As EventArgs)

		' Only the exact caption "Design Alerts Exist", in the current language, opens the Design
		' Alerts tab. All other captions, including combined ones, open Warnings.
		If FORMOutput.BTN_AlertText.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Design Alerts Exist") Then
			FORMOutput.TAB_GeneralOutput.SelectedTab = FORMOutput.TAB_GeneralOutput.TabPageFromKey("Design Alerts")
		Else
			FORMOutput.TAB_GeneralOutput.SelectedTab = FORMOutput.TAB_GeneralOutput.TabPageFromKey("Warnings")
		End If

		' Panels are expanded only when P1 is collapsed; already-expanded panels are left alone.
		If Not FORMOutput.P1.IsExpanded Then
			AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, True)
		End If

		FORMMDI.SetActiveForm(FORMOutput)

	End Sub

	Private Sub MDI_Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
		' Returns until FormGraphTabber exists.
		If FormGraphTabber Is Nothing Then Exit Sub

		' A minimized window hides the floating graph windows; Normal or Maximized shows them.
		If (WindowState = FormWindowState.Maximized) Or (WindowState = FormWindowState.Normal) Then
			FormGraphTabber.ShowFloatingWindows(True)
		Else
			FormGraphTabber.ShowFloatingWindows(False)
		End If
	End Sub

	Private Sub tbTabReset_Click(sender As Object, e As EventArgs)
		FORMMDI.WindowsSet(ArrangeWindowsEnum.Reset)
	End Sub

	Private Sub tbtabVert_Click(sender As Object, e As EventArgs)

	End Sub

	Private Sub tbTabsHorz_Click(sender As Object, e As EventArgs)
		' The horizontal tab button applies the Vertical2 arrangement.
		FORMMDI.WindowsSet(ArrangeWindowsEnum.Vertical2)
	End Sub

	Private Sub InitializeOverview()
		FormOverview = New AFTView_Overview_UC()
		FormOverview.FormBorderStyle = FormBorderStyle.None
		' A Form must have TopLevel False before another control can host it, so it can be docked
		' with no border.
		FormOverview.TopLevel = False
		' The overview map observes the workspace diagram and therefore draws that view.
		FormOverview.DiagramMap.Observed = FORMWorkspace.DiagramWS

		FormOverview.Dock = DockStyle.Fill

		FormOverview.Text = "Workspace Overview"

	End Sub

	Private Sub TIM_RecheckProtection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIM_RecheckProtection.Tick

		' Rechecks run only in eLicense mode. A tick that arrives while an eLicense error is being
		' handled does nothing, so the recheck does not start on top of that handling.
		If ProtectionMode = GlobalDeclarations.protectmodeEnum.protectmodeELicense Then
			If eLicenseErrorInProgress Then Return
			ReCheckProtectionOnTime()
		End If

	End Sub


End Class
