' Main-form startup, close handling, the Analysis and Arrange menu handlers, and the tabbed window
' layouts. Initiialize sets the startup flags, loads images and the main forms, and picks a
' toolbar file, with MDILoadFlag raised for the whole sequence. A user close is cancelled and sent
' to MNU_FileExit. The Analysis handlers open AnalysisSetup_Form on a given section as a modal
' dialog. MNU_AnalysisRun checks readiness, sizing and multiple-fluid status before
' StartSolverOrStudy picks between a parametric study and one solver run. WindowsSet and Resetdocs
' rebuild the document groups of the six dock panels, and MNU_ArrangeRotateLeft turns selected
' junction icons and records the undo step.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars.Docking2010.Views.Widget
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports DevExpress.XtraBars.Docking2010
Imports Northwoods.Go
Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs the startup sequence. Every WriteDebugLineToFile call here only writes when
	''' GeneralDebugFlag is gendebugStatup, so the trace follows the steps only in that debug mode.
	''' </summary>
	Public Sub Initiialize()
		
		Dim Version1Toolbar1 As Integer
		Dim Version2Toolbar1 As Integer
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting MDIForm_Initialize")
		
		' MDILoadFlag is raised here and lowered only at the end of this method, so anything
		' called in between, such as LoadImages, InitializeMainForms and the slider check, runs
		' while it reads True.
		MDILoadFlag = True
	
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting SuppressToolbarComboEvent")
		SuppressToolbarComboEvent = False
        
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting ToolbarsTextStyle")
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting ShowTooltipsOnToolbars")
		ShowTooltipsOnToolbars = True
        
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting ShowTooltipsOnToolbox")
		ShowTooltipsOnToolbox = True
        
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting ShowTooltipsOnJunctions")
		ShowTooltipsOnJunctions = True
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting DockableMainMenu")
		DockableMainMenu = True
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done with MDIForm_Initialize")
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("MDIForm_Initialize Error = " & ToSTR(Err.Number) & " (" & Err.Description & ")")
		
        FORMMenus.tsb_Optimization.Visible = False
		
        Dim toolFont As New Font("Arial Narrow", 8.0)
		
		LoadImages()
        InitializeMainForms()
        
        FORMSolutionProgress = New SolutionProgress_Form
		
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting MDIForm_Load")
		
		' The default toolbar name is the file name from the COMMON_STARTUP path entry. It is used
		' below when no custom toolbar file is found.
		Dim DefaultTBName As String = PathObj(PathEnum.COMMON_STARTUP).FileName
		
        ' get a copy so we don't change it in case user doesn't want to save
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("GetToolTag Formmenus.tb_HELP_ABOUT 1")
		' NewTBName starts as the custom toolbar file name. The viewer version blanks it before
		' the existence check.
		Dim NewTBName As String = CustomToolbarFileName
		If ViewerVersion Then NewTBName = ""
        ' check if exists
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Checking FileExists -> " & NewTBName)
		If FileExists(NewTBName) Then
			If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading ABR_Main 1")
			If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("GetToolTag Formmenus.tb_HELP_ABOUT 2")
            
            ' When the built-in toolbar version is larger in absolute value than the custom one,
            ' the custom file is removed. The name assigned last before Kill is
            ' CustomToolbarFileName, so that is the file deleted.
            If Math.Abs(Version1Toolbar1) > Math.Abs(Version2Toolbar1) Then
				If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("The Builtin toolbar is newer")
				NewTBName = BuildFilePath(DefaultTBName, 1)
				NewTBName = CustomToolbarFileName
				Kill(NewTBName)
			End If
		Else
			If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("BuildFilePath DefaultTBName -> " & DefaultTBName)
			' With no custom file, the default toolbar name is resolved through BuildFilePath. The
			' viewer version blanks this name too.
			NewTBName = BuildFilePath(DefaultTBName, 1)
			If ViewerVersion Then NewTBName = ""
            
            If FileExists(NewTBName) Then
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading ABR_Main 2 -> " & NewTBName)
            End If
		End If
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Checking EXE_Mode")
       
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setup WORKSPACE_WINDOW")
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setup MODEL_DATA_WINDOW")
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setup OUTPUT_WINDOW")
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setup VISUAL_REPORT_WINDOW")
		
		' Called before MDILoadFlag is cleared, so the slider visibility is worked out while the
		' form still reads as loading.
		Graphics.DetermineWorkspaceXTSSliderVisibility()
		
		MDILoadFlag = False
		
		If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done with MDIForm_Load")
        
	End Sub

    Private Sub MDI_Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        
    End Sub
   
	''' <summary>
	''' Both early exits let the form close normally: one when ApplicationExiting is already set,
	''' one when the close comes from Application.Exit. Any other close reason is cancelled and
	''' handed to MNU_FileExit instead.
	''' </summary>
	Private Sub MDIFormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If ApplicationExiting Then Exit Sub

        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub

        e.Cancel = True

        MNU_FileExit()
		
    End Sub
	
	Private Sub mClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	''' <summary>
	''' Brings the menus in line with the active primary window. When that window is the workspace,
	''' it also resets the draw tools through SetDrawToolsToUp.
	''' </summary>
	Friend Sub MNU_Analysis()
		
		If MenuIndex <> PrimaryWindowActive Then ChangeMenus(PrimaryWindowActive)
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()
        
	End Sub
	
	''' <summary>
	''' Opens the Fluid section modally. Cursor.Current is set to the wait cursor while the dialog
	''' is built.
	''' </summary>
	Friend Sub MNU_AnalysisFluid()
        Cursor.Current = Cursors.WaitCursor
        Dim myFluidForm As New AnalysisSetup_Form(AnalysisSetup.Section.Fluid, False)
        myFluidForm.ShowDialog()
        
        'Refresh the Undefined Objects list for Fluid Modeling command
        ' after it's closed with option Cancel
        FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()
        
        ' The undo flag is reset only when the workspace is the active primary window. The same
        ' step follows the Output and Solution dialogs.
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then FORMWorkspace.UndoFlag = editEnum.EditNone
	End Sub
	
	Friend Sub MNU_AnalysisOutput()
        
        Cursor.Current = Cursors.WaitCursor
        Dim myOutputControlForm As New OutputControl_Form
        myOutputControlForm.ShowDialog()
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then FORMWorkspace.UndoFlag = editEnum.EditNone
    End Sub
    
	Friend Sub MNU_Analysis_AnalysisSetup()
        Dim myForm As New AnalysisSetup_Form(AnalysisSetup.Section.Modules, True)
        
        myForm.ShowDialog()
		
		End Sub
	
	''' <summary>
	''' Runs the model through several gates, any of which can end the command early without
	''' solving.
	''' </summary>
	Friend Sub MNU_AnalysisRun()

        If Not ModelReady Then
            ' Auto-connects when the model is not ready. ModelReady is tested again afterwards,
            ' because this call comes before that later check.
            AutoConnectAll(False)
        End If

        ' When only object status is incomplete, the object status is shown. It goes through
        ' MNU_ViewShowDefine if that toolbar button is pressed, otherwise through
        ' ShowObjStatus(False).
        If OnlyObjectsIncomplete() Then
            If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
                MNU_ViewShowDefine(True)
            Else
                ShowObjStatus(False)
            End If
        End If
		
		If IsAutomatedSizingUsedAny() Then
			
			' Automated sizing cannot run with the GSC module in use. In that case the user is
			' warned and nothing runs.
			If mvarGSCAccess = gscAccessEnum.gscAccessUse Then
				ShowMessage("Your model is using the Goal Seek and Control (GSC) Module.  ANS cannot run with the GSC module in use. Turn off the GSC module to run.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
				Exit Sub
			End If
			
			' When the sizing panel is on its design requirements page, those requirements are
			' finalized before SetOptControlStatus and the run.
			If FORMSizingPanel.GetCurrentSizingPanel = SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelDesignRequirements Then FORMSizingPanel.FinalizeDesignRequirements()
            SetOptControlStatus()
            
        End If

        If ModelReady Then
            ' When SystemData.VariableProperties is 1 or 3, the multiple-fluid checklist is
            ' refreshed first. The run then continues only if the warnings form returns True.
            If SystemData.VariableProperties = 1 Or SystemData.VariableProperties = 3 Then
                Dim ChecklistObject As New AnalysisSetup.DataComplete
                ChecklistObject.UpdateChecklistStatus_MultipleFluids()
                If Not FORMMultiFluidWarnings.ShowForm_Renamed Then Exit Sub
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Starting to run model")

            StartSolverOrStudy()
        Else
            ' When not ready, the full checklist is updated. A multiple-fluid status of Undefined
            ' ends the command here.
            Dim ChecklistObject As New AnalysisSetup.DataComplete
            ChecklistObject.UpdateChecklistStatus()
            If ChecklistObject.UpdateChecklistStatus_MultipleFluids() = AnalysisSetup.Status.Undefined Then Exit Sub
            If Not ModelReady Then
                ' When ModelDefinedOtherThanPipesJcts returns False, the undefined-objects view
                ' opens instead of running.
                If Not ModelDefinedOtherThanPipesJcts() Then
                    MNU_ViewUndefined(Me)
                    Exit Sub
                Else
                    'If automated sizing is enabled and not defined dont prompt
                    If ANSEnabled AndAlso ChecklistObject.AllDefinedExceptANS Then
                        CType(FORMSizingPanel.BTN_ShowPanel, BarCheckItem).Down = True
                        CType(CType(FORMSizingPanel.BTN_ShowPanel, BarCheckItem).Links(0), BarItemLink).Caption = "Hide Status Panel"
                    Else
                        MNU_Analysis_AnalysisSetup()
                    End If
                    Exit Sub
                End If
            Else
                If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Starting to run model")
                ' ModelReady is True on this second check, so the checklist button turns green and
                ' the Run button icon is reset before solving.
                FORMMDIControls.rbCheckList.ImageOptions.Image = My.Resources.aft16_Button_Green_Circular
                FORMMenus.tb_Common_Run.Image = My.Resources.Run16
                StartSolverOrStudy()
            End If
        End If

    End Sub
	
	''' <summary>
	''' With the Run command set to the selected parametric study (RunParametric) and the study defined,
	''' the study's progress window runs it (its Load calls RunForm) and stays, modal, until its Close
	''' button is enabled at the end; each of the study's runs comes back here through the API as a single run.
	''' </summary>
	Private Sub StartSolverOrStudy()
		With SolutionUtilitiesData.ParametricStudyManager
			' The IsRunning test sends the calls made during a study to StartSolver, so no second
			' progress window opens.
			If .RunParametric AndAlso .IsDefined() AndAlso Not .SelectedStudy.IsRunning Then
				' The Using block disposes the progress form once its modal ShowDialog returns.
				Using Progress As New ParametricProgress_Form
					Progress.ShowDialog(Me)
				End Using
			Else
				StartSolver()
			End If
		End With
	End Sub

	Friend Sub MNU_AnalysisLoadCheckpoint()
	End Sub
	
	Friend Sub MNU_AnalysisSolution()
        Dim myForm As New AnalysisSetup_Form(AnalysisSetup.Section.SolutionMethod, False)
        
		myForm.ShowDialog()
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then FORMWorkspace.UndoFlag = editEnum.EditNone
    End Sub
	Friend Sub MNU_AnalysisSectionPipes()
	End Sub
	Friend Sub MNU_AnalysisSectionParametric()
        Dim myForm As New AnalysisSetup_Form(AnalysisSetup.Section.ParametricStudy, False)
        myForm.ShowDialog()
		
	End Sub
	
	''' <summary>
	''' Starts the parametric data viewer, found through BuildFilePath. It passes the selected
	''' study's results file when there is one.
	''' </summary>
	Friend Sub MNU_LaunchParametricTool()
        ' Don't wan't to show this dialog, just have it open without muliple choices.

        ' Look through the solution utils to see if there is a selected study.
        If SolutionUtilitiesData Is Nothing OrElse SolutionUtilitiesData.ParametricStudyManager Is Nothing OrElse SolutionUtilitiesData.ParametricStudyManager.SelectedStudy Is Nothing Then
            ' With no manager or no selected study, the viewer starts without a file argument.
            Process.Start(BuildFilePath("ParametricDataViewer.exe", 1))
        Else
            ' The selected study's results file, named and placed as the study's run writes it.
            Dim filePath = SolutionUtilitiesData.ParametricStudyManager.GetParametricPathForSelectedStudy()
            If Not String.IsNullOrWhiteSpace(filePath) AndAlso System.IO.File.Exists(filePath) Then
                ' The path is wrapped in quotes so that a path with spaces reaches the viewer as a
                ' single argument. A blank or missing file falls back to starting with no
                ' argument.
                Process.Start(BuildFilePath("ParametricDataViewer.exe", 1), """" & filePath & """")
            Else
                Process.Start(BuildFilePath("ParametricDataViewer.exe", 1))
            End If
        End If
	End Sub
	Friend Sub MNU_Arrange()
		
		If MenuIndex <> PrimaryWindowActive Then ChangeMenus(PrimaryWindowActive)
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then SetDrawToolsToUp()
		
	End Sub
	
	Friend Sub MNU_ArrangeAlignObjectsItem(ByRef Index As Integer)
		
	End Sub
	
	Friend Sub MNU_ArrangeJunctionsItem(ByRef Index As Integer)
		
	End Sub
	
	Friend Sub MNU_ArrangePipesItem(ByRef Index As Integer)
		
	End Sub

    ''' <summary>
    ''' Lays out the six primary windows as tabbed documents in one or more groups, then activates
    ''' the window that was active on entry again.
    ''' </summary>
    Friend Sub WindowsSet(ByVal ArrangeLayout As ArrangeWindowsEnum)

        ' Each panel must be a tabbed document before it can be moved between document groups
        ' below.
        DockLayer.DockPanel1.DockedAsTabbedDocument = True
        DockLayer.DockPanel2.DockedAsTabbedDocument = True
        DockLayer.DockPanel3.DockedAsTabbedDocument = True
        DockLayer.DockPanel4.DockedAsTabbedDocument = True
        DockLayer.DockPanel5.DockedAsTabbedDocument = True
        DockLayer.DockPanel6.DockedAsTabbedDocument = True

        Dim ActivePanel As BaseDocument
        Dim allpanels As New List(Of BaseDocument)

        ' The list collects every primary window document except the active one, in the fixed
        ' order Workspace, Model Data, Output, Graph Results, Visual Report, Sizing. For example,
        ' with Output active the list is Workspace, Model Data, Graph Results, Visual Report,
        ' Sizing.
        ActivePanel = DockLayer.TabbedView1.ActiveDocument

        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW))
        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW))
        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW))
        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW))
        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW))
        If ActivePanel IsNot DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW) Then allpanels.Add(DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW))

        Select Case ArrangeLayout
            Case ArrangeWindowsEnum.Reset
                Resetdocs()
                DockLayer.TabbedView1.ActivateDocument(DockLayer.DockPanel1)

            ' Splits horizontally. The first document in the list opens the new group, and the
            ' next three are moved into the next group, which holds that document. The active
            ' document and any later list entries stay in the original group.
            Case ArrangeWindowsEnum.Horizontal2
                Resetdocs()
                DockLayer.TabbedView1.Controller.CreateNewDocumentGroup(CType(allpanels(0), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), System.Windows.Forms.Orientation.Horizontal)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(1), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(2), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(3), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                ' Reaches each window's form as the first child of the first child of the
                ' document's control. Each layout case uses this same path.
                Me.SetActiveForm(CType(allpanels(0).Control.Controls(0).Controls(0), Form))
            Case ArrangeWindowsEnum.Vertical2
                Resetdocs()
                DockLayer.TabbedView1.Controller.CreateNewDocumentGroup(CType(allpanels(0), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), System.Windows.Forms.Orientation.Vertical)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(1), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(2), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(3), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                Me.SetActiveForm(CType(allpanels(0).Control.Controls(0).Controls(0), Form))
            ' Builds the tiles step by step. Entries 0 and 1 form a vertical group, then entries 1
            ' and 2 each get a new horizontal group. Entry 1 is activated before its split and
            ' entry 0 after the last split.
            Case ArrangeWindowsEnum.Tile4
                Resetdocs()
                DockLayer.TabbedView1.Controller.CreateNewDocumentGroup(CType(allpanels(0), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), System.Windows.Forms.Orientation.Vertical)
                DockLayer.TabbedView1.Controller.MoveToDocumentGroup(CType(allpanels(1), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), True)
                Me.SetActiveForm(CType(allpanels(1).Control.Controls(0).Controls(0), Form))
                DockLayer.TabbedView1.Controller.CreateNewDocumentGroup(CType(allpanels(1), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), System.Windows.Forms.Orientation.Horizontal)
                DockLayer.TabbedView1.Controller.CreateNewDocumentGroup(CType(allpanels(2), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), System.Windows.Forms.Orientation.Horizontal)
                Me.SetActiveForm(CType(allpanels(0).Control.Controls(0).Controls(0), Form))
        End Select

        ' The window active on entry is reactivated last, so arranging the layout does not change
        ' which window has focus.
        Me.SetActiveForm(CType(ActivePanel.Control.Controls(0).Controls(0), Form))

    End Sub
	''' <summary>
	''' Clears all document groups, then fixes the tab order as Workspace, Sizing, Model Data,
	''' Output, Graph Results and Visual Report. Sizing is second here although it is last in
	''' WindowsSet's list.
	''' </summary>
	Public Sub Resetdocs()
        DockLayer.TabbedView1.Controller.ResetLayout()
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 0)
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 1)
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 2)
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 3)
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 4)
        DockLayer.TabbedView1.Controller.Move(CType(DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW), DevExpress.XtraBars.Docking2010.Views.Tabbed.Document), 5)
    End Sub
	''' <summary>
	''' For each selected junction, a negative stored rotation or icon index falls back to the
	''' toolbox defaults for its junction type. The rotation GetPrevRotation returns for that icon
	''' and rotation is stored back on the junction.
	''' </summary>
	Friend Sub MNU_ArrangeRotateLeft(Optional ByVal FromUndoStack As Boolean = False)
		
		For Each Index As Integer In SelectedObjs.GetSelectedJcts
			With JctObj(Index)
				Dim PrevRotation As System.Drawing.RotateFlipType = CType(.IconRotation, System.Drawing.RotateFlipType)
				If PrevRotation < 0 Then PrevRotation = CType(ToolboxData(.JctType).UserDefaultRotation, System.Drawing.RotateFlipType)
				Dim PrevIconIndex As Integer = .IconIndex
				If PrevIconIndex < 0 Then PrevIconIndex = ToolboxData(.JctType).UserDefaultIcon
				.IconRotation = CInt(JunctionImages.GetPrevRotation(CType(.JctType, JunctionTypeEnum), PrevIconIndex, PrevRotation))
				
				Dim LabelColor As System.Drawing.Color = .WSLabelColor
				' An empty workspace label colour falls back to the toolbox default colour before
				' the icon is drawn.
				If LabelColor.IsEmpty Then LabelColor = ToolboxData(.JctType).UserDefaultColor

				' The stored rotation is read again after the update, with the same negative-value
				' fallback. The icon index is not changed by this method, so NewIconIndex matches
				' PrevIconIndex.
				Dim NewRotation As System.Drawing.RotateFlipType = CType(.IconRotation, System.Drawing.RotateFlipType)
				If NewRotation < 0 Then NewRotation = CType(ToolboxData(.JctType).UserDefaultRotation, System.Drawing.RotateFlipType)
				Dim NewIconIndex As Integer = .IconIndex
				If NewIconIndex < 0 Then NewIconIndex = ToolboxData(.JctType).UserDefaultIcon
				.GoJunction.Image.Image = GetJunctionIcon(CType(.JctType, JunctionTypeEnum), NewIconIndex, NewRotation, LabelColor, False)

            End With
        Next Index

        ' Calls replayed from the undo stack skip this block, so undo and redo record no second
        ' rotate action.
        If Not FromUndoStack Then
            UndoRedoManager.AddAction_RotateIcons(UndoRedoMgr.actionRotateIconDirectionEnum.actionRotateIconLeft, SelectedObjs.GetSelectedJctTags, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateIconLeft)
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        ' Marks the model unsaved without lowering a stronger state. A flag of
        ' modelNotSavedEraseOutputRequired stays as it is, and any other value becomes
        ' modelNotSavedDoNotEraseOutput.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

	End Sub
End Class
