' Menu handlers on the main form for arranging the workspace, opening database and developer
' tools, and switching the main window in and out of the pre-paste and renumber modes. Moving
' objects to their parent scenario and resetting labels both ask the user, through a radio-button
' dialog, whether to act on everything or only on the selection. They then write the new positions
' or label flags straight into the pipe and junction objects. Locking happens in three places:
' SetForPrePaste, SetAppEnabled and SetForRenumber each flip toolbar, child-window and
' dock-document activation together. The renumber wizard must be entered through
' MNU_EditRenumberWizard, which records the layer visibility and notes which label parameters it
' added; SetForRenumber(False) later reads those fields and the saved zoom and position to undo
' the changes.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies each chosen junction's and pipe's workspace geometry from its parent scenario, then
    ''' rebuilds connections and reports the change as a move-to-parent action.
    ''' RearrangingPipesAndJcts is held True for the whole run and cleared on both the cancel path
    ''' and the normal end.
    ''' </summary>
    Friend Sub MNU_ArrangeSetLocationsToParent()
        RearrangingPipesAndJcts = True
        Dim ParentScenIdx As Integer		
        Dim tempDbl As Double
        Dim tempStr As String
        Dim errval As Integer
        
        ' Get user choice of what to reset
        Dim GeneralOptionForm As New General_RadioButtons_Form
        With GeneralOptionForm
            .Text = "Set Pipe and Junction Locations To Parent"
            .LBL_GeneralOptions.Text = "Reset pipe and junctions to locations in parent scenario"
            .NumOptions = 2
            .OPT_GeneralOptions_Option1.Text = "Reset All Pipes and Junctions"
            .OPT_GeneralOptions_Option2.Text = "Reset Currently Selected Pipes and Junctions"
            .OPT_GeneralOptions_Option1.Checked = True
            .ArrangeForm()
            .HelpID = 52
            ' Any result other than OK, including closing the dialog, clears the flag and leaves
            ' every object untouched.
            Dim Result As System.Windows.Forms.DialogResult = .ShowDialog()
            If Result <> Windows.Forms.DialogResult.OK Then
                RearrangingPipesAndJcts = False
                Exit Sub
            End If
            Dim PipeList As New List(Of Integer)
            Dim JctList As New List(Of Integer)
            ' Option 0 takes every index from 1 up to the maximum; with MaxPipeIndex = 3 the pipe
            ' list is 1, 2, 3. Index 0 is never listed because PipeObj(0) is reused below as a
            ' scratch pipe.
            Select Case .OptChosen
                Case 0
                    For PipeIdx As Integer = 1 To MaxPipeIndex
                        PipeList.Add(PipeIdx)
                    Next
                    For JctIdx As Integer = 1 To MaxJctIndex
                        JctList.Add(JctIdx)
                    Next
                Case 1
                    ' Option 1 reads the selection through its 1-based accessors. With nothing
                    ' selected both lists stay empty, so no object changes, but SelectionMoved is
                    ' still called at the end.
                    For i As Integer = 1 To SelectedObjs.NumSelectedPipes
                        PipeList.Add(SelectedObjs.GetSelectedPipe(i))
                    Next
                    For i As Integer = 1 To SelectedObjs.NumSelectedJcts
                        JctList.Add(SelectedObjs.GetSelectedJct(i))
                    Next
            End Select
            For Each JctIdx In JctList
                ' The first argument picks the object kind (1 for junctions, 2 for pipes here) and
                ' the Number identifies the object. Only a positive result means a parent record
                ' exists; otherwise the junction keeps its current place.
                ParentScenIdx = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(JctIdx).Number)
                If ParentScenIdx > 0 Then
                    ComponentData.ScenarioMgr.GetParentJctInfo(ParentScenIdx, tempDbl, tempStr)
                    ' The shared AllJctTypeObj is switched to this junction's type before parsing,
                    ' so the parent's text is read with that type's layout. Only label, center and
                    ' image-size fields are copied back, and the junction's other data is left as
                    ' it is.
                    errval = AllJctTypeObj.SetInternalToJctType(JctObj(JctIdx).JctType)
                    AllJctTypeObj.ParseData(tempStr, True, appNumbers.appNumberCurrent, 0)
                    JctObj(JctIdx).WSLabelDefaultLocation = AllJctTypeObj.WSLabelDefaultLocation
                    JctObj(JctIdx).LabelX = AllJctTypeObj.LabelX
                    JctObj(JctIdx).LabelY = AllJctTypeObj.LabelY
                    JctObj(JctIdx).CenterX = AllJctTypeObj.CenterX
                    JctObj(JctIdx).CenterY = AllJctTypeObj.CenterY
                    JctObj(JctIdx).ImageSize = AllJctTypeObj.ImageSize
                End If
            Next
            For Each PipeIdx In PipeList
                ParentScenIdx = ComponentData.ScenarioMgr.FindParentArrayIndex(2, PipeObj(PipeIdx).Number)
                If ParentScenIdx > 0 Then
                    ComponentData.ScenarioMgr.GetParentPipeInfo(ParentScenIdx, tempDbl, tempStr)
                    ' A new Pipe_Cls goes into slot 0 for every pipe, so no value parsed from an
                    ' earlier parent can leak into this one.
                    PipeObj(0) = Nothing
                    PipeObj(0) = New Pipe_Cls
                    PipeObj(0).ParseData(tempStr, appNumbers.appNumberCurrent, 0)
                    PipeObj(PipeIdx).WSLabelDefaultLocation = PipeObj(0).WSLabelDefaultLocation
                    ' The value copied from the parent is overwritten with True straight away, so
                    ' every reset pipe gets its label at the default spot before UpdateLabel
                    ' redraws it.
                    PipeObj(PipeIdx).WSLabelDefaultLocation = True
                    PipeObj(PipeIdx).UpdateLabel()
                    'Vertex points set to parent vertex points
                    DirectCast(PipeObj(PipeIdx).GoPipe.RealLink, Northwoods.Go.GoStroke).ClearPoints()
                    With PipeObj(0)
                        PipeObj(PipeIdx).VertexType = .VertexType
                        For i As Integer = 1 To .NumVerticies
                            DirectCast(PipeObj(PipeIdx).GoPipe.RealLink, Northwoods.Go.GoStroke).AddPoint(New System.Drawing.PointF(.Xwksp(i), .Ywksp(i)))
                        Next
                    End With
                End If
            Next
            'Connects assembled
            For Each PipeIdx In PipeList
                ' Connections are rebuilt only after every pipe and junction has its final
                ' position, with pipes first and junctions second.
                PipeObj(PipeIdx).SetConnectedJcts(True)
            Next
            For Each JctIdx In JctList
                JctObj(JctIdx).SetConnectedPipes(True)
            Next
        End With
        ' The flag is cleared before SelectionMoved runs, so that call sees the rearrangement as
        ' finished.
        RearrangingPipesAndJcts = False
        SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetMoveToParent)
    End Sub
	
    Friend Sub MNU_DatabaseCostDatabaseCreate()
        CostDBCreate()
    End Sub
	
	Friend Sub MNU_DatabaseSuggestPump()
		' The pump suggestion dialog opens only when the count at component-type index 17 is
		' positive. Otherwise nothing happens and no message is shown.
		If ComponentData.NumberOfComponentTypes(17) > 0 Then
			Dim PumpSuggest_F As New PumpSuggestForm
			PumpSuggest_F.ShowDialog(Me)
		Else
			'No pumps in current scenario
		End If
	End Sub
	
	Friend Sub MNU_DatabaseLibraryManager()
		Dim PipeDiamLib_F As New LibraryMgr_Form(LibraryMgr_Form.LibrarySection.LibraryBrowser)
		' The wait cursor is set after the form is built and stays on through the modal ShowDialog
		' call; the default cursor comes back only when the dialog closes.
		Me.Cursor = Cursors.WaitCursor
		PipeDiamLib_F.ShowDialog()
		Me.Cursor = Cursors.Default
	End Sub
	
    Friend Sub MNU_DevClearArchive()
        ComponentData.ScenarioMgr.ClearCurrentArchive(False, False)
    End Sub
	
	Friend Sub MNU_DevDOTPrint()
		' Flips the menu check mark, then copies the new state into DOTPrint so that the flag and
		' the menu always agree.
		FORMMenus.TB_DEVELOPER_OPT_DOTPRINT.Checked = Not (FORMMenus.TB_DEVELOPER_OPT_DOTPRINT.Checked)
		DOTPrint = FORMMenus.TB_DEVELOPER_OPT_DOTPRINT.Checked
	End Sub
	
	Friend Sub MNU_DevEnableToolbars()
        PrimaryWindowTools.EnableAllToolbarItems()
	End Sub
	
	Friend Sub MNU_DevLabelIndex()
	End Sub
	
    ''' <summary>
    ''' Resets junction and pipe labels to their default locations, either for all objects or only
    ''' for the current selection.
    ''' </summary>
    Friend Sub MNU_ArrangeResetLabels()
        'Allow user to reset junction and pipe labels
        Dim GeneralOptionForm As New General_RadioButtons_Form
        With GeneralOptionForm
            .Text = "Reset Label Locations"
            .LBL_GeneralOptions.Text = "Reset pipe and junction labels to default locations"
            .NumOptions = 2
            .OPT_GeneralOptions_Option1.Text = "Reset All Labels"
            .OPT_GeneralOptions_Option2.Text = "Reset Labels For Currently Selected Pipes and Junctions"
            .OPT_GeneralOptions_Option1.Checked = True
            .ArrangeForm()
            .HelpID = 52
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Option 0 passes False and option 1 passes True; the loops below
                ' act on whatever the two selected-object lists hold after this call.
                Select Case .OptChosen
                    Case 0
                        FORMWorkspace.DiagramWS.AFTBoundsCompute(False)
                    Case 1
                        FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
                End Select
                ' Every junction view in the selected list gets the default-location flag and a
                ' label redraw. Pipes get the same treatment in the next loop.
                For Each JctView As AFTView_Junction In FORMWorkspace.DiagramWS.AFTListJunctionsSelected
                    JctView.AFTJunction.WSLabelDefaultLocation = True
                    JctView.AFTJunction.UpdateJctLabel()
                Next
                For Each PipeView As AFTView_Pipe In FORMWorkspace.DiagramWS.AFTListPipesSelected
                    PipeView.AFTPipe.WSLabelDefaultLocation = True
                    PipeView.AFTPipe.UpdateLabel()
                Next

            End If
        End With
    End Sub
	
	Friend Sub MNU_Dev_UnloadABRMenu()
	End Sub
	
	Friend Sub MNU_DevDefaultToolbar()
        ' The error trap is active only when EXE_Mode is True. In that mode, an error raised while
        ' reading PathObj(9) leaves Err.Number set, and the check below picks it up.
        If EXE_Mode Then On Error Resume Next
        Dim ToolbarFileName, Msg As String
		ToolbarFileName = PathObj(9).FileNameAndPath
		' SuppressToolbarComboEvent stays True until after ChangeVisibleToolbars has run, on both
		' the error path and the normal path.
		SuppressToolbarComboEvent = True
		' A positive Err.Number causes a missing-file message showing the path that was read.
		' Either way, the visible toolbars are refreshed afterwards.
		If Err.Number > 0 Then
			Msg = "Could not reset. Default toolbar file '" & ToolbarFileName & "' was not found."
			ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		Else
            For AFTTBIdx As Integer = 1 To NumRENVEVIAToolbars - 4 'Skip the renumber, Pressure sensor, tank temperature and Renumber ToolBar
            Next
		End If
		PrimaryWindowTools.ChangeVisibleToolbars()
		SuppressToolbarComboEvent = False
	End Sub
	
	Friend Sub MNU_ViewAnnotationManager()
		' The manager opens only when at least one annotation exists; otherwise the user gets a
		' warning message.
		If ComponentData.AnnotationMgr.NumAnnotations > 0 Then
			Dim AnnotationMgr_F As New AnnotationMgr_Form 
			AnnotationMgr_F.ShowDialog(Me)
		Else
			ShowMessage("There are no annotations defined.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
		End If
	End Sub
	
	''' <summary>
	''' Locks (Locked = True) or unlocks the main window around a paste. Input, output, graph and
	''' visual windows, the top tabs, workspace controls and dock-document activation all take the
	''' opposite of Locked, and the workspace mode switches between pre-paste and none.
	''' </summary>
	Public Sub SetForPrePaste(ByVal Locked As Boolean)
		Dim tab As DevExpress.XtraTab.XtraTabPage 
		Dim ctl As Control
		
		tab = FORMMDIControls.tabTop.SelectedTabPage
		FORMMDIControls.tabTop.Enabled = Not (Locked)
		FORMInput.Enabled = Not Locked		
        FORMOutput.Enabled = Not Locked
        FORMGraph.Enabled = Not Locked
        FormGraphTabber.Enabled = Not Locked
        FORMVisual.Enabled = Not Locked
		' The diagram panel, the workspace diagram and any DocumentsHost are skipped, so the user
		' can still place the paste while everything else is disabled.
		For Each ctl In FORMWorkspace.Controls
			If ctl Is FORMWorkspace.pnlDiagram Or ctl Is FORMWorkspace.DiagramWS Or TypeOf ctl Is DocumentsHost Then
				'leave enabled
			Else
				ctl.Enabled = Not Locked
			End If
		Next ctl
		' DockPanel2 and DiagramWS are enabled unconditionally after the loop, whatever state the
		' loop left them in.
		FORMWorkspace.DockPanel2.Enabled = True
		FORMWorkspace.DiagramWS.Enabled = True
        If Not Locked Then
            ' The same six dock documents are toggled together, and this block is repeated in
            ' SetAppEnabled and SetForRenumber. A new primary window has to be added to all three
            ' places.
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        Else
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        End If
        If Locked Then
            FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModePrepaste)

        Else
            FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
        End If
	End Sub
	
    ''' <summary>
    ''' Unlike SetForPrePaste, this only switches the two toolbars and dock-document activation; it
    ''' leaves the child forms' Enabled state alone.
    ''' </summary>
    Public Sub SetAppEnabled(ByVal allow As Boolean)
        'This routine is meant to enable/disable the main app when doing application utility screens
        AFTBarEnable(FORMMDI.ts_Main, allow)
        AFTBarEnable(FORMMDI.tsb_Common, allow)
        If allow Then
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        Else
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        End If
    End Sub
	''' <summary>
	''' Enters (Allow = True) or leaves renumber mode. It swaps the workspace diagram for the
	''' renumber diagram, locks the rest of the application, and on exit restores the view, layer
	''' visibility and label parameters that MNU_EditRenumberWizard recorded.
	''' </summary>
	Public Sub SetForRenumber(ByVal Allow As Boolean)
		Dim tab As DevExpress.XtraTab.XtraTabPage 
		Dim ctl As Control		
		
		' In renumber mode only the Renumber tab is shown, and the Scenario, Properties and Layers
		' tabs are hidden. GraphList and TransientObject are hidden whichever way the mode goes,
		' and Overview and Checklist are disabled rather than hidden.
		FORMMDIControls.tbRenumber.PageVisible = Allow
		FORMMDIControls.tbScenario.PageVisible = Not Allow
		FORMMDIControls.tbGraphList.PageVisible = False
		FORMMDIControls.tbTransientObject.PageVisible = False
		FORMMDIControls.tbProperties.PageVisible = Not Allow
		FORMMDIControls.tbLayers.PageVisible = Not Allow
		FORMMDIControls.tbOverview.Enabled = Not Allow
		FORMMDIControls.tbChecklist.Enabled = Not Allow
		
        FORMInput.Enabled = Not Allow
        FORMOutput.Enabled = Not Allow
        FORMGraph.Enabled = Not Allow
        FormGraphTabber.Enabled = Not Allow
        FORMVisual.Enabled = Not Allow
		' Here the renumber diagram is the one spared, instead of the workspace diagram used in
		' SetForPrePaste.
		For Each ctl In FORMWorkspace.Controls
			If ctl Is FORMWorkspace.pnlDiagram Or ctl Is FORMWorkspace.DiagramRenumber Or TypeOf ctl Is DocumentsHost Then
				'leave enabled
			Else
				ctl.Enabled = Not Allow
			End If
		Next ctl
        AFTBarEnable(FORMMDI.ts_Main, Not Allow)
        AFTBarEnable(FORMMDI.tsb_Common, Not Allow)
        ' The sense is inverted compared with SetAppEnabled: Allow = True means renumbering is on,
        ' so activation is turned off.
        If Not Allow Then
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        Else
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        End If
		If Allow Then
            FORMWorkspace.DiagramRenumber.Visible = True
            FORMWorkspace.DiagramRenumber.Enabled = True
            ' The renumber diagram observes the workspace diagram and copies its scale and
            ' position, so it opens on the same view. The workspace diagram is then hidden behind
            ' it.
            FORMWorkspace.DiagramRenumber.Observed = FORMWorkspace.DiagramWS
			FORMWorkspace.DiagramRenumber.DocScale = FORMWorkspace.DiagramWS.DocScale
			FORMWorkspace.DiagramRenumber.DocPosition = FORMWorkspace.DiagramWS.DocPosition
			FORMWorkspace.DiagramRenumber.Dock = DockStyle.Fill
			FORMWorkspace.DiagramRenumber.BringToFront()
			FORMWorkspace.DiagramWS.Visible = False
			' The center and scale saved here are the only source used to restore the workspace
			' view when renumber mode ends.
			lastloc = FORMWorkspace.DiagramWS.DocExtentCenter
			lastzoom = FORMWorkspace.DiagramWS.DocScale
			
			FORMWorkspace.DiagramRenumber.OverviewRect.Size = CType(New Size(0, 0), System.Drawing.SizeF)
			' Tag changes are cleared on every entry, so earlier renumber sessions do not carry
			' over.
			Renumberer.ClearTagChanges()
		Else
			FORMWorkspace.DiagramRenumber.Visible = False
            FORMWorkspace.DiagramRenumber.Enabled = False
            FORMWorkspace.DiagramWS.Visible = True
			' Restores the workspace view from the center and scale saved on entry: the saved
			' point is assigned as TopLeft, then the view is rescaled around it.
			FORMWorkspace.DiagramWS.Document.TopLeft = lastloc
			FORMWorkspace.DiagramWS.RescaleWithCenter(lastzoom, lastloc)
            
            ' Puts the All Objects Layer back to the visibility recorded when the wizard was
            ' opened, and accepts the change on both the row and the dataset.
            For Each LayerRecord As Workspace_Layers_DS.LayerRow In _
            WorkspaceLayersDS.Layer.Select("LayerName = '[All Objects Layer]'")
				LayerRecord.LayerVisible = BaseLayerStateOnRenumberWizEntry
                LayerRecord.AcceptChanges()
            Next
            WorkspaceLayersDS.AcceptChanges()
            'Remove renumber numbers
            If RemovePipeNumberParam Then
                DisplayTextSpecByLayer(1).PipeParameterCombinations.Remove(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None"))
                RemovePipeNumberParam = False
            End If
            If RemoveJctNumberParam Then DisplayTextSpecByLayer(1).JunctionParameterCombinations.Remove(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 2, "None"))
            ApplyCurrentLayersToWorkspace()
        End If
	End Sub
	
	''' <summary>
	''' Opens the renumber wizard. It forces the All Objects Layer visible, adds pipe and junction
	''' number text to layer 1 when missing, and records both so that SetForRenumber(False) can undo
	''' them.
	''' </summary>
	Friend Sub MNU_EditRenumberWizard()
        ' The warning appears only when the current scenario number is above 1 and the wizard
        ' button is not already checked. A False return means the user cancelled, and nothing is
        ' changed.
        If ComponentData.ScenarioMgr.CurrentNumber > 1 And Not (FORMMenus.tb_Edit_RenumberWizard.Checked) Then
            If Not RenumberWarning() Then
                Exit Sub 'user cancel
            End If
        End If 'If ScenarioMgr.CurrentNumber > 1 And Not (FORMMenus.TB_Edit_RenumberWizard.Checked) Then
		' When UserCancelCheck returns True, no layer, label or mode change is made.
		If Not Graphics.UserCancelCheck(False, False) Then
            For Each LayerRecord As Workspace_Layers_DS.LayerRow In _
                WorkspaceLayersDS.Layer.Select("LayerName = '[All Objects Layer]'")
                ' The visibility is saved before it is forced to True; SetForRenumber(False)
                ' writes this saved value back.
                BaseLayerStateOnRenumberWizEntry = LayerRecord.LayerVisible
                LayerRecord.LayerVisible = True
                LayerRecord.AcceptChanges()
            Next
            WorkspaceLayersDS.AcceptChanges()
            'Add renumber numbers if they aren't there
            RemovePipeNumberParam = False
            RemoveJctNumberParam = False
            ' A layer-1 entry is created when absent, so the Contains and Add calls below always
            ' have a specification to work on.
            If Not DisplayTextSpecByLayer.ContainsKey(1) Then
                DisplayTextSpecByLayer.Add(1, New LayerDisplayTextSpecification)
            End If
            ' Contains is given a newly built ParameterCombination, so this check and the Remove
            ' in SetForRenumber both depend on how that type compares for equality. The flag
            ' records only an addition made here.
            If Not DisplayTextSpecByLayer(1).PipeParameterCombinations.Contains(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None")) Then
                DisplayTextSpecByLayer(1).PipeParameterCombinations.Add(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial, 2, "None"))
                RemovePipeNumberParam = True
            End If
            If Not DisplayTextSpecByLayer(1).JunctionParameterCombinations.Contains(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 2, "None")) Then
                DisplayTextSpecByLayer(1).JunctionParameterCombinations.Add(New ParameterCombination(ComponentData.OutputParamGroupEnum.paramGroupJctSpecial, 2, "None"))
                RemoveJctNumberParam = True
            End If
            ' Layers and text parameters are applied before renumber mode is switched on, so the
            ' numbers are already drawn when the renumber diagram starts observing the workspace.
            ApplyCurrentLayersToWorkspace()
            LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
			SetForRenumber(True)
		End If 'If Not UserCancelCheck() Then
	End Sub
	
End Class
