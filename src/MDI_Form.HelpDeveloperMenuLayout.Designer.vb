Partial Class MDI_Form
	Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Me.tb_Arrange_ScaleFlipWorkspace.Image = My.Resources.Resources.aft16_flip
        Me.tb_Arrange_ScaleFlipWorkspace.ImageOptions.Image = CType(My.Resources.Resources.aft16_flip, System.Drawing.Image)
        Me.tb_Arrange_ScaleFlipWorkspace.Name = "tb_Arrange_ScaleFlipWorkspace"
        Me.tb_Arrange_ScaleFlipWorkspace.Text = "S&cale/Flip Workspace..."
        Me.tb_Arrange_ScaleFlipWorkspace.UserData = Nothing
        '
        'tb_Arrange_SetLocationsToParent
        '
        Me.tb_Arrange_SetLocationsToParent.Caption = "&Set Pipe and Junction Locations to Parent..."
        Me.tb_Arrange_SetLocationsToParent.Delimiter = False
        Me.tb_Arrange_SetLocationsToParent.Id = 3
        Me.tb_Arrange_SetLocationsToParent.Image = Nothing
        Me.tb_Arrange_SetLocationsToParent.Name = "tb_Arrange_SetLocationsToParent"
        Me.tb_Arrange_SetLocationsToParent.Text = "&Set Pipe and Junction Locations to Parent..."
        Me.tb_Arrange_SetLocationsToParent.UserData = Nothing
        '
        'tb_Arrange_ResetLabels
        '
        Me.tb_Arrange_ResetLabels.Caption = "Reset La&bel Locations..."
        Me.tb_Arrange_ResetLabels.Delimiter = False
        Me.tb_Arrange_ResetLabels.Id = 3
        Me.tb_Arrange_ResetLabels.Image = My.Resources.Resources.aft16_Control_Button_Reset
        Me.tb_Arrange_ResetLabels.ImageOptions.Image = CType(My.Resources.Resources.aft16_Control_Button_Reset, System.Drawing.Image)
        Me.tb_Arrange_ResetLabels.Name = "tb_Arrange_ResetLabels"
        Me.tb_Arrange_ResetLabels.Text = "Reset La&bel Locations..."
        Me.tb_Arrange_ResetLabels.UserData = Nothing
        '
        'ts_sm_Arrange_Segments
        '
        Me.ts_sm_Arrange_Segments.Caption = "Add/Remove &Segments"
        Me.ts_sm_Arrange_Segments.Delimiter = False
        Me.ts_sm_Arrange_Segments.Id = 51
        Me.ts_sm_Arrange_Segments.Image = My.Resources.Resources.ti_tb_Workspace_AddRemoveSegment
        Me.ts_sm_Arrange_Segments.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Workspace_AddRemoveSegment, System.Drawing.Image)
        Me.ts_sm_Arrange_Segments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL)})
        Me.ts_sm_Arrange_Segments.Name = "ts_sm_Arrange_Segments"
        Me.ts_sm_Arrange_Segments.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_sm_Arrange_Segments.Text = "Add/Remove &Segments"
        Me.ts_sm_Arrange_Segments.UserData = Nothing
        '
        'tb_Arrange_lock
        '
        Me.tb_Arrange_lock.Caption = "Loc&k Object"
        Me.tb_Arrange_lock.Delimiter = False
        Me.tb_Arrange_lock.Id = 3
        Me.tb_Arrange_lock.Image = My.Resources.Resources.ti_tb_Arrange_lock
        Me.tb_Arrange_lock.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Arrange_lock, System.Drawing.Image)
        Me.tb_Arrange_lock.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.tb_Arrange_lock.Name = "tb_Arrange_lock"
        Me.tb_Arrange_lock.Text = "Loc&k Object"
        Me.tb_Arrange_lock.UserData = Nothing
        '
        'tb_Arrange_ReverseDirection
        '
        Me.tb_Arrange_ReverseDirection.Caption = "Reverse &Direction"
        Me.tb_Arrange_ReverseDirection.Delimiter = False
        Me.tb_Arrange_ReverseDirection.Id = 3
        Me.tb_Arrange_ReverseDirection.Image = My.Resources.Resources.aft16_reverse
        Me.tb_Arrange_ReverseDirection.ImageOptions.Image = CType(My.Resources.Resources.aft16_reverse, System.Drawing.Image)
        Me.tb_Arrange_ReverseDirection.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tb_Arrange_ReverseDirection.Name = "tb_Arrange_ReverseDirection"
        Me.tb_Arrange_ReverseDirection.Text = "Reverse &Direction"
        Me.tb_Arrange_ReverseDirection.UserData = Nothing
        '
        'ts_Window
        '
        Me.ts_Window.Caption = "&Window"
        Me.ts_Window.Delimiter = False
        Me.ts_Window.Id = 53
        Me.ts_Window.Image = Nothing
        Me.ts_Window.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_Workspace), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_Sizing), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_ModelData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_Output, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_GraphResults), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Window_VisualReport)})
        Me.ts_Window.Name = "ts_Window"
        Me.ts_Window.Text = "&Window"
        Me.ts_Window.UserData = Nothing
        '
        'tb_Window_Workspace
        '
        Me.tb_Window_Workspace.Caption = "&Workspace"
        Me.tb_Window_Workspace.Delimiter = False
        Me.tb_Window_Workspace.Id = 2
        Me.tb_Window_Workspace.Image = My.Resources.Resources.aft16_hammer
        Me.tb_Window_Workspace.ImageOptions.Image = CType(My.Resources.Resources.aft16_hammer, System.Drawing.Image)
        Me.tb_Window_Workspace.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W)
        Me.tb_Window_Workspace.Name = "tb_Window_Workspace"
        Me.tb_Window_Workspace.Text = "&Workspace"
        Me.tb_Window_Workspace.UserData = Nothing
        '
        'tb_Window_Sizing
        '
        Me.tb_Window_Sizing.Caption = "Sizing"
        Me.tb_Window_Sizing.Delimiter = False
        Me.tb_Window_Sizing.Id = 243
        Me.tb_Window_Sizing.Image = My.Resources.Resources.aft16_Ruler
        Me.tb_Window_Sizing.ImageOptions.Image = CType(My.Resources.Resources.aft16_Ruler, System.Drawing.Image)
        Me.tb_Window_Sizing.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.tb_Window_Sizing.Name = "tb_Window_Sizing"
        Me.tb_Window_Sizing.Text = "Sizing"
        Me.tb_Window_Sizing.UserData = Nothing
        '
        'tb_Window_ModelData
        '
        Me.tb_Window_ModelData.Caption = "&Model Data"
        Me.tb_Window_ModelData.Delimiter = False
        Me.tb_Window_ModelData.Id = 2
        Me.tb_Window_ModelData.Image = My.Resources.Resources.aft16_Notebook_Blue_Details
        Me.tb_Window_ModelData.ImageOptions.Image = CType(My.Resources.Resources.aft16_Notebook_Blue_Details, System.Drawing.Image)
        Me.tb_Window_ModelData.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)
        Me.tb_Window_ModelData.Name = "tb_Window_ModelData"
        Me.tb_Window_ModelData.Text = "&Model Data"
        Me.tb_Window_ModelData.UserData = Nothing
        '
        'tb_Window_Output
        '
        Me.tb_Window_Output.Caption = "&Output"
        Me.tb_Window_Output.Delimiter = False
        Me.tb_Window_Output.Id = 2
        Me.tb_Window_Output.Image = My.Resources.Resources.aft16_Datasheet_View
        Me.tb_Window_Output.ImageOptions.Image = CType(My.Resources.Resources.aft16_Datasheet_View, System.Drawing.Image)
        Me.tb_Window_Output.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.tb_Window_Output.Name = "tb_Window_Output"
        Me.tb_Window_Output.Text = "&Output"
        Me.tb_Window_Output.UserData = Nothing
        '
        'tb_Window_GraphResults
        '
        Me.tb_Window_GraphResults.Caption = "&Graph Results"
        Me.tb_Window_GraphResults.Delimiter = False
        Me.tb_Window_GraphResults.Id = 2
        Me.tb_Window_GraphResults.Image = My.Resources.Resources.aft16_Chart
        Me.tb_Window_GraphResults.ImageOptions.Image = CType(My.Resources.Resources.aft16_Chart, System.Drawing.Image)
        Me.tb_Window_GraphResults.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G)
        Me.tb_Window_GraphResults.Name = "tb_Window_GraphResults"
        Me.tb_Window_GraphResults.Text = "&Graph Results"
        Me.tb_Window_GraphResults.UserData = Nothing
        '
        'tb_Window_VisualReport
        '
        Me.tb_Window_VisualReport.Caption = "&Visual Report"
        Me.tb_Window_VisualReport.Delimiter = False
        Me.tb_Window_VisualReport.Id = 2
        Me.tb_Window_VisualReport.Image = My.Resources.Resources.aft16_eye
        Me.tb_Window_VisualReport.ImageOptions.Image = CType(My.Resources.Resources.aft16_eye, System.Drawing.Image)
        Me.tb_Window_VisualReport.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.tb_Window_VisualReport.Name = "tb_Window_VisualReport"
        Me.tb_Window_VisualReport.Text = "&Visual Report"
        Me.tb_Window_VisualReport.UserData = Nothing
        '
        'ts_Help
        '
        Me.ts_Help.Caption = "&Help"
        Me.ts_Help.Delimiter = False
        Me.ts_Help.Id = 54
        Me.ts_Help.Image = Nothing
        Me.ts_Help.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Contents), New DevExpress.XtraBars.LinkPersistInfo(Me.mOfflineHelpToggle), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_WhatsNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_UserGuides_Quick_Start), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_quickstartvideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_quickstartvideo_NoSubMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_UserGuides_ANSQuickStart_Menu), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_OptAssistant), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Waterhammer_Assistant), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Keyboard), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_HowtoOrder, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_ChangeDemoOption, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Examples), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_VideoTutorial, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_TechnicalSeminars), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_FlowExpertPackage), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Online, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_WebHome, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_RENVEVIABlog), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_WebSupport), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Bug, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_WebLatest_Release), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_ContactInformation), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_help_webSubscriptions), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_About, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_OpenLogs), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_ANSInfo, True)})
        Me.ts_Help.Name = "ts_Help"
        Me.ts_Help.Text = "&Help"
        Me.ts_Help.UserData = Nothing
        '
        'tb_Help_Contents
        '
        Me.tb_Help_Contents.Caption = "Open Help..."
        Me.tb_Help_Contents.Delimiter = False
        Me.tb_Help_Contents.Id = 2
        Me.tb_Help_Contents.Image = My.Resources.Resources.ti_tb_Help_Contents
        Me.tb_Help_Contents.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Help_Contents, System.Drawing.Image)
        Me.tb_Help_Contents.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1)
        Me.tb_Help_Contents.Name = "tb_Help_Contents"
        Me.tb_Help_Contents.Text = "Open Help..."
        Me.tb_Help_Contents.UserData = Nothing
        '
        'mOfflineHelpToggle
        '
        Me.mOfflineHelpToggle.Caption = "Use Offline Help"
        Me.mOfflineHelpToggle.Delimiter = False
        Me.mOfflineHelpToggle.Id = 236
        Me.mOfflineHelpToggle.Image = Nothing
        Me.mOfflineHelpToggle.Name = "mOfflineHelpToggle"
        Me.mOfflineHelpToggle.Text = "Use Offline Help"
        Me.mOfflineHelpToggle.UserData = Nothing
        '
        'tb_WhatsNew
        '
        Me.tb_WhatsNew.Caption = "What's New?"
        Me.tb_WhatsNew.Delimiter = False
        Me.tb_WhatsNew.Id = 268
        Me.tb_WhatsNew.Image = Nothing
        Me.tb_WhatsNew.Name = "tb_WhatsNew"
        Me.tb_WhatsNew.Text = "What's New?"
        Me.tb_WhatsNew.UserData = Nothing
        '
        'tb_Help_UserGuides_Quick_Start
        '
        Me.tb_Help_UserGuides_Quick_Start.Caption = "&Quick Start Guide"
        Me.tb_Help_UserGuides_Quick_Start.Delimiter = False
        Me.tb_Help_UserGuides_Quick_Start.Id = 55
        Me.tb_Help_UserGuides_Quick_Start.Image = Nothing
        Me.tb_Help_UserGuides_Quick_Start.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_UserGuides_Quick_Start_English), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_UserGuides_Quick_Start_SI)})
        Me.tb_Help_UserGuides_Quick_Start.Name = "tb_Help_UserGuides_Quick_Start"
        Me.tb_Help_UserGuides_Quick_Start.Text = "&Quick Start Guide"
        Me.tb_Help_UserGuides_Quick_Start.UserData = Nothing
        '
        'tb_Help_UserGuides_Quick_Start_English
        '
        Me.tb_Help_UserGuides_Quick_Start_English.Caption = "&English Units..."
        Me.tb_Help_UserGuides_Quick_Start_English.Delimiter = False
        Me.tb_Help_UserGuides_Quick_Start_English.Id = 111
        Me.tb_Help_UserGuides_Quick_Start_English.Image = Nothing
        Me.tb_Help_UserGuides_Quick_Start_English.Name = "tb_Help_UserGuides_Quick_Start_English"
        Me.tb_Help_UserGuides_Quick_Start_English.Text = "&English Units..."
        Me.tb_Help_UserGuides_Quick_Start_English.UserData = Nothing
        '
        'tb_Help_UserGuides_Quick_Start_SI
        '
        Me.tb_Help_UserGuides_Quick_Start_SI.Caption = "&Metric Units..."
        Me.tb_Help_UserGuides_Quick_Start_SI.Delimiter = False
        Me.tb_Help_UserGuides_Quick_Start_SI.Id = 112
        Me.tb_Help_UserGuides_Quick_Start_SI.Image = Nothing
        Me.tb_Help_UserGuides_Quick_Start_SI.Name = "tb_Help_UserGuides_Quick_Start_SI"
        Me.tb_Help_UserGuides_Quick_Start_SI.Text = "&Metric Units..."
        Me.tb_Help_UserGuides_Quick_Start_SI.UserData = Nothing
        '
        'ts_quickstartvideo
        '
        Me.ts_quickstartvideo.Caption = "Q&uick Start Video"
        Me.ts_quickstartvideo.Delimiter = False
        Me.ts_quickstartvideo.Id = 2
        Me.ts_quickstartvideo.Image = Nothing
        Me.ts_quickstartvideo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_QuickStartVideoEnglish), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_QuickStartVideoSI)})
        Me.ts_quickstartvideo.Name = "ts_quickstartvideo"
        Me.ts_quickstartvideo.Text = "Q&uick Start Video"
        Me.ts_quickstartvideo.UserData = Nothing
        '
        'tb_Help_QuickStartVideoEnglish
        '
        Me.tb_Help_QuickStartVideoEnglish.Caption = "&English Units..."
        Me.tb_Help_QuickStartVideoEnglish.Delimiter = False
        Me.tb_Help_QuickStartVideoEnglish.Id = 113
        Me.tb_Help_QuickStartVideoEnglish.Image = Nothing
        Me.tb_Help_QuickStartVideoEnglish.Name = "tb_Help_QuickStartVideoEnglish"
        Me.tb_Help_QuickStartVideoEnglish.Text = "&English Units..."
        Me.tb_Help_QuickStartVideoEnglish.UserData = Nothing
        '
        'tb_Help_QuickStartVideoSI
        '
        Me.tb_Help_QuickStartVideoSI.Caption = "&Metric Units..."
        Me.tb_Help_QuickStartVideoSI.Delimiter = False
        Me.tb_Help_QuickStartVideoSI.Id = 114
        Me.tb_Help_QuickStartVideoSI.Image = Nothing
        Me.tb_Help_QuickStartVideoSI.Name = "tb_Help_QuickStartVideoSI"
        Me.tb_Help_QuickStartVideoSI.Text = "&Metric Units..."
        Me.tb_Help_QuickStartVideoSI.UserData = Nothing
        '
        'tb_quickstartvideo_NoSubMenu
        '
        Me.tb_quickstartvideo_NoSubMenu.Caption = "Q&uick Start Video..."
        Me.tb_quickstartvideo_NoSubMenu.Delimiter = False
        Me.tb_quickstartvideo_NoSubMenu.Id = 244
        Me.tb_quickstartvideo_NoSubMenu.Image = Nothing
        Me.tb_quickstartvideo_NoSubMenu.Name = "tb_quickstartvideo_NoSubMenu"
        Me.tb_quickstartvideo_NoSubMenu.Text = "Q&uick Start Video..."
        Me.tb_quickstartvideo_NoSubMenu.UserData = Nothing
        '
        'tb_UserGuides_ANSQuickStart_Menu
        '
        Me.tb_UserGuides_ANSQuickStart_Menu.Caption = "ANS Qu&ick Start Guide"
        Me.tb_UserGuides_ANSQuickStart_Menu.Delimiter = False
        Me.tb_UserGuides_ANSQuickStart_Menu.Id = 56
        Me.tb_UserGuides_ANSQuickStart_Menu.Image = Nothing
        Me.tb_UserGuides_ANSQuickStart_Menu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_UserGuides_ANSQuickStart_English), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_UserGuides_ANSQuickStart_Metric)})
        Me.tb_UserGuides_ANSQuickStart_Menu.Name = "tb_UserGuides_ANSQuickStart_Menu"
        Me.tb_UserGuides_ANSQuickStart_Menu.Text = "ANS Qu&ick Start Guide"
        Me.tb_UserGuides_ANSQuickStart_Menu.UserData = Nothing
        '
        'ts_UserGuides_ANSQuickStart_English
        '
        Me.ts_UserGuides_ANSQuickStart_English.Caption = "English Units..."
        Me.ts_UserGuides_ANSQuickStart_English.Delimiter = False
        Me.ts_UserGuides_ANSQuickStart_English.Id = 251
        Me.ts_UserGuides_ANSQuickStart_English.Image = Nothing
        Me.ts_UserGuides_ANSQuickStart_English.Name = "ts_UserGuides_ANSQuickStart_English"
        Me.ts_UserGuides_ANSQuickStart_English.Text = "English Units..."
        Me.ts_UserGuides_ANSQuickStart_English.UserData = Nothing
        '
        'ts_UserGuides_ANSQuickStart_Metric
        '
        Me.ts_UserGuides_ANSQuickStart_Metric.Caption = "Metric Units..."
        Me.ts_UserGuides_ANSQuickStart_Metric.Delimiter = False
        Me.ts_UserGuides_ANSQuickStart_Metric.Id = 252
        Me.ts_UserGuides_ANSQuickStart_Metric.Image = Nothing
        Me.ts_UserGuides_ANSQuickStart_Metric.Name = "ts_UserGuides_ANSQuickStart_Metric"
        Me.ts_UserGuides_ANSQuickStart_Metric.Text = "Metric Units..."
        Me.ts_UserGuides_ANSQuickStart_Metric.UserData = Nothing
        '
        'tb_Help_OptAssistant
        '
        Me.tb_Help_OptAssistant.Caption = "Automated Sizing Assistant..."
        Me.tb_Help_OptAssistant.Delimiter = False
        Me.tb_Help_OptAssistant.Id = 3
        Me.tb_Help_OptAssistant.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.tb_Help_OptAssistant.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Help_OptAssistant, System.Drawing.Image)
        Me.tb_Help_OptAssistant.Name = "tb_Help_OptAssistant"
        Me.tb_Help_OptAssistant.Text = "Automated Sizing Assistant..."
        Me.tb_Help_OptAssistant.UserData = Nothing
        '
        'tb_Help_Waterhammer_Assistant
        '
        Me.tb_Help_Waterhammer_Assistant.Caption = "Waterhammer Assistant..."
        Me.tb_Help_Waterhammer_Assistant.Delimiter = False
        Me.tb_Help_Waterhammer_Assistant.Id = 115
        Me.tb_Help_Waterhammer_Assistant.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.tb_Help_Waterhammer_Assistant.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Help_OptAssistant, System.Drawing.Image)
        Me.tb_Help_Waterhammer_Assistant.Name = "tb_Help_Waterhammer_Assistant"
        Me.tb_Help_Waterhammer_Assistant.Text = "Waterhammer Assistant..."
        Me.tb_Help_Waterhammer_Assistant.UserData = Nothing
        '
        'tb_Help_Keyboard
        '
        Me.tb_Help_Keyboard.Caption = "&Keyboard Shortcuts..."
        Me.tb_Help_Keyboard.Delimiter = False
        Me.tb_Help_Keyboard.Id = 3
        Me.tb_Help_Keyboard.Image = Nothing
        Me.tb_Help_Keyboard.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q)
        Me.tb_Help_Keyboard.Name = "tb_Help_Keyboard"
        Me.tb_Help_Keyboard.Text = "&Keyboard Shortcuts..."
        Me.tb_Help_Keyboard.UserData = Nothing
        '
        'tb_Help_HowtoOrder
        '
        Me.tb_Help_HowtoOrder.Caption = "&How to Order Flowsoft Fathom..."
        Me.tb_Help_HowtoOrder.Delimiter = False
        Me.tb_Help_HowtoOrder.Id = 3
        Me.tb_Help_HowtoOrder.Image = Nothing
        Me.tb_Help_HowtoOrder.Name = "tb_Help_HowtoOrder"
        Me.tb_Help_HowtoOrder.Text = "&How to Order Flowsoft Fathom..."
        Me.tb_Help_HowtoOrder.UserData = Nothing
        '
        'tb_Help_ChangeDemoOption
        '
        Me.tb_Help_ChangeDemoOption.Caption = "Change &Demo Option (0)..."
        Me.tb_Help_ChangeDemoOption.Delimiter = False
        Me.tb_Help_ChangeDemoOption.Id = 3
        Me.tb_Help_ChangeDemoOption.Image = Nothing
        Me.tb_Help_ChangeDemoOption.Name = "tb_Help_ChangeDemoOption"
        Me.tb_Help_ChangeDemoOption.Text = "Change &Demo Option (0)..."
        Me.tb_Help_ChangeDemoOption.UserData = Nothing
        '
        'ts_sm_Examples
        '
        Me.ts_sm_Examples.Caption = "Show E&xamples"
        Me.ts_sm_Examples.Delimiter = False
        Me.ts_sm_Examples.Id = 57
        Me.ts_sm_Examples.Image = Nothing
        Me.ts_sm_Examples.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Examples_English), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Help_Examples_SI)})
        Me.ts_sm_Examples.Name = "ts_sm_Examples"
        Me.ts_sm_Examples.Text = "Show E&xamples"
        Me.ts_sm_Examples.UserData = Nothing
        '
        'tb_Help_Examples_English
        '
        Me.tb_Help_Examples_English.Caption = "&English Units..."
        Me.tb_Help_Examples_English.Delimiter = False
        Me.tb_Help_Examples_English.Id = 3
        Me.tb_Help_Examples_English.Image = Nothing
        Me.tb_Help_Examples_English.Name = "tb_Help_Examples_English"
        Me.tb_Help_Examples_English.Text = "&English Units..."
        Me.tb_Help_Examples_English.UserData = Nothing
        '
        'tb_Help_Examples_SI
        '
        Me.tb_Help_Examples_SI.Caption = "&Metric Units..."
        Me.tb_Help_Examples_SI.Delimiter = False
        Me.tb_Help_Examples_SI.Id = 3
        Me.tb_Help_Examples_SI.Image = Nothing
        Me.tb_Help_Examples_SI.Name = "tb_Help_Examples_SI"
        Me.tb_Help_Examples_SI.Text = "&Metric Units..."
        Me.tb_Help_Examples_SI.UserData = Nothing
        '
        'tb_Help_VideoTutorial
        '
        Me.tb_Help_VideoTutorial.Caption = "&Video Tutorials..."
        Me.tb_Help_VideoTutorial.Delimiter = False
        Me.tb_Help_VideoTutorial.Id = 116
        Me.tb_Help_VideoTutorial.Image = Nothing
        Me.tb_Help_VideoTutorial.Name = "tb_Help_VideoTutorial"
        Me.tb_Help_VideoTutorial.Text = "&Video Tutorials..."
        Me.tb_Help_VideoTutorial.UserData = Nothing
        '
        'tb_Help_TechnicalSeminars
        '
        Me.tb_Help_TechnicalSeminars.Caption = "T&echnical Seminars..."
        Me.tb_Help_TechnicalSeminars.Delimiter = False
        Me.tb_Help_TechnicalSeminars.Id = 117
        Me.tb_Help_TechnicalSeminars.Image = Nothing
        Me.tb_Help_TechnicalSeminars.Name = "tb_Help_TechnicalSeminars"
        Me.tb_Help_TechnicalSeminars.Text = "T&echnical Seminars..."
        Me.tb_Help_TechnicalSeminars.UserData = Nothing
        '
        'tb_Help_FlowExpertPackage
        '
        Me.tb_Help_FlowExpertPackage.Caption = "Flow Expert &Package..."
        Me.tb_Help_FlowExpertPackage.Delimiter = False
        Me.tb_Help_FlowExpertPackage.Id = 118
        Me.tb_Help_FlowExpertPackage.Image = Nothing
        Me.tb_Help_FlowExpertPackage.Name = "tb_Help_FlowExpertPackage"
        Me.tb_Help_FlowExpertPackage.Text = "Flow Expert &Package..."
        Me.tb_Help_FlowExpertPackage.UserData = Nothing
        '
        'tb_Help_Online
        '
        Me.tb_Help_Online.Caption = "Online Resources..."
        Me.tb_Help_Online.Delimiter = False
        Me.tb_Help_Online.Id = 180
        Me.tb_Help_Online.Image = Nothing
        Me.tb_Help_Online.Name = "tb_Help_Online"
        Me.tb_Help_Online.Text = "Online Resources..."
        Me.tb_Help_Online.UserData = Nothing
        '
        'tb_Help_WebHome
        '
        Me.tb_Help_WebHome.Caption = "Mimerix &Home Page..."
        Me.tb_Help_WebHome.Delimiter = False
        Me.tb_Help_WebHome.Id = 3
        Me.tb_Help_WebHome.Image = Nothing
        Me.tb_Help_WebHome.Name = "tb_Help_WebHome"
        Me.tb_Help_WebHome.Text = "Mimerix &Home Page..."
        Me.tb_Help_WebHome.UserData = Nothing
        '
        'tb_Help_AFTBlog
        '
        Me.tb_Help_RENVEVIABlog.Caption = String.Concat(GlobalDeclarations.AppName, " Blog...")
        Me.tb_Help_RENVEVIABlog.Delimiter = False
        Me.tb_Help_RENVEVIABlog.Id = 228
        Me.tb_Help_RENVEVIABlog.Image = Nothing
        Me.tb_Help_RENVEVIABlog.Name = "tb_Help_AFTBlog"
        Me.tb_Help_RENVEVIABlog.Text = String.Concat(GlobalDeclarations.AppName, " Blog...")
        Me.tb_Help_RENVEVIABlog.UserData = Nothing
        '
        'tb_Help_WebSupport
        '
        Me.tb_Help_WebSupport.Caption = "Contact &Support..."
        Me.tb_Help_WebSupport.Delimiter = False
        Me.tb_Help_WebSupport.Id = 3
        Me.tb_Help_WebSupport.Image = Nothing
        Me.tb_Help_WebSupport.Name = "tb_Help_WebSupport"
        Me.tb_Help_WebSupport.Text = "Contact &Support..."
        Me.tb_Help_WebSupport.UserData = Nothing
        '
        'tb_Help_Bug
        '
        Me.tb_Help_Bug.Caption = "Submit Bug Report..."
        Me.tb_Help_Bug.Delimiter = False
        Me.tb_Help_Bug.Id = 119
        Me.tb_Help_Bug.Image = Nothing
        Me.tb_Help_Bug.Name = "tb_Help_Bug"
        Me.tb_Help_Bug.Text = "Submit Bug Report..."
        Me.tb_Help_Bug.UserData = Nothing
        '
        'tb_Help_WebLatest_Release
        '
        Me.tb_Help_WebLatest_Release.Caption = "&Latest Release..."
        Me.tb_Help_WebLatest_Release.Delimiter = False
        Me.tb_Help_WebLatest_Release.Id = 3
        Me.tb_Help_WebLatest_Release.Image = Nothing
        Me.tb_Help_WebLatest_Release.Name = "tb_Help_WebLatest_Release"
        Me.tb_Help_WebLatest_Release.Text = "&Latest Release..."
        Me.tb_Help_WebLatest_Release.UserData = Nothing
        '
        'tb_Help_ContactInformation
        '
        Me.tb_Help_ContactInformation.Caption = "Con&tact Information..."
        Me.tb_Help_ContactInformation.Delimiter = False
        Me.tb_Help_ContactInformation.Id = 3
        Me.tb_Help_ContactInformation.Image = Nothing
        Me.tb_Help_ContactInformation.Name = "tb_Help_ContactInformation"
        Me.tb_Help_ContactInformation.Text = "Con&tact Information..."
        Me.tb_Help_ContactInformation.UserData = Nothing
        '
        'tb_help_webSubscriptions
        '
        Me.tb_help_webSubscriptions.Caption = "Flowsoft &Notifications..."
        Me.tb_help_webSubscriptions.Delimiter = False
        Me.tb_help_webSubscriptions.Id = 120
        Me.tb_help_webSubscriptions.Image = My.Resources.Resources.aft16_news
        Me.tb_help_webSubscriptions.ImageOptions.Image = CType(My.Resources.Resources.aft16_news, System.Drawing.Image)
        Me.tb_help_webSubscriptions.Name = "tb_help_webSubscriptions"
        Me.tb_help_webSubscriptions.Text = "Flowsoft &Notifications..."
        Me.tb_help_webSubscriptions.UserData = Nothing
        '
        'tb_Help_About
        '
        Me.tb_Help_About.Caption = "&About Flowsoft Fathom..."
        Me.tb_Help_About.Delimiter = False
        Me.tb_Help_About.Id = 2
        Me.tb_Help_About.Image = Nothing
        Me.tb_Help_About.Name = "tb_Help_About"
        Me.tb_Help_About.Text = "&About Flowsoft Fathom..."
        Me.tb_Help_About.UserData = Nothing
        '
        'tb_Help_OpenLogs
        '
        Me.tb_Help_OpenLogs.Caption = "Open Logs Folder..."
        Me.tb_Help_OpenLogs.Delimiter = False
        Me.tb_Help_OpenLogs.Id = 299
        Me.tb_Help_OpenLogs.Image = Nothing
        Me.tb_Help_OpenLogs.Name = "tb_Help_OpenLogs"
        Me.tb_Help_OpenLogs.Text = "Open Logs Folder..."
        Me.tb_Help_OpenLogs.UserData = Nothing
        '
        'tb_Help_ANSInfo
        '
        Me.tb_Help_ANSInfo.Caption = "New ANS Module Info..."
        Me.tb_Help_ANSInfo.Delimiter = False
        Me.tb_Help_ANSInfo.Id = 253
        Me.tb_Help_ANSInfo.Image = Nothing
        Me.tb_Help_ANSInfo.Name = "tb_Help_ANSInfo"
        Me.tb_Help_ANSInfo.Text = "New ANS Module Info..."
        Me.tb_Help_ANSInfo.UserData = Nothing
        '
        'ts_Developer
        '
        Me.ts_Developer.Caption = "Developer"
        Me.ts_Developer.Delimiter = False
        Me.ts_Developer.Id = 58
        Me.ts_Developer.Image = Nothing
        Me.ts_Developer.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_PRINTINDEXES), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_PRINTLEGS), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_PRINTLEGTYPES), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_EXEMODE, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_SOLVERERRORTRAPPING), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_OPT_DOTPRINT, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_OPT_OPENDOTFILE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_OPT_DEBUGALL), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_HIDEDEVELOPERMENU, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_ENABLE_ALL_TB), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_IconRotations, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_IconRotationsOld), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_CHANGETEETOBRANCH, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tools_ExcelExportManager, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_DeveloperAPI, True), New DevExpress.XtraBars.LinkPersistInfo(Me.APITest), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_DEVELOPER_CLEAR_ARCHIVE), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_developer_Skyfall), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_NoteTest), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Dev_GenerateLangXMLs), New DevExpress.XtraBars.LinkPersistInfo(Me.MNU_Developer_DiagnosticWindow), New DevExpress.XtraBars.LinkPersistInfo(Me.MNU_Developer_ParametricStudy), New DevExpress.XtraBars.LinkPersistInfo(Me.BreakToCodeToolStripMenuItem, True)})
        Me.ts_Developer.Name = "ts_Developer"
        Me.ts_Developer.Text = "Developer"
        Me.ts_Developer.UserData = Nothing
        '
        'TB_DEVELOPER_PRINTINDEXES
        '
        Me.TB_DEVELOPER_PRINTINDEXES.Caption = "Print Pipe and Junction Indexes"
        Me.TB_DEVELOPER_PRINTINDEXES.Delimiter = False
        Me.TB_DEVELOPER_PRINTINDEXES.Id = 3
        Me.TB_DEVELOPER_PRINTINDEXES.Image = Nothing
        Me.TB_DEVELOPER_PRINTINDEXES.Name = "TB_DEVELOPER_PRINTINDEXES"
        Me.TB_DEVELOPER_PRINTINDEXES.Text = "Print Pipe and Junction Indexes"
        Me.TB_DEVELOPER_PRINTINDEXES.UserData = Nothing
        '
        'TB_DEVELOPER_PRINTLEGS
        '
        Me.TB_DEVELOPER_PRINTLEGS.Caption = "Print Legs"
        Me.TB_DEVELOPER_PRINTLEGS.Delimiter = False
        Me.TB_DEVELOPER_PRINTLEGS.Id = 3
        Me.TB_DEVELOPER_PRINTLEGS.Image = Nothing
        Me.TB_DEVELOPER_PRINTLEGS.Name = "TB_DEVELOPER_PRINTLEGS"
        Me.TB_DEVELOPER_PRINTLEGS.Text = "Print Legs"
        Me.TB_DEVELOPER_PRINTLEGS.UserData = Nothing
        '
        'TB_DEVELOPER_PRINTLEGTYPES
        '
        Me.TB_DEVELOPER_PRINTLEGTYPES.Caption = "Print Leg Types"
        Me.TB_DEVELOPER_PRINTLEGTYPES.Delimiter = False
        Me.TB_DEVELOPER_PRINTLEGTYPES.Id = 3
        Me.TB_DEVELOPER_PRINTLEGTYPES.Image = Nothing
        Me.TB_DEVELOPER_PRINTLEGTYPES.Name = "TB_DEVELOPER_PRINTLEGTYPES"
        Me.TB_DEVELOPER_PRINTLEGTYPES.Text = "Print Leg Types"
        Me.TB_DEVELOPER_PRINTLEGTYPES.UserData = Nothing
        '
        'TB_DEVELOPER_EXEMODE
        '
        Me.TB_DEVELOPER_EXEMODE.Caption = "EXE Mode"
        Me.TB_DEVELOPER_EXEMODE.Delimiter = False
        Me.TB_DEVELOPER_EXEMODE.Id = 3
        Me.TB_DEVELOPER_EXEMODE.Image = Nothing
        Me.TB_DEVELOPER_EXEMODE.Name = "TB_DEVELOPER_EXEMODE"
        Me.TB_DEVELOPER_EXEMODE.Text = "EXE Mode"
        Me.TB_DEVELOPER_EXEMODE.UserData = Nothing
        '
        'TB_DEVELOPER_SOLVERERRORTRAPPING
        '
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Caption = "Solver Error Trapping"
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Delimiter = False
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Id = 3
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Image = Nothing
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Name = "TB_DEVELOPER_SOLVERERRORTRAPPING"
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.Text = "Solver Error Trapping"
        Me.TB_DEVELOPER_SOLVERERRORTRAPPING.UserData = Nothing
        '
        'TB_DEVELOPER_OPT_DOTPRINT
        '
        Me.TB_DEVELOPER_OPT_DOTPRINT.Caption = "Print DOT Info"
        Me.TB_DEVELOPER_OPT_DOTPRINT.Delimiter = False
        Me.TB_DEVELOPER_OPT_DOTPRINT.Id = 3
        Me.TB_DEVELOPER_OPT_DOTPRINT.Image = Nothing
        Me.TB_DEVELOPER_OPT_DOTPRINT.Name = "TB_DEVELOPER_OPT_DOTPRINT"
        Me.TB_DEVELOPER_OPT_DOTPRINT.Text = "Print DOT Info"
        Me.TB_DEVELOPER_OPT_DOTPRINT.UserData = Nothing
        '
        'TB_DEVELOPER_OPT_OPENDOTFILE
        '
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Caption = "Open DOT Print File"
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Delimiter = False
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Id = 3
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Image = Nothing
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Name = "TB_DEVELOPER_OPT_OPENDOTFILE"
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.Text = "Open DOT Print File"
        Me.TB_DEVELOPER_OPT_OPENDOTFILE.UserData = Nothing
        '
        'TB_DEVELOPER_OPT_DEBUGLINKBASIS
        '
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Caption = "Write Optimizer Debug Link Basis"
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Delimiter = False
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Id = 3
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Image = Nothing
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Name = "TB_DEVELOPER_OPT_DEBUGLINKBASIS"
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Text = "Write Optimizer Debug Link Basis"
        Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS.UserData = Nothing
        '
        'TB_DEVELOPER_OPT_DEBUGALL
        '
        Me.TB_DEVELOPER_OPT_DEBUGALL.Caption = "Write Optimizer Debug All Pipes"
        Me.TB_DEVELOPER_OPT_DEBUGALL.Delimiter = False
        Me.TB_DEVELOPER_OPT_DEBUGALL.Id = 3
        Me.TB_DEVELOPER_OPT_DEBUGALL.Image = Nothing
        Me.TB_DEVELOPER_OPT_DEBUGALL.Name = "TB_DEVELOPER_OPT_DEBUGALL"
        Me.TB_DEVELOPER_OPT_DEBUGALL.Text = "Write Optimizer Debug All Pipes"
        Me.TB_DEVELOPER_OPT_DEBUGALL.UserData = Nothing
        '
        'TB_DEVELOPER_HIDEDEVELOPERMENU
        '
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Caption = "Hide Developer Menu"
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Delimiter = False
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Id = 3
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Image = Nothing
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Name = "TB_DEVELOPER_HIDEDEVELOPERMENU"
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.Text = "Hide Developer Menu"
        Me.TB_DEVELOPER_HIDEDEVELOPERMENU.UserData = Nothing
        '
        'TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR
        '
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Caption = "Load Default Toolbar"
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Delimiter = False
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Id = 3
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Image = Nothing
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Name = "TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR"
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.Text = "Load Default Toolbar"
        Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR.UserData = Nothing
        '
        'TB_DEVELOPER_ENABLE_ALL_TB
        '
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Caption = "Enable All Toolbar Items"
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Delimiter = False
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Id = 3
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Image = Nothing
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Name = "TB_DEVELOPER_ENABLE_ALL_TB"
        Me.TB_DEVELOPER_ENABLE_ALL_TB.Text = "Enable All Toolbar Items"
        Me.TB_DEVELOPER_ENABLE_ALL_TB.UserData = Nothing
        '
        'tb_IconRotations
        '
        Me.tb_IconRotations.Caption = "Icon Rotations..."
        Me.tb_IconRotations.Delimiter = False
        Me.tb_IconRotations.Id = 128
        Me.tb_IconRotations.Image = Nothing
        Me.tb_IconRotations.Name = "tb_IconRotations"
        Me.tb_IconRotations.Text = "Icon Rotations..."
        Me.tb_IconRotations.UserData = Nothing
        '
        'tb_IconRotationsOld
        '
        Me.tb_IconRotationsOld.Caption = "Icon Rotations (Old)..."
        Me.tb_IconRotationsOld.Delimiter = False
        Me.tb_IconRotationsOld.Id = 129
        Me.tb_IconRotationsOld.Image = Nothing
        Me.tb_IconRotationsOld.Name = "tb_IconRotationsOld"
        Me.tb_IconRotationsOld.Text = "Icon Rotations (Old)..."
        Me.tb_IconRotationsOld.UserData = Nothing
        '
        'TB_DEVELOPER_CHANGETEETOBRANCH
        '
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Caption = "Change Tee to Branch"
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Delimiter = False
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Id = 3
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Image = Nothing
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Name = "TB_DEVELOPER_CHANGETEETOBRANCH"
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.Text = "Change Tee to Branch"
        Me.TB_DEVELOPER_CHANGETEETOBRANCH.UserData = Nothing
        '
        'TB_DEVELOPER_CHANGEALLTEESTOBRANCHES
        '
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Caption = "Change All Tees to Branches"
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Delimiter = False
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Id = 3
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Image = Nothing
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Name = "TB_DEVELOPER_CHANGEALLTEESTOBRANCHES"
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.Text = "Change All Tees to Branches"
        Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES.UserData = Nothing
        '
        'TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS
        '
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Caption = "Increment Pipe and Jct Numbers..."
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Delimiter = False
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Id = 3
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Image = Nothing
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Name = "TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS"
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.Text = "Increment Pipe and Jct Numbers..."
        Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS.UserData = Nothing
        '
        'APITest
        '
        Me.APITest.Caption = "API Test"
        Me.APITest.Id = 275
        Me.APITest.Name = "APITest"
        '
        'TB_DEVELOPER_CLEAR_ARCHIVE
        '
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Caption = "Clear Archive"
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Delimiter = False
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Id = 3
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Image = Nothing
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Name = "TB_DEVELOPER_CLEAR_ARCHIVE"
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.Text = "Clear Archive"
        Me.TB_DEVELOPER_CLEAR_ARCHIVE.UserData = Nothing
        '
        'tb_developer_Skyfall
        '
        Me.tb_developer_Skyfall.Caption = "Skyfall"
        Me.tb_developer_Skyfall.Delimiter = False
        Me.tb_developer_Skyfall.Id = 160
        Me.tb_developer_Skyfall.Image = Nothing
        Me.tb_developer_Skyfall.Name = "tb_developer_Skyfall"
        Me.tb_developer_Skyfall.Text = "Skyfall"
        Me.tb_developer_Skyfall.UserData = Nothing
        '
        'tb_NoteTest
        '
        Me.tb_NoteTest.Caption = "NoteTest"
        Me.tb_NoteTest.Id = 157
        Me.tb_NoteTest.Name = "tb_NoteTest"
        '
        'tb_Dev_GenerateLangXMLs
        '
        Me.tb_Dev_GenerateLangXMLs.Caption = "Generate Language XMLs (ensure .dat files in \bin)"
        Me.tb_Dev_GenerateLangXMLs.Delimiter = False
        Me.tb_Dev_GenerateLangXMLs.Id = 163
        Me.tb_Dev_GenerateLangXMLs.Image = Nothing
        Me.tb_Dev_GenerateLangXMLs.Name = "tb_Dev_GenerateLangXMLs"
        Me.tb_Dev_GenerateLangXMLs.Text = "Generate Language XMLs (ensure .dat files in \bin)"
        Me.tb_Dev_GenerateLangXMLs.UserData = Nothing
        '
        'MNU_Developer_DiagnosticWindow
        '
        Me.MNU_Developer_DiagnosticWindow.Caption = "Diagnostic Window Test"
        Me.MNU_Developer_DiagnosticWindow.Id = 177
        Me.MNU_Developer_DiagnosticWindow.Name = "MNU_Developer_DiagnosticWindow"
        '
        'MNU_Developer_ParametricStudy
        '
        Me.MNU_Developer_ParametricStudy.Caption = "Parametric Study..."
        Me.MNU_Developer_ParametricStudy.Id = 250
        Me.MNU_Developer_ParametricStudy.Name = "MNU_Developer_ParametricStudy"
        '
        'BreakToCodeToolStripMenuItem
        '
        Me.BreakToCodeToolStripMenuItem.Caption = "Break To Debug Code"
        Me.BreakToCodeToolStripMenuItem.Delimiter = False
        Me.BreakToCodeToolStripMenuItem.Id = 3
        Me.BreakToCodeToolStripMenuItem.Image = Nothing
        Me.BreakToCodeToolStripMenuItem.Name = "BreakToCodeToolStripMenuItem"
        Me.BreakToCodeToolStripMenuItem.Text = "Break To Debug Code"
        Me.BreakToCodeToolStripMenuItem.UserData = Nothing
        '
        'tsb_Common
        '
        Me.tsb_Common.BarName = "tsb_Common"
        Me.tsb_Common.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.tsb_Common.DockCol = 0
        Me.tsb_Common.DockRow = 1
        Me.tsb_Common.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Common.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Common.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Open), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Save), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Print), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportToExcel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_WindowReset, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_WindowVert2), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_WindowHorz2), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_ScenarioManager, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_LastScenario), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_OutputControl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.Search, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_SimMode, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_SystemProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Pulsation), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Sectioning), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_MOCTransient), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Forces), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_SolCtrl), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_MOCSteady), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_EnvironmentalProps), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_AdvancedTransient), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_AnalysisSetup, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TB_ParaComboEditItem, "", True, True, True, 99), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ParaOpenSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ParaOpenViewer), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Common_Run, True)})
        Me.tsb_Common.OptionsBar.DrawDragBorder = False
        Me.tsb_Common.OptionsBar.MultiLine = True
        Me.tsb_Common.OptionsBar.UseWholeRow = True
        Me.tsb_Common.Text = "tsb_Common"
        '
        'tb_Common_Open
        '
        Me.tb_Common_Open.Caption = "&Open..."
        Me.tb_Common_Open.Delimiter = False
        Me.tb_Common_Open.Id = 48
        Me.tb_Common_Open.Image = My.Resources.Resources.aft16_Open
        Me.tb_Common_Open.ImageOptions.Image = CType(My.Resources.Resources.aft16_Open, System.Drawing.Image)
        Me.tb_Common_Open.Name = "tb_Common_Open"
        Me.tb_Common_Open.Text = "&Open..."
        Me.tb_Common_Open.UserData = Nothing
        '
        'tb_Common_Save
        '
        Me.tb_Common_Save.Caption = "&Save"
        Me.tb_Common_Save.Delimiter = False
        Me.tb_Common_Save.Id = 49
        Me.tb_Common_Save.Image = My.Resources.Resources.aft16_Save_Tick
        Me.tb_Common_Save.ImageOptions.Image = CType(My.Resources.Resources.aft16_Save_Tick, System.Drawing.Image)
        Me.tb_Common_Save.Name = "tb_Common_Save"
        Me.tb_Common_Save.Text = "&Save"
        Me.tb_Common_Save.UserData = Nothing
        '
        'tb_Common_Print
        '
        Me.tb_Common_Print.Caption = "&Print..."
        Me.tb_Common_Print.Delimiter = False
        Me.tb_Common_Print.Id = 50
        Me.tb_Common_Print.Image = My.Resources.Resources.aft16_Print
        Me.tb_Common_Print.ImageOptions.Image = CType(My.Resources.Resources.aft16_Print, System.Drawing.Image)
        Me.tb_Common_Print.Name = "tb_Common_Print"
        Me.tb_Common_Print.Text = "&Print..."
        Me.tb_Common_Print.UserData = Nothing
        '
        'tb_Common_ScenarioManager
        '
        Me.tb_Common_ScenarioManager.Caption = "Scenario &Manager..."
        Me.tb_Common_ScenarioManager.Delimiter = False
        Me.tb_Common_ScenarioManager.Id = 55
        Me.tb_Common_ScenarioManager.Image = My.Resources.Resources.aft16_chart_organisation
        Me.tb_Common_ScenarioManager.ImageOptions.Image = CType(My.Resources.Resources.aft16_chart_organisation, System.Drawing.Image)
        Me.tb_Common_ScenarioManager.Name = "tb_Common_ScenarioManager"
        Me.tb_Common_ScenarioManager.Text = "Scenario &Manager..."
        Me.tb_Common_ScenarioManager.UserData = Nothing
        '
        'tb_Common_LastScenario
        '
        Me.tb_Common_LastScenario.Caption = "Las&t Scenario"
        Me.tb_Common_LastScenario.Delimiter = False
        Me.tb_Common_LastScenario.Id = 56
        Me.tb_Common_LastScenario.Image = My.Resources.Resources.aft16_chart_organisation_add
        Me.tb_Common_LastScenario.ImageOptions.Image = CType(My.Resources.Resources.aft16_chart_organisation_add, System.Drawing.Image)
        Me.tb_Common_LastScenario.Name = "tb_Common_LastScenario"
        Me.tb_Common_LastScenario.Text = "Las&t Scenario"
        Me.tb_Common_LastScenario.UserData = Nothing
        '
        'tb_Common_OutputControl
        '
        Me.tb_Common_OutputControl.Caption = "Output Control"
        Me.tb_Common_OutputControl.Delimiter = False
        Me.tb_Common_OutputControl.Id = 172
        Me.tb_Common_OutputControl.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.tb_Common_OutputControl.ImageOptions.Image = CType(My.Resources.Resources.aft16_Datasheet_Edit, System.Drawing.Image)
        Me.tb_Common_OutputControl.Name = "tb_Common_OutputControl"
        Me.tb_Common_OutputControl.Text = "Output Control"
        Me.tb_Common_OutputControl.UserData = Nothing
    End Sub

End Class
