' Builds the main window's docked child forms and side-panel tools once, embedding each form into
' a DevExpress dock panel or tab page by removing its border and making it non-top-level.
' InitializeMainForms is the entry point: on its first call it creates every child form, fills the
' graph icon list, seeds the graph groups and wires the side tabs; later calls only reload the
' workspace form. InitializeGraphForms separately rebuilds the graph data and graph formatting
' panels. ShowWindow and ShowControl are the shared helpers that do the embedding.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form
	
	Public Sub InitializeMainForms()
		
		' On repeat calls only the workspace form's load handler reruns and every other form from
		' the first call is reused; the lines after End If run on every call and need those forms
		' to exist.
		If MainFormsLoaded = True Then
			'just load the workspace form
			FORMWorkspace.Form_Load(Nothing, Nothing)
		Else
		
		' The flag is set before any form is built, so if a later step throws, later calls still
		' take the reload path.
		MainFormsLoaded = True
		
		' The dock layer is hidden and the tabbed view batches its updates until EndUpdate at the
		' end of this branch, so layout is not redone for each window added; BeginUpdate and
		' EndUpdate must stay paired.
		DockLayer.Visible = False
        DockLayer.TabbedView1.BeginUpdate()
        'create the docking objects
        DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Image = My.Resources.aft16_hammer
        DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Image = My.Resources.aft16_Notebook_Blue_Details
        DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Image = My.Resources.aft16_Datasheet_View
        DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Image = My.Resources.aft16_chart_curve
		DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Image = My.Resources.aft16_eye
		DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Image = My.Resources.aft16_Ruler

        FORMWorkspace = New Workspace_Form
        ' ShowWindow copies the form's Text into the panel caption, so each form must be
        ' constructed before it is placed.
        Call ShowWindow(FORMWorkspace, DockLayer.DockPanel1)

        FORMInput = New ModelData_Form
        FORMOutput = New Output_Form
        Call ShowWindow(FORMInput, DockLayer.DockPanel2)
        Call ShowWindow(FORMOutput, DockLayer.DockPanel3)

        FormGraphTabber = New GraphTabber_Form
        FORMGraph = New Graph_UC
        ' FORMGraphChild refers to the same graph control as FORMGraph; the control is shown here,
        ' but only the tabber form is docked.
        FORMGraphChild = FORMGraph
        FORMGraph.Dock = System.Windows.Forms.DockStyle.Fill

        FORMGraph.Show()
        Call ShowWindow(FormGraphTabber, DockLayer.DockPanel4)

		FORMVisual = New VisualReport_Form
		Call ShowWindow(FORMVisual, DockLayer.DockPanel5)
		FORMSizingPanel = New SizingConfigPanel_Form
		Call ShowWindow(FORMSizingPanel, DockLayer.DockPanel6)
		
		'initialize the graph annotation form
		FORMMDIControls.MdiControlsGraph1.pnlPFA.Controls.Add(FORMMDI.GraphAnnotationProperties)
		' The annotation properties fill their panel but start hidden.
		FORMMDI.GraphAnnotationProperties.Dock = System.Windows.Forms.DockStyle.Fill
		FORMMDI.GraphAnnotationProperties.Visible = False
		
		'WORKSPACE MANAGER INITIALS
		ScenarioMgrControl1 = New CodeBase.ScenarioMgr_UC
		' Same embedding steps as ShowWindow, but the target is a tab page of the side controls
		' form rather than a dock panel.
		ScenarioMgrControl1.Dock = System.Windows.Forms.DockStyle.Fill
		ScenarioMgrControl1.TopLevel = False
		ScenarioMgrControl1.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		FORMMDIControls.tbScenario.Controls.Add(ScenarioMgrControl1)
		ScenarioMgrControl1.Show()
		
		WrkspaceObjProps1 = New CodeBase.WkspcObjUndefined_Form
		WrkspaceObjProps1.Dock = System.Windows.Forms.DockStyle.Fill
		WrkspaceObjProps1.TopLevel = False
		WrkspaceObjProps1.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		FORMMDIControls.tbProperties.Controls.Add(WrkspaceObjProps1)
		WrkspaceObjProps1.Show()


		WorkspaceLayers = New Workspace_Layers_UC
		WorkspaceLayers.Dock = System.Windows.Forms.DockStyle.Fill
		FORMMDIControls.tbLayers.Controls.Add(WorkspaceLayers)

		Read_INI_DisplayTextPipeDefaults()
		Read_INI_DisplayTextJctDefaults()
		
		' Initialize runs only after the pipe and junction display text defaults have been read
		' from the INI.
		WorkspaceLayers.Initialize()
		WorkspaceLayers.Show()
		
		'GRAPH INITIALS
		GraphIconsUnloaded = 0
		' Offsets into GraphIcons for each icon state; each state's block has 13 slots, and a
		' color's position within its block is added to the offset. For example, the third color
		' (red) in the changed state is 26 + 2 = 28. Multi-scenario icons start at 39 and follow
		' the same layout: red, changed, multi-scenario is 39 + 26 + 2 = 67. Inserting or removing
		' an image shifts every later index.
		GraphIconsloaded = 13
		GraphIconsChanged = 26
		GraphIconsMultiScenario = 39
		
		' Color depth is set before any image is added, since changing it on a filled ImageList
		' discards the images already in it.
		GraphIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
		GraphIcons.Images.Add(My.Resources.aft16_sqGreenX)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrownX)
		GraphIcons.Images.Add(My.Resources.aft16_sqRedX)
		GraphIcons.Images.Add(My.Resources.aft16_sqblackX)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurpleX)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrangeX)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblueX)
		GraphIcons.Images.Add(My.Resources.aft16_sqblueX)
		GraphIcons.Images.Add(My.Resources.aft16_sqPinkX)
		GraphIcons.Images.Add(My.Resources.aft16_sqOliveX)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeX)
		' The repeated image fills slot 11, so the block keeps 13 entries and the slots that
		' follow stay aligned with the offsets.
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeX)
		GraphIcons.Images.Add(My.Resources.aft16_graphfolderX)
		
		GraphIcons.Images.Add(My.Resources.aft16_sqGreen)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrown)
		GraphIcons.Images.Add(My.Resources.aft16_sqRed)
		GraphIcons.Images.Add(My.Resources.aft16_sqblack)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurple)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrange)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblue)
		GraphIcons.Images.Add(My.Resources.aft16_sqblue)
		GraphIcons.Images.Add(My.Resources.aft16_sqPink)
		GraphIcons.Images.Add(My.Resources.aft16_sqOlive)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrange)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrange)
		GraphIcons.Images.Add(My.Resources.aft16_graphfolder)
		
		GraphIcons.Images.Add(My.Resources.aft16_sqGreenedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrownedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqRededit)
		GraphIcons.Images.Add(My.Resources.aft16_sqblackedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurpleedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrangeedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblueedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqblueedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqPinkedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqOliveedit)
		' This block has only 12 color images; the multi-folder image after it takes index 38 and
		' completes the block.
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangedit)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangedit)
		
		GraphIcons.Images.Add(My.Resources.aft16_graphfoldermulti)

		GraphIcons.Images.Add(My.Resources.aft16_sqGreenXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrownXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqRedXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblackXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurpleXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrangeXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblueXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblueXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqPinkXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOliveXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeXMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeXMS)
		GraphIcons.Images.Add(My.Resources.aft16_graphfolder)
		
		GraphIcons.Images.Add(My.Resources.aft16_sqGreenMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrownMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqRedMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblackMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurpleMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrangeMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblueMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblueMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqPinkMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOliveMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeMS)
		GraphIcons.Images.Add(My.Resources.aft16_graphfolder)
		
		GraphIcons.Images.Add(My.Resources.aft16_sqGreeneditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqbrowneditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqRededitMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblackeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqpurpleeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOrangeeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqdarkblueeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqblueeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqPinkeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqOliveeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeditMS)
		GraphIcons.Images.Add(My.Resources.aft16_sqDarkOrangeditMS)
		
		GraphIcons.Images.Add(My.Resources.aft16_graphfoldermulti)
		
		'added v2.00
		GraphIcons.Images.Add(My.Resources.aft16_sqGreenOOD)
		' The two images added last sit at indexes 78 and 79, past all the state blocks.
		GraphIcons.Images.Add(My.Resources.aft16_sqGreenXOOD)
		GraphList = New GraphList_Form
		GraphList.Dock = System.Windows.Forms.DockStyle.Fill
		GraphList.TopLevel = False
		GraphList.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		FORMMDIControls.MdiControlsGraph1.DockPanel1.Controls.Add(GraphList)
		' The one-pixel top padding offsets the list from the panel's top edge.
		GraphList.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
		GraphList.BringToFront()
		GraphList.Show()
		
		' Graph groups are reset to a single default group shown as My Graphs, and graph sets are
		' emptied.
		CurrentGraphGroups.Clear()
		
		Dim NewGroup As New CGraphGroup("")
		NewGroup.DisplayName = "My Graphs"
		CurrentGraphGroups.Add("", NewGroup)
		
		CurrentGraphSets.Clear()

		Renumberer = New Renumber_UC
		Renumberer.Dock = System.Windows.Forms.DockStyle.Fill
		Renumberer.TopLevel = False
		Renumberer.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		' Renumbering defaults: next number 1, increment 1, junctions only, automatic conflict
		' handling. The tab itself is hidden below.
		Renumberer.TXT_NextNumber.Text = 1 'added v1.5.0
		Renumberer.TXT_RenumberIncrement.Text = 1 'added v1.53
		Renumberer.OPT_ObjectRenumber_JctOnly.Checked = True 'added v1.53
		Renumberer.OPT_RenumberConflict_Automatic.Checked = True 'added v1.53
		FORMMDIControls.tbRenumber.Controls.Add(Renumberer)
		Renumberer.Show()
		FORMMDIControls.tbRenumber.PageVisible = False

		' InitializeOverview must create FormOverview before it is added to the tab.
		InitializeOverview()
		FORMMDIControls.tbOverview.Controls.Add(FormOverview)
		FormOverview.Show()
		
		' The scenario tab is selected before the controls form is placed in its dock panel.
		FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
		Call ShowControl(FORMMDIControls)
		
		' The graph tabber is cleared while the dock layer is still hidden and updates are still
		' batched.
		Call FormGraphTabber.ClearGraphs(True, False)
        DockLayer.TabbedView1.EndUpdate()
        DockLayer.Visible = True
		End If

		' Alerts are shown and the powered-by labels hidden on every call, including repeat calls.
		FORMMDI.DisplayAlerts()
		FORMWorkspace.AftLabelPoweredBy1.Visibility = BarItemVisibility.Never
		FORMInput.AftLabelPoweredBy1.Visibility = BarItemVisibility.Never
		FORMOutput.RenveviaLabelPoweredBy1.Visibility = BarItemVisibility.Never
		FORMVisual.AftLabelPoweredBy1.Visibility = BarItemVisibility.Never
		FormGraphTabber.AftLabelPoweredBy1.Visibility = BarItemVisibility.Never
	End Sub
	''' <summary>
	''' Safe to call more than once: the target panels are cleared first, the graph data form is
	''' reused if it exists, and the formatting form is disposed and recreated.
	''' </summary>
	Public Sub InitializeGraphForms()
		FORMMDIControls.MdiControlsGraph1.Dockpanel2.Controls.Clear()
		If FORMGraphData Is Nothing Then
			FORMGraphData = New GraphData_Form
		End If
		FORMGraphData.TopLevel = False
		FORMGraphData.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		FORMGraphData.Dock = System.Windows.Forms.DockStyle.Fill
		FORMMDIControls.MdiControlsGraph1.Dockpanel2.Controls.Add(FORMGraphData)
		FORMGraphData.SendToBack()
		' After SendToBack then BringToFront, the form ends at the front of the panel's z-order.
		FORMGraphData.BringToFront()
		FORMGraphData.Show()

		' Init runs only after the form is embedded and shown.
		FORMGraphData.Init()

		FORMMDIControls.MdiControlsGraph1.dockpanel3.Controls.Clear()
		If FORMGraphFormatting IsNot Nothing Then FORMGraphFormatting.Dispose()
		FORMGraphFormatting = New GraphFormat_Form
		FORMGraphFormatting.TopLevel = False
		FORMGraphFormatting.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		FORMGraphFormatting.Dock = System.Windows.Forms.DockStyle.Fill
		FORMMDIControls.MdiControlsGraph1.dockpanel3.Controls.Add(FORMGraphFormatting)
		FORMGraphFormatting.SendToBack()
		FORMGraphFormatting.BringToFront()
		FORMGraphFormatting.Show()
	End Sub
    
    ''' <summary>
    ''' Empty handler; any pane resize wired to it does nothing.
    ''' </summary>
    Public Sub PaneResize(ByVal o As Object, ByVal e As System.EventArgs)
		
	End Sub

    ''' <summary>
    ''' The tab text and caption take the form's Text at this moment; this method does not carry
    ''' later changes to Text over to the panel.
    ''' </summary>
    Public Sub ShowWindow(ByRef w As System.Windows.Forms.Form, ByVal DockPanel As DevExpress.XtraBars.Docking.DockPanel)
        w.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        w.TopLevel = False
        w.Show()
        w.Dock = System.Windows.Forms.DockStyle.Fill

        DockPanel.TabText = w.Text
        DockPanel.Text = w.Text
        DockPanel.Controls.Add(w)


    End Sub
	
	''' <summary>
	''' Unlike ShowWindow, the form is not docked but given a fixed size from the panel's current
	''' size. For a 300x500 panel the form sits at (-1,-1) and is 306x502, spilling past the panel
	''' edges; nothing here resizes it when the panel later changes size.
	''' </summary>
	Public Sub ShowControl(ByRef w As System.Windows.Forms.Form)
		w.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		w.TopLevel = False
		w.Show()
		
		DockLayer.DockPanelScenario.Controls.Add(w)
		
        w.Dock = DockStyle.None
		
		w.Left = - 1
		w.Top = - 1
		w.Width = DockLayer.DockPanelScenario.Width + 6
		w.Height = DockLayer.DockPanelScenario.Height + 2


    End Sub

End Class
