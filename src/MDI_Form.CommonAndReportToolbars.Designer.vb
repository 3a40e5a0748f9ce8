Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Me.Search.Caption = "Search:"
        Me.Search.Edit = Me.RepositoryItemSearchControl1
        Me.Search.Id = 130
        Me.Search.Name = "Search"
        Me.Search.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.Search.Size = New System.Drawing.Size(200, 0)
        '
        'RepositoryItemSearchControl1
        '
        Me.RepositoryItemSearchControl1.AutoHeight = False
        Me.RepositoryItemSearchControl1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.RepositoryItemSearchControl1.DropDownRows = 20
        Me.RepositoryItemSearchControl1.Name = "RepositoryItemSearchControl1"
        Me.RepositoryItemSearchControl1.UseCtrlScroll = False
        '
        'tb_Common_SimMode
        '
        Me.tb_Common_SimMode.Caption = "Simulation Mode"
        Me.tb_Common_SimMode.Delimiter = False
        Me.tb_Common_SimMode.Id = 195
        Me.tb_Common_SimMode.Image = My.Resources.Resources.aft16_settings
        Me.tb_Common_SimMode.ImageOptions.Image = My.Resources.Resources.aft16_settings
        Me.tb_Common_SimMode.Name = "tb_Common_SimMode"
        Me.tb_Common_SimMode.Text = "Simulation Mode"
        Me.tb_Common_SimMode.UserData = Nothing
        '
        'tb_Common_SystemProperties
        '
        Me.tb_Common_SystemProperties.Caption = "Fluid Properties"
        Me.tb_Common_SystemProperties.Delimiter = False
        Me.tb_Common_SystemProperties.Id = 57
        Me.tb_Common_SystemProperties.Image = My.Resources.Resources.Beaker
        Me.tb_Common_SystemProperties.ImageOptions.Image = My.Resources.Resources.Beaker
        Me.tb_Common_SystemProperties.Name = "tb_Common_SystemProperties"
        Me.tb_Common_SystemProperties.Text = "Fluid Properties"
        Me.tb_Common_SystemProperties.UserData = Nothing
        '
        'tb_Common_Pulsation
        '
        Me.tb_Common_Pulsation.Caption = "Pulsation"
        Me.tb_Common_Pulsation.Delimiter = False
        Me.tb_Common_Pulsation.Id = 199
        Me.tb_Common_Pulsation.Image = My.Resources.Resources.aft16_wave_config
        Me.tb_Common_Pulsation.ImageOptions.Image = My.Resources.Resources.aft16_wave_config
        Me.tb_Common_Pulsation.Name = "tb_Common_Pulsation"
        Me.tb_Common_Pulsation.Text = "Pulsation"
        Me.tb_Common_Pulsation.UserData = Nothing
        '
        'tb_Common_Sectioning
        '
        Me.tb_Common_Sectioning.Caption = "Sectioning"
        Me.tb_Common_Sectioning.Delimiter = False
        Me.tb_Common_Sectioning.Id = 200
        Me.tb_Common_Sectioning.Image = My.Resources.Resources.Section_pipes
        Me.tb_Common_Sectioning.ImageOptions.Image = My.Resources.Resources.Section_pipes
        Me.tb_Common_Sectioning.Name = "tb_Common_Sectioning"
        Me.tb_Common_Sectioning.Text = "Sectioning"
        Me.tb_Common_Sectioning.UserData = Nothing
        '
        'tb_Common_MOCTransient
        '
        Me.tb_Common_MOCTransient.Caption = "MOC Transient"
        Me.tb_Common_MOCTransient.Delimiter = False
        Me.tb_Common_MOCTransient.Id = 201
        Me.tb_Common_MOCTransient.Image = My.Resources.Resources.ti_tb_Analysis_TransientControl
        Me.tb_Common_MOCTransient.ImageOptions.Image = My.Resources.Resources.ti_tb_Analysis_TransientControl
        Me.tb_Common_MOCTransient.Name = "tb_Common_MOCTransient"
        Me.tb_Common_MOCTransient.Text = "MOC Transient"
        Me.tb_Common_MOCTransient.UserData = Nothing
        '
        'tb_Common_Forces
        '
        Me.tb_Common_Forces.Caption = "Forces"
        Me.tb_Common_Forces.Delimiter = False
        Me.tb_Common_Forces.Id = 202
        Me.tb_Common_Forces.Image = My.Resources.Resources.ocForces16
        Me.tb_Common_Forces.ImageOptions.Image = My.Resources.Resources.ocForces16
        Me.tb_Common_Forces.Name = "tb_Common_Forces"
        Me.tb_Common_Forces.Text = "Forces"
        Me.tb_Common_Forces.UserData = Nothing
        '
        'tb_Common_SolCtrl
        '
        Me.tb_Common_SolCtrl.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        Me.tb_Common_SolCtrl.Caption = "<i>Arrow</i>™ Steady Solution"
        Me.tb_Common_SolCtrl.Delimiter = False
        Me.tb_Common_SolCtrl.Id = 196
        Me.tb_Common_SolCtrl.Image = My.Resources.Resources.ti_tb_Analysis_SolutionControl
        Me.tb_Common_SolCtrl.ImageOptions.Image = My.Resources.Resources.ti_tb_Analysis_SolutionControl
        Me.tb_Common_SolCtrl.Name = "tb_Common_SolCtrl"
        Me.tb_Common_SolCtrl.Text = "<i>Arrow</i>™ Steady Solution"
        Me.tb_Common_SolCtrl.UserData = Nothing
        '
        'tb_Common_MOCSteady
        '
        Me.tb_Common_MOCSteady.Caption = "MOC Steady Solution"
        Me.tb_Common_MOCSteady.Delimiter = False
        Me.tb_Common_MOCSteady.Id = 197
        Me.tb_Common_MOCSteady.Image = My.Resources.Resources.aft_16x16_Compare
        Me.tb_Common_MOCSteady.ImageOptions.Image = My.Resources.Resources.aft_16x16_Compare
        Me.tb_Common_MOCSteady.Name = "tb_Common_MOCSteady"
        Me.tb_Common_MOCSteady.Text = "MOC Steady Solution"
        Me.tb_Common_MOCSteady.UserData = Nothing
        '
        'tb_Common_EnvironmentalProps
        '
        Me.tb_Common_EnvironmentalProps.Caption = "Environmental Properties"
        Me.tb_Common_EnvironmentalProps.Delimiter = False
        Me.tb_Common_EnvironmentalProps.Id = 198
        Me.tb_Common_EnvironmentalProps.Image = My.Resources.Resources.aft16_Internet
        Me.tb_Common_EnvironmentalProps.ImageOptions.Image = My.Resources.Resources.aft16_Internet
        Me.tb_Common_EnvironmentalProps.Name = "tb_Common_EnvironmentalProps"
        Me.tb_Common_EnvironmentalProps.Text = "Environmental Properties"
        Me.tb_Common_EnvironmentalProps.UserData = Nothing
        '
        'tb_Common_AdvancedTransient
        '
        Me.tb_Common_AdvancedTransient.Caption = "Advanced Transient Parameters"
        Me.tb_Common_AdvancedTransient.Delimiter = False
        Me.tb_Common_AdvancedTransient.Id = 203
        Me.tb_Common_AdvancedTransient.Image = My.Resources.Resources.aft16_Function
        Me.tb_Common_AdvancedTransient.ImageOptions.Image = My.Resources.Resources.aft16_Function
        Me.tb_Common_AdvancedTransient.Name = "tb_Common_AdvancedTransient"
        Me.tb_Common_AdvancedTransient.Text = "Advanced Transient Parameters"
        Me.tb_Common_AdvancedTransient.UserData = Nothing
        '
        'TB_ParaComboEditItem
        '
        Me.TB_ParaComboEditItem.Caption = "Parametric Study"
        Me.TB_ParaComboEditItem.Edit = Me.TB_ParaRepoItemComboBox
        Me.TB_ParaComboEditItem.EditWidth = 100
        Me.TB_ParaComboEditItem.Id = 304
        Me.TB_ParaComboEditItem.Name = "TB_ParaComboEditItem"
        Me.TB_ParaComboEditItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'TB_ParaRepoItemComboBox
        '
        Me.TB_ParaRepoItemComboBox.AutoHeight = False
        Me.TB_ParaRepoItemComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TB_ParaRepoItemComboBox.Name = "TB_ParaRepoItemComboBox"
        Me.TB_ParaRepoItemComboBox.NullText = "None"
        Me.TB_ParaRepoItemComboBox.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'TB_ParaOpenSettings
        '
        Me.TB_ParaOpenSettings.Caption = "Parametric Settings"
        Me.TB_ParaOpenSettings.Delimiter = False
        Me.TB_ParaOpenSettings.Id = 305
        Me.TB_ParaOpenSettings.Image = My.Resources.Resources.aft16_settings
        Me.TB_ParaOpenSettings.ImageOptions.Image = My.Resources.Resources.aft16_settings
        Me.TB_ParaOpenSettings.Name = "TB_ParaOpenSettings"
        Me.TB_ParaOpenSettings.Text = "Parametric Settings"
        Me.TB_ParaOpenSettings.UserData = Nothing
        '
        'TB_ParaOpenViewer
        '
        Me.TB_ParaOpenViewer.Caption = "Open Parametric Data Viewer"
        Me.TB_ParaOpenViewer.Delimiter = False
        Me.TB_ParaOpenViewer.Id = 306
        Me.TB_ParaOpenViewer.Image = My.Resources.Resources.Parametric16
        Me.TB_ParaOpenViewer.ImageOptions.Image = My.Resources.Resources.Parametric16
        Me.TB_ParaOpenViewer.Name = "TB_ParaOpenViewer"
        Me.TB_ParaOpenViewer.Text = "Open Parametric Data Viewer"
        Me.TB_ParaOpenViewer.UserData = Nothing
        '
        'tb_Common_Run
        '
        Me.tb_Common_Run.Caption = "&Run Model..."
        Me.tb_Common_Run.Delimiter = False
        Me.tb_Common_Run.Id = 59
        Me.tb_Common_Run.Image = My.Resources.Resources.Run16Undefined
        Me.tb_Common_Run.ImageOptions.Image = My.Resources.Resources.Run16Undefined
        Me.tb_Common_Run.Name = "tb_Common_Run"
        Me.tb_Common_Run.Text = "&Run Model..."
        Me.tb_Common_Run.UserData = Nothing
        '
        'tsb_Visual_Report
        '
        Me.tsb_Visual_Report.BarName = "tsb_Visual_Report"
        Me.tsb_Visual_Report.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Visual_Report.DockCol = 0
        Me.tsb_Visual_Report.DockRow = 2
        Me.tsb_Visual_Report.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Visual_Report.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Visual_Report.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_VR_Control), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VR_LEGEND, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_VR_Create_Annotation), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VR_FONTS, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VR_FONT_INC, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VR_FONT_DEC), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_VR_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPointVR, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPanVR), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMagnifierVR)})
        Me.tsb_Visual_Report.OptionsBar.DrawDragBorder = False
        Me.tsb_Visual_Report.OptionsBar.MultiLine = True
        Me.tsb_Visual_Report.OptionsBar.UseWholeRow = True
        Me.tsb_Visual_Report.Text = "tsb_Visual_Report"
        Me.tsb_Visual_Report.Visible = False
        '
        'tb_VR_Control
        '
        Me.tb_VR_Control.Caption = "&Visual Report Control..."
        Me.tb_VR_Control.Delimiter = False
        Me.tb_VR_Control.Id = 60
        Me.tb_VR_Control.Image = My.Resources.Resources.aft16_eye_pencil
        Me.tb_VR_Control.ImageOptions.Image = My.Resources.Resources.aft16_eye_pencil
        Me.tb_VR_Control.Name = "tb_VR_Control"
        Me.tb_VR_Control.Text = "&Visual Report Control..."
        Me.tb_VR_Control.UserData = Nothing
        '
        'TB_VR_LEGEND
        '
        Me.TB_VR_LEGEND.Caption = "Legend"
        Me.TB_VR_LEGEND.Delimiter = False
        Me.TB_VR_LEGEND.Id = 61
        Me.TB_VR_LEGEND.Image = My.Resources.Resources.aft16_legend
        Me.TB_VR_LEGEND.ImageOptions.Image = My.Resources.Resources.aft16_legend
        Me.TB_VR_LEGEND.Name = "TB_VR_LEGEND"
        Me.TB_VR_LEGEND.Text = "Legend"
        Me.TB_VR_LEGEND.UserData = Nothing
        '
        'tb_VR_Create_Annotation
        '
        Me.tb_VR_Create_Annotation.Caption = "Create Ann&otation"
        Me.tb_VR_Create_Annotation.Delimiter = False
        Me.tb_VR_Create_Annotation.Id = 62
        Me.tb_VR_Create_Annotation.Image = My.Resources.Resources.aft16_Text_Box
        Me.tb_VR_Create_Annotation.ImageOptions.Image = My.Resources.Resources.aft16_Text_Box
        Me.tb_VR_Create_Annotation.Name = "tb_VR_Create_Annotation"
        Me.tb_VR_Create_Annotation.Text = "Create Ann&otation"
        Me.tb_VR_Create_Annotation.UserData = Nothing
        '
        'TB_VR_FONTS
        '
        Me.TB_VR_FONTS.Caption = "Fonts"
        Me.TB_VR_FONTS.Delimiter = False
        Me.TB_VR_FONTS.Id = 63
        Me.TB_VR_FONTS.Image = My.Resources.Resources.aft16_Font
        Me.TB_VR_FONTS.ImageOptions.Image = My.Resources.Resources.aft16_Font
        Me.TB_VR_FONTS.Name = "TB_VR_FONTS"
        Me.TB_VR_FONTS.Text = "Fonts"
        Me.TB_VR_FONTS.UserData = Nothing
        '
        'TB_VR_FONT_INC
        '
        Me.TB_VR_FONT_INC.Caption = "Font Increase"
        Me.TB_VR_FONT_INC.Delimiter = False
        Me.TB_VR_FONT_INC.Id = 64
        Me.TB_VR_FONT_INC.Image = My.Resources.Resources.aft16_Font_Enlarge
        Me.TB_VR_FONT_INC.ImageOptions.Image = My.Resources.Resources.aft16_Font_Enlarge
        Me.TB_VR_FONT_INC.Name = "TB_VR_FONT_INC"
        Me.TB_VR_FONT_INC.Text = "Font Increase"
        Me.TB_VR_FONT_INC.UserData = Nothing
        '
        'TB_VR_FONT_DEC
        '
        Me.TB_VR_FONT_DEC.Caption = "Font Decrease"
        Me.TB_VR_FONT_DEC.Delimiter = False
        Me.TB_VR_FONT_DEC.Id = 65
        Me.TB_VR_FONT_DEC.Image = My.Resources.Resources.aft16_Font_Reduce
        Me.TB_VR_FONT_DEC.ImageOptions.Image = My.Resources.Resources.aft16_Font_Reduce
        Me.TB_VR_FONT_DEC.Name = "TB_VR_FONT_DEC"
        Me.TB_VR_FONT_DEC.Text = "Font Decrease"
        Me.TB_VR_FONT_DEC.UserData = Nothing
        '
        'tb_VR_Copy
        '
        Me.tb_VR_Copy.Caption = "&Copy"
        Me.tb_VR_Copy.Delimiter = False
        Me.tb_VR_Copy.Id = 66
        Me.tb_VR_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_VR_Copy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_VR_Copy.Name = "tb_VR_Copy"
        Me.tb_VR_Copy.Text = "&Copy"
        Me.tb_VR_Copy.UserData = Nothing
        '
        'tsb_Optimization
        '
        Me.tsb_Optimization.BarName = "tsb_Optimization"
        Me.tsb_Optimization.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Optimization.DockCol = 0
        Me.tsb_Optimization.DockRow = 3
        Me.tsb_Optimization.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Optimization.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Optimization.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_OptimizationControlO), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_LinkSelectedPipesO), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_SelectLinkedPipesO), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ColorLinkedPipesO), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_OptimizationSummaryO), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_OptimizationAssistantO)})
        Me.tsb_Optimization.OptionsBar.DrawDragBorder = False
        Me.tsb_Optimization.OptionsBar.MultiLine = True
        Me.tsb_Optimization.OptionsBar.UseWholeRow = True
        Me.tsb_Optimization.Text = "tsb_Optimization"
        Me.tsb_Optimization.Visible = False
        '
        'tb_OptimizationControlO
        '
        Me.tb_OptimizationControlO.Caption = "O&ptimization Control..."
        Me.tb_OptimizationControlO.Delimiter = False
        Me.tb_OptimizationControlO.Id = 67
        Me.tb_OptimizationControlO.Image = My.Resources.Resources.aft16_Function
        Me.tb_OptimizationControlO.ImageOptions.Image = My.Resources.Resources.aft16_Function
        Me.tb_OptimizationControlO.Name = "tb_OptimizationControlO"
        Me.tb_OptimizationControlO.Text = "O&ptimization Control..."
        Me.tb_OptimizationControlO.UserData = Nothing
        '
        'tb_LinkSelectedPipesO
        '
        Me.tb_LinkSelectedPipesO.Caption = "&Link Selected Pipes..."
        Me.tb_LinkSelectedPipesO.Delimiter = False
        Me.tb_LinkSelectedPipesO.Id = 68
        Me.tb_LinkSelectedPipesO.Image = My.Resources.Resources.ti_tb_LinkSelectedPipesO
        Me.tb_LinkSelectedPipesO.ImageOptions.Image = My.Resources.Resources.ti_tb_LinkSelectedPipesO
        Me.tb_LinkSelectedPipesO.Name = "tb_LinkSelectedPipesO"
        Me.tb_LinkSelectedPipesO.Text = "&Link Selected Pipes..."
        Me.tb_LinkSelectedPipesO.UserData = Nothing
        '
        'tb_SelectLinkedPipesO
        '
        Me.tb_SelectLinkedPipesO.Caption = "Select Lin&ked Pipes"
        Me.tb_SelectLinkedPipesO.Delimiter = False
        Me.tb_SelectLinkedPipesO.Id = 69
        Me.tb_SelectLinkedPipesO.Image = My.Resources.Resources.ti_tb_SelectLinkedPipesO
        Me.tb_SelectLinkedPipesO.ImageOptions.Image = My.Resources.Resources.ti_tb_SelectLinkedPipesO
        Me.tb_SelectLinkedPipesO.Name = "tb_SelectLinkedPipesO"
        Me.tb_SelectLinkedPipesO.Text = "Select Lin&ked Pipes"
        Me.tb_SelectLinkedPipesO.UserData = Nothing
        '
        'tb_ColorLinkedPipesO
        '
        Me.tb_ColorLinkedPipesO.Caption = "Colo&r Linked Pipes"
        Me.tb_ColorLinkedPipesO.Delimiter = False
        Me.tb_ColorLinkedPipesO.Id = 70
        Me.tb_ColorLinkedPipesO.Image = My.Resources.Resources.ti_tb_ColorLinkedPipesO
        Me.tb_ColorLinkedPipesO.ImageOptions.Image = My.Resources.Resources.ti_tb_ColorLinkedPipesO
        Me.tb_ColorLinkedPipesO.Name = "tb_ColorLinkedPipesO"
        Me.tb_ColorLinkedPipesO.Text = "Colo&r Linked Pipes"
        Me.tb_ColorLinkedPipesO.UserData = Nothing
        '
        'tb_OptimizationSummaryO
        '
        Me.tb_OptimizationSummaryO.Caption = "&Optimization Summary..."
        Me.tb_OptimizationSummaryO.Delimiter = False
        Me.tb_OptimizationSummaryO.Id = 71
        Me.tb_OptimizationSummaryO.Image = My.Resources.Resources.ti_tb_OptimizationSummaryO
        Me.tb_OptimizationSummaryO.ImageOptions.Image = My.Resources.Resources.ti_tb_OptimizationSummaryO
        Me.tb_OptimizationSummaryO.Name = "tb_OptimizationSummaryO"
        Me.tb_OptimizationSummaryO.Text = "&Optimization Summary..."
        Me.tb_OptimizationSummaryO.UserData = Nothing
        '
        'tb_OptimizationAssistantO
        '
        Me.tb_OptimizationAssistantO.Caption = "Optimi&zation Assistant..."
        Me.tb_OptimizationAssistantO.Delimiter = False
        Me.tb_OptimizationAssistantO.Id = 72
        Me.tb_OptimizationAssistantO.Image = My.Resources.Resources.ti_tb_OptimizationAssistantO
        Me.tb_OptimizationAssistantO.ImageOptions.Image = My.Resources.Resources.ti_tb_OptimizationAssistantO
        Me.tb_OptimizationAssistantO.Name = "tb_OptimizationAssistantO"
        Me.tb_OptimizationAssistantO.Text = "Optimi&zation Assistant..."
        Me.tb_OptimizationAssistantO.UserData = Nothing
        '
        'tsb_GraphList
        '
        Me.tsb_GraphList.BarName = "tsb_GraphList"
        Me.tsb_GraphList.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_GraphList.DockCol = 0
        Me.tsb_GraphList.DockRow = 4
        Me.tsb_GraphList.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_GraphList.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_GraphList.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Load), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LoadInNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_AddNewGroup, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_PrintAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphMoveUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphMoveDown), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Rename, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphSetCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_delete), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_MovetoGroup)})
        Me.tsb_GraphList.OptionsBar.DrawDragBorder = False
        Me.tsb_GraphList.OptionsBar.MultiLine = True
        Me.tsb_GraphList.OptionsBar.UseWholeRow = True
        Me.tsb_GraphList.Text = "tsb_GraphList"
        Me.tsb_GraphList.Visible = False
        '
        'tb_gr_Load
        '
        Me.tb_gr_Load.Caption = "Load Graph Item in Current Tab"
        Me.tb_gr_Load.Delimiter = False
        Me.tb_gr_Load.Id = 14
        Me.tb_gr_Load.Image = My.Resources.Resources.aft16_GraphLoadTab
        Me.tb_gr_Load.ImageOptions.Image = My.Resources.Resources.aft16_GraphLoadTab
        Me.tb_gr_Load.Name = "tb_gr_Load"
        Me.tb_gr_Load.Text = "Load Graph Item in Current Tab"
        Me.tb_gr_Load.UserData = Nothing
        '
        'tb_gr_LoadInNewTab
        '
        Me.tb_gr_LoadInNewTab.Caption = "Load Graph Item in New Tab"
        Me.tb_gr_LoadInNewTab.Delimiter = False
        Me.tb_gr_LoadInNewTab.Id = 171
        Me.tb_gr_LoadInNewTab.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_gr_LoadInNewTab.ImageOptions.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_gr_LoadInNewTab.Name = "tb_gr_LoadInNewTab"
        Me.tb_gr_LoadInNewTab.Text = "Load Graph Item in New Tab"
        Me.tb_gr_LoadInNewTab.UserData = Nothing
        '
        'tb_gr_AddNewGroup
        '
        Me.tb_gr_AddNewGroup.Caption = "New Folder..."
        Me.tb_gr_AddNewGroup.Delimiter = False
        Me.tb_gr_AddNewGroup.Id = 170
        Me.tb_gr_AddNewGroup.Image = My.Resources.Resources.aft16_nodeinsert
        Me.tb_gr_AddNewGroup.ImageOptions.Image = My.Resources.Resources.aft16_nodeinsert
        Me.tb_gr_AddNewGroup.Name = "tb_gr_AddNewGroup"
        Me.tb_gr_AddNewGroup.Text = "New Folder..."
        Me.tb_gr_AddNewGroup.UserData = Nothing
        '
        'tb_gr_PrintAll
        '
        Me.tb_gr_PrintAll.Caption = "Print Preview All Graphs in Folder..."
        Me.tb_gr_PrintAll.Delimiter = False
        Me.tb_gr_PrintAll.Id = 212
        Me.tb_gr_PrintAll.Image = My.Resources.Resources.aft16_PrintGraph
        Me.tb_gr_PrintAll.ImageOptions.Image = My.Resources.Resources.aft16_PrintGraph
        Me.tb_gr_PrintAll.Name = "tb_gr_PrintAll"
        Me.tb_gr_PrintAll.Text = "Print Preview All Graphs in Folder..."
        Me.tb_gr_PrintAll.UserData = Nothing
        '
        'tb_gr_GraphMoveUp
        '
        Me.tb_gr_GraphMoveUp.Caption = "Move Graph Up"
        Me.tb_gr_GraphMoveUp.Delimiter = False
        Me.tb_gr_GraphMoveUp.Id = 210
        Me.tb_gr_GraphMoveUp.Image = My.Resources.Resources.aft16_Arrowblueup
        Me.tb_gr_GraphMoveUp.ImageOptions.Image = My.Resources.Resources.aft16_Arrowblueup
        Me.tb_gr_GraphMoveUp.Name = "tb_gr_GraphMoveUp"
        Me.tb_gr_GraphMoveUp.Text = "Move Graph Up"
        Me.tb_gr_GraphMoveUp.UserData = Nothing
        '
        'tb_gr_GraphMoveDown
        '
        Me.tb_gr_GraphMoveDown.Caption = "Move Graph Down"
        Me.tb_gr_GraphMoveDown.Delimiter = False
        Me.tb_gr_GraphMoveDown.Id = 211
        Me.tb_gr_GraphMoveDown.Image = My.Resources.Resources.aft16_Arrowbluedown
        Me.tb_gr_GraphMoveDown.ImageOptions.Image = My.Resources.Resources.aft16_Arrowbluedown
        Me.tb_gr_GraphMoveDown.Name = "tb_gr_GraphMoveDown"
        Me.tb_gr_GraphMoveDown.Text = "Move Graph Down"
        Me.tb_gr_GraphMoveDown.UserData = Nothing
        '
        'tb_Gr_Rename
        '
        Me.tb_Gr_Rename.Caption = "Rename Graph..."
        Me.tb_Gr_Rename.Delimiter = False
        Me.tb_Gr_Rename.Id = 15
        Me.tb_Gr_Rename.Image = My.Resources.Resources.aft16_Label_Rename
        Me.tb_Gr_Rename.ImageOptions.Image = My.Resources.Resources.aft16_Label_Rename
        Me.tb_Gr_Rename.Name = "tb_Gr_Rename"
        Me.tb_Gr_Rename.Text = "Rename Graph..."
        Me.tb_Gr_Rename.UserData = Nothing
        '
        'tb_gr_GraphSetCopy
        '
        Me.tb_gr_GraphSetCopy.Caption = "Duplicate Graph..."
        Me.tb_gr_GraphSetCopy.Delimiter = False
        Me.tb_gr_GraphSetCopy.Id = 209
        Me.tb_gr_GraphSetCopy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_gr_GraphSetCopy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_gr_GraphSetCopy.Name = "tb_gr_GraphSetCopy"
        Me.tb_gr_GraphSetCopy.Text = "Duplicate Graph..."
        Me.tb_gr_GraphSetCopy.UserData = Nothing
        '
        'tb_gr_delete
        '
        Me.tb_gr_delete.Caption = "Delete Graph"
        Me.tb_gr_delete.Delimiter = False
        Me.tb_gr_delete.Id = 16
        Me.tb_gr_delete.Image = My.Resources.Resources.aft16_Delete
        Me.tb_gr_delete.ImageOptions.Image = My.Resources.Resources.aft16_Delete
        Me.tb_gr_delete.Name = "tb_gr_delete"
        Me.tb_gr_delete.Text = "Delete Graph"
        Me.tb_gr_delete.UserData = Nothing
        '
        'tb_gr_MovetoGroup
        '
        Me.tb_gr_MovetoGroup.Caption = "Move To Folder"
        Me.tb_gr_MovetoGroup.Delimiter = False
        Me.tb_gr_MovetoGroup.Id = 59
        Me.tb_gr_MovetoGroup.Image = My.Resources.Resources.MoveItem
        Me.tb_gr_MovetoGroup.ImageOptions.Image = My.Resources.Resources.MoveItem
        Me.tb_gr_MovetoGroup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_NewGroup)})
        Me.tb_gr_MovetoGroup.Name = "tb_gr_MovetoGroup"
        Me.tb_gr_MovetoGroup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tb_gr_MovetoGroup.Text = "Move To Folder"
        Me.tb_gr_MovetoGroup.UserData = Nothing
        '
        'tb_gr_NewGroup
        '
        Me.tb_gr_NewGroup.Caption = "Move to New Folder..."
        Me.tb_gr_NewGroup.Delimiter = False
        Me.tb_gr_NewGroup.Id = 168
        Me.tb_gr_NewGroup.Image = Nothing
        Me.tb_gr_NewGroup.Name = "tb_gr_NewGroup"
        Me.tb_gr_NewGroup.Text = "Move to New Folder..."
        Me.tb_gr_NewGroup.UserData = Nothing
        '
        'tsb_Graph_Results
        '
        Me.tsb_Graph_Results.BarName = "tsb_Graph_Results"
        Me.tsb_Graph_Results.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Graph_Results.DockCol = 0
        Me.tsb_Graph_Results.DockRow = 5
        Me.tsb_Graph_Results.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Graph_Results.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Graph_Results.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_SelectGraphData, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FormatQuick, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_FormatDetail), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_HotSpot, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Legend), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_CopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Label, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_ShowJctOverlay, True)})
        Me.tsb_Graph_Results.OptionsBar.DrawDragBorder = False
        Me.tsb_Graph_Results.OptionsBar.MultiLine = True
        Me.tsb_Graph_Results.OptionsBar.UseWholeRow = True
        Me.tsb_Graph_Results.Text = "tsb_Graph_Results"
        Me.tsb_Graph_Results.Visible = False
        '
        'tb_GR_SelectGraphData
        '
        Me.tb_GR_SelectGraphData.Caption = "Select &Graph Parameters..."
        Me.tb_GR_SelectGraphData.Delimiter = False
        Me.tb_GR_SelectGraphData.Id = 10
        Me.tb_GR_SelectGraphData.Image = My.Resources.Resources.aft16_table_edit
        Me.tb_GR_SelectGraphData.ImageOptions.Image = My.Resources.Resources.aft16_table_edit
        Me.tb_GR_SelectGraphData.Name = "tb_GR_SelectGraphData"
        Me.tb_GR_SelectGraphData.Text = "Select &Graph Parameters..."
        Me.tb_GR_SelectGraphData.UserData = Nothing
        '
        'tb_GR_FormatDetail
        '
        Me.tb_GR_FormatDetail.Caption = "Detailed Graph &Formatting"
        Me.tb_GR_FormatDetail.Delimiter = False
        Me.tb_GR_FormatDetail.Id = 81
        Me.tb_GR_FormatDetail.Image = My.Resources.Resources.aft16_chart_bar_edit
        Me.tb_GR_FormatDetail.ImageOptions.Image = My.Resources.Resources.aft16_chart_bar_edit
        Me.tb_GR_FormatDetail.Name = "tb_GR_FormatDetail"
        Me.tb_GR_FormatDetail.Text = "Detailed Graph &Formatting"
        Me.tb_GR_FormatDetail.UserData = Nothing
        '
        'tb_GR_HotSpot
        '
        Me.tb_GR_HotSpot.Caption = "&Hot Spot on Graph"
        Me.tb_GR_HotSpot.Delimiter = False
        Me.tb_GR_HotSpot.Id = 82
        Me.tb_GR_HotSpot.Image = My.Resources.Resources.aft16_chart_line
        Me.tb_GR_HotSpot.ImageOptions.Image = My.Resources.Resources.aft16_chart_line
        Me.tb_GR_HotSpot.Name = "tb_GR_HotSpot"
        Me.tb_GR_HotSpot.Text = "&Hot Spot on Graph"
        Me.tb_GR_HotSpot.UserData = Nothing
        '
        'tb_gr_ShowData
        '
        Me.tb_gr_ShowData.Caption = "Show Data"
        Me.tb_gr_ShowData.Delimiter = False
        Me.tb_gr_ShowData.Id = 83
        Me.tb_gr_ShowData.Image = My.Resources.Resources.aft16_text_columns
        Me.tb_gr_ShowData.ImageOptions.Image = My.Resources.Resources.aft16_text_columns
        Me.tb_gr_ShowData.Name = "tb_gr_ShowData"
        Me.tb_gr_ShowData.Text = "Show Data"
        Me.tb_gr_ShowData.UserData = Nothing
        '
        'tb_GR_Legend
        '
        Me.tb_GR_Legend.Caption = "Show/Hide Legend"
        Me.tb_GR_Legend.Delimiter = False
        Me.tb_GR_Legend.Id = 84
        Me.tb_GR_Legend.Image = My.Resources.Resources.aft16_legend
        Me.tb_GR_Legend.ImageOptions.Image = My.Resources.Resources.aft16_legend
        Me.tb_GR_Legend.Name = "tb_GR_Legend"
        Me.tb_GR_Legend.Text = "Show/Hide Legend"
        Me.tb_GR_Legend.UserData = Nothing
        '
        'tb_GR_Copy
        '
        Me.tb_GR_Copy.Caption = "&Copy"
        Me.tb_GR_Copy.Delimiter = False
        Me.tb_GR_Copy.Id = 85
        Me.tb_GR_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_GR_Copy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_GR_Copy.Name = "tb_GR_Copy"
        Me.tb_GR_Copy.Text = "&Copy"
        Me.tb_GR_Copy.UserData = Nothing
        '
        'tb_GR_CopyData
        '
        Me.tb_GR_CopyData.Caption = "Copy &X-Y Data"
        Me.tb_GR_CopyData.Delimiter = False
        Me.tb_GR_CopyData.Id = 86
        Me.tb_GR_CopyData.Image = My.Resources.Resources.aft16_database_copy
        Me.tb_GR_CopyData.ImageOptions.Image = My.Resources.Resources.aft16_database_copy
        Me.tb_GR_CopyData.Name = "tb_GR_CopyData"
        Me.tb_GR_CopyData.Text = "Copy &X-Y Data"
        Me.tb_GR_CopyData.UserData = Nothing
        '
        'tb_Gr_Label
        '
        Me.tb_Gr_Label.Caption = "Create Annotation"
        Me.tb_Gr_Label.Delimiter = False
        Me.tb_Gr_Label.Id = 87
        Me.tb_Gr_Label.Image = My.Resources.Resources.aft16_LabelText
        Me.tb_Gr_Label.ImageOptions.Image = My.Resources.Resources.aft16_LabelText
        Me.tb_Gr_Label.Name = "tb_Gr_Label"
        Me.tb_Gr_Label.Text = "Create Annotation"
        Me.tb_Gr_Label.UserData = Nothing
        '
        'tb_Gr_ShowJctOverlay
        '
        Me.tb_Gr_ShowJctOverlay.Caption = "Show/Hde Juncton Overlay"
        Me.tb_Gr_ShowJctOverlay.Delimiter = False
        Me.tb_Gr_ShowJctOverlay.Id = 88
        Me.tb_Gr_ShowJctOverlay.Image = My.Resources.Resources.aft16_jctnotSelect
        Me.tb_Gr_ShowJctOverlay.ImageOptions.Image = My.Resources.Resources.aft16_jctnotSelect
        Me.tb_Gr_ShowJctOverlay.Name = "tb_Gr_ShowJctOverlay"
        Me.tb_Gr_ShowJctOverlay.Text = "Show/Hde Juncton Overlay"
        Me.tb_Gr_ShowJctOverlay.UserData = Nothing
        '
        'tsb_Input
        '
        Me.tsb_Input.BarName = "tsb_Input"
        Me.tsb_Input.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Input.DockCol = 0
        Me.tsb_Input.DockRow = 6
        Me.tsb_Input.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Input.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Input.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_modelData), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_Global), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ModelDataPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ModelDataCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ExpandAllInput)})
        Me.tsb_Input.OptionsBar.DrawDragBorder = False
        Me.tsb_Input.OptionsBar.MultiLine = True
        Me.tsb_Input.OptionsBar.UseWholeRow = True
        Me.tsb_Input.Text = "tsb_Input"
        Me.tsb_Input.Visible = False
        '
        'tb_modelData
        '
        Me.tb_modelData.Caption = "Model Data Control..."
        Me.tb_modelData.Delimiter = False
        Me.tb_modelData.Id = 17
        Me.tb_modelData.Image = My.Resources.Resources.aft16_Notebook_Blue_Edit
        Me.tb_modelData.ImageOptions.Image = My.Resources.Resources.aft16_Notebook_Blue_Edit
        Me.tb_modelData.Name = "tb_modelData"
        Me.tb_modelData.Text = "Model Data Control..."
        Me.tb_modelData.UserData = Nothing
        '
        'ts_Edit_Global
        '
        Me.ts_Edit_Global.Caption = "Global Edit"
        Me.ts_Edit_Global.Delimiter = False
        Me.ts_Edit_Global.Id = 60
        Me.ts_Edit_Global.Image = My.Resources.Resources.aft16_globaledit
        Me.ts_Edit_Global.ImageOptions.Image = My.Resources.Resources.aft16_globaledit
        Me.ts_Edit_Global.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GE_GlobalPipeEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Global_Junction)})
        Me.ts_Edit_Global.Name = "ts_Edit_Global"
        Me.ts_Edit_Global.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_Edit_Global.Text = "Global Edit"
        Me.ts_Edit_Global.UserData = Nothing
        '
        'tb_GE_GlobalPipeEdit
        '
        Me.tb_GE_GlobalPipeEdit.Caption = "&Global Pipe Edit..."
        Me.tb_GE_GlobalPipeEdit.Delimiter = False
        Me.tb_GE_GlobalPipeEdit.Id = 1
        Me.tb_GE_GlobalPipeEdit.Image = Nothing
        Me.tb_GE_GlobalPipeEdit.Name = "tb_GE_GlobalPipeEdit"
        Me.tb_GE_GlobalPipeEdit.Text = "&Global Pipe Edit..."
        Me.tb_GE_GlobalPipeEdit.UserData = Nothing
        '
        'tb_ModelDataPrint
        '
        Me.tb_ModelDataPrint.Caption = "Model Data Print Content..."
        Me.tb_ModelDataPrint.Delimiter = False
        Me.tb_ModelDataPrint.Id = 18
        Me.tb_ModelDataPrint.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_ModelDataPrint.ImageOptions.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_ModelDataPrint.Name = "tb_ModelDataPrint"
        Me.tb_ModelDataPrint.Text = "Model Data Print Content..."
        Me.tb_ModelDataPrint.UserData = Nothing
        '
        'tb_ModelDataCopy
        '
        Me.tb_ModelDataCopy.Caption = "Copy Data..."
        Me.tb_ModelDataCopy.Delimiter = False
        Me.tb_ModelDataCopy.Id = 19
        Me.tb_ModelDataCopy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_ModelDataCopy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_ModelDataCopy.Name = "tb_ModelDataCopy"
        Me.tb_ModelDataCopy.Text = "Copy Data..."
        Me.tb_ModelDataCopy.UserData = Nothing
        '
        'tb_ExpandAllInput
        '
        Me.tb_ExpandAllInput.Caption = "Expand All Tabs"
        Me.tb_ExpandAllInput.Delimiter = False
        Me.tb_ExpandAllInput.Id = 20
        Me.tb_ExpandAllInput.Image = My.Resources.Resources.aft16_stack
        Me.tb_ExpandAllInput.ImageOptions.Image = My.Resources.Resources.aft16_stack
        Me.tb_ExpandAllInput.Name = "tb_ExpandAllInput"
        Me.tb_ExpandAllInput.Text = "Expand All Tabs"
        Me.tb_ExpandAllInput.UserData = Nothing
        '
        'tsb_Output
        '
        Me.tsb_Output.BarName = "tsb_Output"
        Me.tsb_Output.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Output.DockCol = 0
        Me.tsb_Output.DockRow = 7
        Me.tsb_Output.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Output.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Output.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_OutputControl), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_PrintFormatOutput, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_SortOutput), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_TransferResultsToInitial, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_SuggestPump, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Output_GenerateOptimizedScenario, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ExpandAllOutput)})
        Me.tsb_Output.OptionsBar.DrawDragBorder = False
        Me.tsb_Output.OptionsBar.MultiLine = True
        Me.tsb_Output.OptionsBar.UseWholeRow = True
        Me.tsb_Output.Text = "tsb_Output"
        Me.tsb_Output.Visible = False
        '
        'tb_Output_OutputControl
        '
        Me.tb_Output_OutputControl.Caption = "&Output Control..."
        Me.tb_Output_OutputControl.Delimiter = False
        Me.tb_Output_OutputControl.Id = 73
        Me.tb_Output_OutputControl.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.tb_Output_OutputControl.ImageOptions.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.tb_Output_OutputControl.Name = "tb_Output_OutputControl"
        Me.tb_Output_OutputControl.Text = "&Output Control..."
        Me.tb_Output_OutputControl.UserData = Nothing
        '
        'tb_Output_PrintFormatOutput
        '
        Me.tb_Output_PrintFormatOutput.Caption = "Output &Print Settings..."
        Me.tb_Output_PrintFormatOutput.Delimiter = False
        Me.tb_Output_PrintFormatOutput.Id = 74
        Me.tb_Output_PrintFormatOutput.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_Output_PrintFormatOutput.ImageOptions.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_Output_PrintFormatOutput.Name = "tb_Output_PrintFormatOutput"
        Me.tb_Output_PrintFormatOutput.Text = "Output &Print Settings..."
        Me.tb_Output_PrintFormatOutput.UserData = Nothing
        '
        'tb_Output_SortOutput
        '
        Me.tb_Output_SortOutput.Caption = "&Sort Table By..."
        Me.tb_Output_SortOutput.Delimiter = False
        Me.tb_Output_SortOutput.Id = 75
        Me.tb_Output_SortOutput.Image = My.Resources.Resources.aft16_Sort_A_to_Z
        Me.tb_Output_SortOutput.ImageOptions.Image = My.Resources.Resources.aft16_Sort_A_to_Z
        Me.tb_Output_SortOutput.Name = "tb_Output_SortOutput"
        Me.tb_Output_SortOutput.Text = "&Sort Table By..."
        Me.tb_Output_SortOutput.UserData = Nothing
        '
        'tb_Output_TransferResultsToInitial
        '
        Me.tb_Output_TransferResultsToInitial.Caption = "Trans&fer Results to Initial Guesses"
        Me.tb_Output_TransferResultsToInitial.Delimiter = False
        Me.tb_Output_TransferResultsToInitial.Id = 76
        Me.tb_Output_TransferResultsToInitial.Image = My.Resources.Resources.aft16_pin
        Me.tb_Output_TransferResultsToInitial.ImageOptions.Image = My.Resources.Resources.aft16_pin
        Me.tb_Output_TransferResultsToInitial.Name = "tb_Output_TransferResultsToInitial"
        Me.tb_Output_TransferResultsToInitial.Text = "Trans&fer Results to Initial Guesses"
        Me.tb_Output_TransferResultsToInitial.UserData = Nothing
        '
        'tb_Output_SuggestPump
        '
        Me.tb_Output_SuggestPump.Caption = "Suggest &Pump..."
        Me.tb_Output_SuggestPump.Delimiter = False
        Me.tb_Output_SuggestPump.Id = 77
        Me.tb_Output_SuggestPump.Image = My.Resources.Resources.ti_tb_Output_SuggestPump
        Me.tb_Output_SuggestPump.ImageOptions.Image = My.Resources.Resources.ti_tb_Output_SuggestPump
        Me.tb_Output_SuggestPump.Name = "tb_Output_SuggestPump"
        Me.tb_Output_SuggestPump.Text = "Suggest &Pump..."
        Me.tb_Output_SuggestPump.UserData = Nothing
        '
        'tb_Output_Copy
        '
        Me.tb_Output_Copy.Caption = "&Copy"
        Me.tb_Output_Copy.Delimiter = False
        Me.tb_Output_Copy.Id = 78
        Me.tb_Output_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_Output_Copy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_Output_Copy.Name = "tb_Output_Copy"
        Me.tb_Output_Copy.Text = "&Copy"
        Me.tb_Output_Copy.UserData = Nothing
        '
        'tb_Output_GenerateOptimizedScenario
        '
        Me.tb_Output_GenerateOptimizedScenario.Caption = "Ge&nerate Disconnected Scenario..."
        Me.tb_Output_GenerateOptimizedScenario.Delimiter = False
        Me.tb_Output_GenerateOptimizedScenario.Id = 79
        Me.tb_Output_GenerateOptimizedScenario.Image = My.Resources.Resources.ti_tb_Output_GenerateOptimizedScenario
        Me.tb_Output_GenerateOptimizedScenario.ImageOptions.Image = My.Resources.Resources.ti_tb_Output_GenerateOptimizedScenario
        Me.tb_Output_GenerateOptimizedScenario.Name = "tb_Output_GenerateOptimizedScenario"
        Me.tb_Output_GenerateOptimizedScenario.Text = "Ge&nerate Disconnected Scenario..."
        Me.tb_Output_GenerateOptimizedScenario.UserData = Nothing
        '
        'tb_ExpandAllOutput
        '
        Me.tb_ExpandAllOutput.Caption = "Expand All Tabs"
        Me.tb_ExpandAllOutput.Delimiter = False
        Me.tb_ExpandAllOutput.Id = 80
        Me.tb_ExpandAllOutput.Image = My.Resources.Resources.aft16_stack
        Me.tb_ExpandAllOutput.ImageOptions.Image = My.Resources.Resources.aft16_stack
        Me.tb_ExpandAllOutput.Name = "tb_ExpandAllOutput"
        Me.tb_ExpandAllOutput.Text = "Expand All Tabs"
        Me.tb_ExpandAllOutput.UserData = Nothing
        '
        'tsb_Workspace
        '
        Me.tsb_Workspace.BarName = "tsb_Workspace"
        Me.tsb_Workspace.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Workspace.DockCol = 0
        Me.tsb_Workspace.DockRow = 8
        Me.tsb_Workspace.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Workspace.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Workspace.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbWrkspaceHints), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Undo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Redo), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Cut), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Copy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Paste), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Duplicate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Delete), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_Global), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPan), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Find), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Ws_FontIncrease, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Ws_FontDecrease), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Reverse, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_RotateIconsLeft, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_RotateIconsRight), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_lock), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_SelectIcon), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_LastView, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Flow_Path, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Arrange_Segments, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Align), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_OPENSPEC, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_Button_SpecialConditions), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_ListUndefinedObjects), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_status), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_ToggleTimeSlider), New DevExpress.XtraBars.LinkPersistInfo(Me.TGL_SimpleLayersView), New DevExpress.XtraBars.LinkPersistInfo(Me.txt_LayersON), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_EnableLayers)})
        Me.tsb_Workspace.OptionsBar.DrawDragBorder = False
        Me.tsb_Workspace.OptionsBar.MultiLine = True
        Me.tsb_Workspace.OptionsBar.UseWholeRow = True
        Me.tsb_Workspace.Text = "tsb_Workspace"
        Me.tsb_Workspace.Visible = False
        '
        'tbWrkspaceHints
        '
        Me.tbWrkspaceHints.Caption = "Hints"
        Me.tbWrkspaceHints.Delimiter = False
        Me.tbWrkspaceHints.Id = 21
        Me.tbWrkspaceHints.Image = My.Resources.Resources.aft16_Help
        Me.tbWrkspaceHints.ImageOptions.Image = My.Resources.Resources.aft16_Help
        Me.tbWrkspaceHints.Name = "tbWrkspaceHints"
        Me.tbWrkspaceHints.Text = "Hints"
        Me.tbWrkspaceHints.UserData = Nothing
        '
        'tb_Workspace_Cut
        '
        Me.tb_Workspace_Cut.Caption = "Cu&t (Ctrl+X)"
        Me.tb_Workspace_Cut.Delimiter = False
        Me.tb_Workspace_Cut.Id = 23
        Me.tb_Workspace_Cut.Image = My.Resources.Resources.aft16_Cut
        Me.tb_Workspace_Cut.ImageOptions.Image = My.Resources.Resources.aft16_Cut
        Me.tb_Workspace_Cut.Name = "tb_Workspace_Cut"
        Me.tb_Workspace_Cut.Text = "Cu&t (Ctrl+X)"
        Me.tb_Workspace_Cut.UserData = Nothing
        '
        'tb_Workspace_Copy
        '
        Me.tb_Workspace_Copy.Caption = "&Copy (Ctrl+C)"
        Me.tb_Workspace_Copy.Delimiter = False
        Me.tb_Workspace_Copy.Id = 24
        Me.tb_Workspace_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_Workspace_Copy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.tb_Workspace_Copy.Name = "tb_Workspace_Copy"
        Me.tb_Workspace_Copy.Text = "&Copy (Ctrl+C)"
        Me.tb_Workspace_Copy.UserData = Nothing
        '
        'tb_Workspace_Duplicate
        '
        Me.tb_Workspace_Duplicate.Caption = "Dupl&icate (Ctrl+D)"
        Me.tb_Workspace_Duplicate.Delimiter = False
        Me.tb_Workspace_Duplicate.Id = 25
        Me.tb_Workspace_Duplicate.Image = My.Resources.Resources.aft16_dupe
    End Sub

End Class
