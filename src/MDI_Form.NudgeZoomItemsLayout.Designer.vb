Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()

        'Global Junction Edit
        tb_GE_GlobalJunctionEditGEM.Text = "Global &Junction Edit"
        tb_GE_GlobalJunctionEditGEM.UserData = Nothing

        tb_Arrange_PrimaryWindows.Caption = "Primary &Windows"
        tb_Arrange_PrimaryWindows.Delimiter = False
        tb_Arrange_PrimaryWindows.Id = 112
        tb_Arrange_PrimaryWindows.Image = Nothing
        tb_Arrange_PrimaryWindows.Name = "tb_Arrange_PrimaryWindows"
        tb_Arrange_PrimaryWindows.Text = "Primary &Windows"
        tb_Arrange_PrimaryWindows.UserData = Nothing
        '
        'tb_Arrange_Align
        '
        tb_Arrange_Align.Caption = "&Align"
        tb_Arrange_Align.Delimiter = False
        tb_Arrange_Align.Id = 113
        tb_Arrange_Align.Image = Nothing
        tb_Arrange_Align.Name = "tb_Arrange_Align"
        tb_Arrange_Align.Text = "&Align"
        tb_Arrange_Align.UserData = Nothing
        '
        'tb_Arrange_Nudge
        '
        tb_Arrange_Nudge.Caption = "&Nudge"
        tb_Arrange_Nudge.Delimiter = False
        tb_Arrange_Nudge.Id = 114
        tb_Arrange_Nudge.Image = Nothing
        tb_Arrange_Nudge.Name = "tb_Arrange_Nudge"
        tb_Arrange_Nudge.Text = "&Nudge"
        tb_Arrange_Nudge.UserData = Nothing
        '
        'TB_ARRANGE_SEGMENTPIPE_ADDREMOVE
        '
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Caption = "Pipe S&egments"
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Delimiter = False
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Id = 115
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Image = Nothing
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Name = "TB_ARRANGE_SEGMENTPIPE_ADDREMOVE"
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.Text = "Pipe S&egments"
        TB_ARRANGE_SEGMENTPIPE_ADDREMOVE.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH
        '
        TB_ARRANGE_ALIGN_BOTH.Caption = "Pipes &and Junctions"
        TB_ARRANGE_ALIGN_BOTH.Delimiter = False
        TB_ARRANGE_ALIGN_BOTH.Id = 116
        TB_ARRANGE_ALIGN_BOTH.Image = Nothing
        TB_ARRANGE_ALIGN_BOTH.Name = "TB_ARRANGE_ALIGN_BOTH"
        TB_ARRANGE_ALIGN_BOTH.Text = "Pipes &and Junctions"
        TB_ARRANGE_ALIGN_BOTH.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS
        '
        TB_ARRANGE_ALIGN_JUNCTIONS.Caption = "&Junctions"
        TB_ARRANGE_ALIGN_JUNCTIONS.Delimiter = False
        TB_ARRANGE_ALIGN_JUNCTIONS.Id = 117
        TB_ARRANGE_ALIGN_JUNCTIONS.Image = Nothing
        TB_ARRANGE_ALIGN_JUNCTIONS.Name = "TB_ARRANGE_ALIGN_JUNCTIONS"
        TB_ARRANGE_ALIGN_JUNCTIONS.Text = "&Junctions"
        TB_ARRANGE_ALIGN_JUNCTIONS.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES
        '
        TB_ARRANGE_ALIGN_PIPES.Caption = "&Pipes"
        TB_ARRANGE_ALIGN_PIPES.Delimiter = False
        TB_ARRANGE_ALIGN_PIPES.Id = 118
        TB_ARRANGE_ALIGN_PIPES.Image = Nothing
        TB_ARRANGE_ALIGN_PIPES.Name = "TB_ARRANGE_ALIGN_PIPES"
        TB_ARRANGE_ALIGN_PIPES.Text = "&Pipes"
        TB_ARRANGE_ALIGN_PIPES.UserData = Nothing
        '
        'ts_sm_User_Guides
        '
        ts_sm_User_Guides.Caption = "&User Guides (PDF Format)"
        ts_sm_User_Guides.Delimiter = False
        ts_sm_User_Guides.Id = 119
        ts_sm_User_Guides.Image = Nothing
        ts_sm_User_Guides.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Standard, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Modules, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_SlurryModules, DevExpress.XtraBars.BarItem))})
        ts_sm_User_Guides.Name = "ts_sm_User_Guides"
        ts_sm_User_Guides.Text = "&User Guides (PDF Format)"
        ts_sm_User_Guides.UserData = Nothing
        '
        'tb_Help_UserGuides_Standard
        '
        tb_Help_UserGuides_Standard.Caption = "&Standard"
        tb_Help_UserGuides_Standard.Delimiter = False
        tb_Help_UserGuides_Standard.Id = 120
        tb_Help_UserGuides_Standard.Image = Nothing
        tb_Help_UserGuides_Standard.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Standard_English, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Standard_SI, DevExpress.XtraBars.BarItem))})
        tb_Help_UserGuides_Standard.Name = "tb_Help_UserGuides_Standard"
        tb_Help_UserGuides_Standard.Text = "&Standard"
        tb_Help_UserGuides_Standard.UserData = Nothing
        '
        'tb_Help_UserGuides_Standard_English
        '
        tb_Help_UserGuides_Standard_English.Caption = "&English Units..."
        tb_Help_UserGuides_Standard_English.Delimiter = False
        tb_Help_UserGuides_Standard_English.Id = 186
        tb_Help_UserGuides_Standard_English.Image = Nothing
        tb_Help_UserGuides_Standard_English.Name = "tb_Help_UserGuides_Standard_English"
        tb_Help_UserGuides_Standard_English.Text = "&English Units..."
        tb_Help_UserGuides_Standard_English.UserData = Nothing
        '
        'tb_Help_UserGuides_Standard_SI
        '
        tb_Help_UserGuides_Standard_SI.Caption = "&SI Units..."
        tb_Help_UserGuides_Standard_SI.Delimiter = False
        tb_Help_UserGuides_Standard_SI.Id = 187
        tb_Help_UserGuides_Standard_SI.Image = Nothing
        tb_Help_UserGuides_Standard_SI.Name = "tb_Help_UserGuides_Standard_SI"
        tb_Help_UserGuides_Standard_SI.Text = "&SI Units..."
        tb_Help_UserGuides_Standard_SI.UserData = Nothing
        '
        'tb_Help_UserGuides_Modules
        '
        tb_Help_UserGuides_Modules.Caption = "&Modules"
        tb_Help_UserGuides_Modules.Delimiter = False
        tb_Help_UserGuides_Modules.Id = 121
        tb_Help_UserGuides_Modules.Image = Nothing
        tb_Help_UserGuides_Modules.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Modules_English, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_Modules_SI, DevExpress.XtraBars.BarItem))})
        tb_Help_UserGuides_Modules.Name = "tb_Help_UserGuides_Modules"
        tb_Help_UserGuides_Modules.Text = "&Modules"
        tb_Help_UserGuides_Modules.UserData = Nothing
        '
        'tb_Help_UserGuides_Modules_English
        '
        tb_Help_UserGuides_Modules_English.Caption = "&English Units..."
        tb_Help_UserGuides_Modules_English.Delimiter = False
        tb_Help_UserGuides_Modules_English.Id = 188
        tb_Help_UserGuides_Modules_English.Image = Nothing
        tb_Help_UserGuides_Modules_English.Name = "tb_Help_UserGuides_Modules_English"
        tb_Help_UserGuides_Modules_English.Text = "&English Units..."
        tb_Help_UserGuides_Modules_English.UserData = Nothing
        '
        'tb_Help_UserGuides_Modules_SI
        '
        tb_Help_UserGuides_Modules_SI.Caption = "&SI Units..."
        tb_Help_UserGuides_Modules_SI.Delimiter = False
        tb_Help_UserGuides_Modules_SI.Id = 189
        tb_Help_UserGuides_Modules_SI.Image = Nothing
        tb_Help_UserGuides_Modules_SI.Name = "tb_Help_UserGuides_Modules_SI"
        tb_Help_UserGuides_Modules_SI.Text = "&SI Units..."
        tb_Help_UserGuides_Modules_SI.UserData = Nothing
        '
        'tb_Help_UserGuides_SlurryModules
        '
        tb_Help_UserGuides_SlurryModules.Caption = "S&lurry Modules"
        tb_Help_UserGuides_SlurryModules.Delimiter = False
        tb_Help_UserGuides_SlurryModules.Id = 122
        tb_Help_UserGuides_SlurryModules.Image = Nothing
        tb_Help_UserGuides_SlurryModules.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_SlurryModules_English, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_Help_UserGuides_SlurryModules_SI, DevExpress.XtraBars.BarItem))})
        tb_Help_UserGuides_SlurryModules.Name = "tb_Help_UserGuides_SlurryModules"
        tb_Help_UserGuides_SlurryModules.Text = "S&lurry Modules"
        tb_Help_UserGuides_SlurryModules.UserData = Nothing
        '
        'tb_Help_UserGuides_SlurryModules_English
        '
        tb_Help_UserGuides_SlurryModules_English.Caption = "&English Units..."
        tb_Help_UserGuides_SlurryModules_English.Delimiter = False
        tb_Help_UserGuides_SlurryModules_English.Id = 190
        tb_Help_UserGuides_SlurryModules_English.Image = Nothing
        tb_Help_UserGuides_SlurryModules_English.Name = "tb_Help_UserGuides_SlurryModules_English"
        tb_Help_UserGuides_SlurryModules_English.Text = "&English Units..."
        tb_Help_UserGuides_SlurryModules_English.UserData = Nothing
        '
        'tb_Help_UserGuides_SlurryModules_SI
        '
        tb_Help_UserGuides_SlurryModules_SI.Caption = "&SI Units..."
        tb_Help_UserGuides_SlurryModules_SI.Delimiter = False
        tb_Help_UserGuides_SlurryModules_SI.Id = 191
        tb_Help_UserGuides_SlurryModules_SI.Image = Nothing
        tb_Help_UserGuides_SlurryModules_SI.Name = "tb_Help_UserGuides_SlurryModules_SI"
        tb_Help_UserGuides_SlurryModules_SI.Text = "&SI Units..."
        tb_Help_UserGuides_SlurryModules_SI.UserData = Nothing
        '
        'tb_Database_KBase
        '
        tb_Database_KBase.Caption = "Aspen &Kbase Cost Data"
        tb_Database_KBase.Delimiter = False
        tb_Database_KBase.Id = 123
        tb_Database_KBase.Image = Nothing
        tb_Database_KBase.Name = "tb_Database_KBase"
        tb_Database_KBase.Text = "Aspen &Kbase Cost Data"
        tb_Database_KBase.UserData = Nothing
        '
        'ts_sm_View_Show
        '
        ts_sm_View_Show.Caption = "Show &Data Areas"
        ts_sm_View_Show.Delimiter = False
        ts_sm_View_Show.Id = 124
        ts_sm_View_Show.Image = Nothing
        ts_sm_View_Show.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(TB_VIEW_SHOWDATA_ALL, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(TB_VIEW_SHOWDATA_PIPES, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(TB_VIEW_SHOWDATA_JUNCTIONS, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(TB_VIEW_SHOWDATA_GENERAL, DevExpress.XtraBars.BarItem))})
        ts_sm_View_Show.Name = "ts_sm_View_Show"
        ts_sm_View_Show.Text = "Show &Data Areas"
        ts_sm_View_Show.UserData = Nothing
        '
        'TB_VIEW_SHOWDATA_ALL
        '
        TB_VIEW_SHOWDATA_ALL.Caption = "Show G&eneral, Pipes and Junctions"
        TB_VIEW_SHOWDATA_ALL.Delimiter = False
        TB_VIEW_SHOWDATA_ALL.Id = 4
        TB_VIEW_SHOWDATA_ALL.Image = Nothing
        TB_VIEW_SHOWDATA_ALL.Name = "TB_VIEW_SHOWDATA_ALL"
        TB_VIEW_SHOWDATA_ALL.Text = "Show G&eneral, Pipes and Junctions"
        TB_VIEW_SHOWDATA_ALL.UserData = Nothing
        '
        'TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS
        '
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Caption = "Show P&ipes and Junctions Only"
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Delimiter = False
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Id = 4
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Image = Nothing
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Name = "TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS"
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.Text = "Show P&ipes and Junctions Only"
        TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS.UserData = Nothing
        '
        'TB_VIEW_SHOWDATA_PIPES
        '
        TB_VIEW_SHOWDATA_PIPES.Caption = "Show &Pipes Only"
        TB_VIEW_SHOWDATA_PIPES.Delimiter = False
        TB_VIEW_SHOWDATA_PIPES.Id = 4
        TB_VIEW_SHOWDATA_PIPES.Image = Nothing
        TB_VIEW_SHOWDATA_PIPES.Name = "TB_VIEW_SHOWDATA_PIPES"
        TB_VIEW_SHOWDATA_PIPES.Text = "Show &Pipes Only"
        TB_VIEW_SHOWDATA_PIPES.UserData = Nothing
        '
        'TB_VIEW_SHOWDATA_JUNCTIONS
        '
        TB_VIEW_SHOWDATA_JUNCTIONS.Caption = "Show &Junctions Only"
        TB_VIEW_SHOWDATA_JUNCTIONS.Delimiter = False
        TB_VIEW_SHOWDATA_JUNCTIONS.Id = 4
        TB_VIEW_SHOWDATA_JUNCTIONS.Image = Nothing
        TB_VIEW_SHOWDATA_JUNCTIONS.Name = "TB_VIEW_SHOWDATA_JUNCTIONS"
        TB_VIEW_SHOWDATA_JUNCTIONS.Text = "Show &Junctions Only"
        TB_VIEW_SHOWDATA_JUNCTIONS.UserData = Nothing
        '
        'TB_VIEW_SHOWDATA_GENERAL
        '
        TB_VIEW_SHOWDATA_GENERAL.Caption = "Show &General Only"
        TB_VIEW_SHOWDATA_GENERAL.Delimiter = False
        TB_VIEW_SHOWDATA_GENERAL.Id = 4
        TB_VIEW_SHOWDATA_GENERAL.Image = Nothing
        TB_VIEW_SHOWDATA_GENERAL.Name = "TB_VIEW_SHOWDATA_GENERAL"
        TB_VIEW_SHOWDATA_GENERAL.Text = "Show &General Only"
        TB_VIEW_SHOWDATA_GENERAL.UserData = Nothing
        '
        'tb_View_Zoom
        '
        tb_View_Zoom.Caption = "&Zoom"
        tb_View_Zoom.Delimiter = False
        tb_View_Zoom.Id = 125
        tb_View_Zoom.Image = Nothing
        tb_View_Zoom.Name = "tb_View_Zoom"
        tb_View_Zoom.Text = "&Zoom"
        tb_View_Zoom.UserData = Nothing
        '
        'tb_View_ShowData
        '
        tb_View_ShowData.Caption = "Show &Data"
        tb_View_ShowData.Delimiter = False
        tb_View_ShowData.Id = 126
        tb_View_ShowData.Image = Nothing
        tb_View_ShowData.Name = "tb_View_ShowData"
        tb_View_ShowData.Text = "Show &Data"
        tb_View_ShowData.UserData = Nothing
        '
        'tb_View_Bookmark
        '
        tb_View_Bookmark.Caption = "&Bookmarks"
        tb_View_Bookmark.Delimiter = False
        tb_View_Bookmark.Id = 127
        tb_View_Bookmark.Image = Nothing
        tb_View_Bookmark.Name = "tb_View_Bookmark"
        tb_View_Bookmark.Text = "&Bookmarks"
        tb_View_Bookmark.UserData = Nothing
        '
        'tb_P_SelectSpecial
        '
        tb_P_SelectSpecial.Caption = "&Select Special..."
        tb_P_SelectSpecial.Delimiter = False
        tb_P_SelectSpecial.Id = 2
        tb_P_SelectSpecial.Image = Global.CodeBase.My.Resources.Resources.ti_tb_P_SelectSpecial
        tb_P_SelectSpecial.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_P_SelectSpecial, System.Drawing.Image)
        tb_P_SelectSpecial.Name = "tb_P_SelectSpecial"
        tb_P_SelectSpecial.Text = "&Select Special..."
        tb_P_SelectSpecial.UserData = Nothing
        '
        'tb_P_ScenarioManager
        '
        tb_P_ScenarioManager.Caption = "Scenario &Manager..."
        tb_P_ScenarioManager.Delimiter = False
        tb_P_ScenarioManager.Id = 2
        tb_P_ScenarioManager.Image = Global.CodeBase.My.Resources.Resources.ti_tb_P_ScenarioManager
        tb_P_ScenarioManager.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_P_ScenarioManager, System.Drawing.Image)
        tb_P_ScenarioManager.Name = "tb_P_ScenarioManager"
        tb_P_ScenarioManager.Text = "Scenario &Manager..."
        tb_P_ScenarioManager.UserData = Nothing
        '
        'tb_P_AddRemoveSegment
        '
        tb_P_AddRemoveSegment.Caption = "Add/Remove Segment"
        tb_P_AddRemoveSegment.Delimiter = False
        tb_P_AddRemoveSegment.Id = 2
        tb_P_AddRemoveSegment.Image = Global.CodeBase.My.Resources.Resources.ti_tb_P_AddRemoveSegment
        tb_P_AddRemoveSegment.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_P_AddRemoveSegment, System.Drawing.Image)
        tb_P_AddRemoveSegment.Name = "tb_P_AddRemoveSegment"
        tb_P_AddRemoveSegment.Text = "Add/Remove Segment"
        tb_P_AddRemoveSegment.UserData = Nothing
        '
        'tb_P_Delete
        '
        tb_P_Delete.Caption = "&Delete"
        tb_P_Delete.Delimiter = False
        tb_P_Delete.Id = 2
        tb_P_Delete.Image = Global.CodeBase.My.Resources.Resources.ti_tb_P_Delete
        tb_P_Delete.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_P_Delete, System.Drawing.Image)
        tb_P_Delete.Name = "tb_P_Delete"
        tb_P_Delete.Text = "&Delete"
        tb_P_Delete.UserData = Nothing
        '
        'tb_Edit_specialconditions
        '
        tb_Edit_specialconditions.Caption = "Specia&l Conditions"
        tb_Edit_specialconditions.Delimiter = False
        tb_Edit_specialconditions.Id = 2
        tb_Edit_specialconditions.Image = Global.CodeBase.My.Resources.Resources.aft16_cancel
        tb_Edit_specialconditions.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_cancel, System.Drawing.Image)
        tb_Edit_specialconditions.Name = "tb_Edit_specialconditions"
        tb_Edit_specialconditions.Text = "Specia&l Conditions"
        tb_Edit_specialconditions.UserData = Nothing
        '
        'tb_P_SelectAll
        '
        tb_P_SelectAll.Caption = "Select &All"
        tb_P_SelectAll.Delimiter = False
        tb_P_SelectAll.Id = 2
        tb_P_SelectAll.Image = Nothing
        tb_P_SelectAll.Name = "tb_P_SelectAll"
        tb_P_SelectAll.Text = "Select &All"
        tb_P_SelectAll.UserData = Nothing
        '
        'tb_File_Export_PDF
        '
        tb_File_Export_PDF.Caption = "Create A&dobe PDF..."
        tb_File_Export_PDF.Delimiter = False
        tb_File_Export_PDF.Id = 2
        tb_File_Export_PDF.Image = Global.CodeBase.My.Resources.Resources.aft16_filetype_pdf
        tb_File_Export_PDF.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_filetype_pdf, System.Drawing.Image)
        tb_File_Export_PDF.Name = "tb_File_Export_PDF"
        tb_File_Export_PDF.Text = "Create A&dobe PDF..."
        tb_File_Export_PDF.UserData = Nothing
        '
        'tb_File_PrintPreViewSpecial
        '
        tb_File_PrintPreViewSpecial.Caption = "Print Previe&w/Special..."
        tb_File_PrintPreViewSpecial.Delimiter = False
        tb_File_PrintPreViewSpecial.Id = 2
        tb_File_PrintPreViewSpecial.Image = Global.CodeBase.My.Resources.Resources.ti_tb_File_PrintPreViewSpecial
        tb_File_PrintPreViewSpecial.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_File_PrintPreViewSpecial, System.Drawing.Image)
        tb_File_PrintPreViewSpecial.Name = "tb_File_PrintPreViewSpecial"
        tb_File_PrintPreViewSpecial.Text = "Print Previe&w/Special..."
        tb_File_PrintPreViewSpecial.UserData = Nothing
        '
        'tb_File_printsetup
        '
        tb_File_printsetup.Caption = "P&rint Setup..."
        tb_File_printsetup.Delimiter = False
        tb_File_printsetup.Id = 2
        tb_File_printsetup.Image = Global.CodeBase.My.Resources.Resources.ti_tb_File_printsetup
        tb_File_printsetup.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_File_printsetup, System.Drawing.Image)
        tb_File_printsetup.Name = "tb_File_printsetup"
        tb_File_printsetup.Text = "P&rint Setup..."
        tb_File_printsetup.UserData = Nothing
        '
        'tb_Options_ToolboxPreferences
        '
        tb_Options_ToolboxPreferences.Caption = "Too&lbox Preferences..."
        tb_Options_ToolboxPreferences.Delimiter = False
        tb_Options_ToolboxPreferences.Id = 2
        tb_Options_ToolboxPreferences.Image = Nothing
        tb_Options_ToolboxPreferences.Name = "tb_Options_ToolboxPreferences"
        tb_Options_ToolboxPreferences.Text = "Too&lbox Preferences..."
        tb_Options_ToolboxPreferences.UserData = Nothing
        '
        'tb_Options_CustomizeGraph
        '
        tb_Options_CustomizeGraph.Caption = "Detail Gr&aph Format"
        tb_Options_CustomizeGraph.Delimiter = False
        tb_Options_CustomizeGraph.Id = 2
        tb_Options_CustomizeGraph.Image = Global.CodeBase.My.Resources.Resources.aft16_chart_bar_edit
        tb_Options_CustomizeGraph.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_chart_bar_edit, System.Drawing.Image)
        tb_Options_CustomizeGraph.Name = "tb_Options_CustomizeGraph"
        tb_Options_CustomizeGraph.Text = "Detail Gr&aph Format"
        tb_Options_CustomizeGraph.UserData = Nothing
        '
        'tb_Options_WorkspacePreferences
        '
        tb_Options_WorkspacePreferences.Caption = "&Workspace Preferences..."
        tb_Options_WorkspacePreferences.Delimiter = False
        tb_Options_WorkspacePreferences.Id = 2
        tb_Options_WorkspacePreferences.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Options_WorkspacePreferences
        tb_Options_WorkspacePreferences.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_Options_WorkspacePreferences, System.Drawing.Image)
        tb_Options_WorkspacePreferences.Name = "tb_Options_WorkspacePreferences"
        tb_Options_WorkspacePreferences.Text = "&Workspace Preferences..."
        tb_Options_WorkspacePreferences.UserData = Nothing
        '
        'tb_Options_ParameterandUnitPreferences
        '
        tb_Options_ParameterandUnitPreferences.Caption = "&Parameter and Unit Preferences..."
        tb_Options_ParameterandUnitPreferences.Delimiter = False
        tb_Options_ParameterandUnitPreferences.Id = 2
        tb_Options_ParameterandUnitPreferences.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Options_ParameterandUnitPreferences
        tb_Options_ParameterandUnitPreferences.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_Options_ParameterandUnitPreferences, System.Drawing.Image)
        tb_Options_ParameterandUnitPreferences.Name = "tb_Options_ParameterandUnitPreferences"
        tb_Options_ParameterandUnitPreferences.Text = "&Parameter and Unit Preferences..."
        tb_Options_ParameterandUnitPreferences.UserData = Nothing
        '
        'tb_Options_ToolbarandTooltips
        '
        tb_Options_ToolbarandTooltips.Caption = "&Toolbar Styles and Tooltips..."
        tb_Options_ToolbarandTooltips.Delimiter = False
        tb_Options_ToolbarandTooltips.Id = 2
        tb_Options_ToolbarandTooltips.Image = Nothing
        tb_Options_ToolbarandTooltips.Name = "tb_Options_ToolbarandTooltips"
        tb_Options_ToolbarandTooltips.Text = "&Toolbar Styles and Tooltips..."
        tb_Options_ToolbarandTooltips.UserData = Nothing
        '
        'tb_File_saveoutputas
        '
        tb_File_saveoutputas.Caption = "Save O&utput As..."
        tb_File_saveoutputas.Delimiter = False
        tb_File_saveoutputas.Id = 2
        tb_File_saveoutputas.Image = Nothing
        tb_File_saveoutputas.Name = "tb_File_saveoutputas"
        tb_File_saveoutputas.Text = "Save O&utput As..."
        tb_File_saveoutputas.UserData = Nothing
        '
        'tb_File_SaveInput
        '
        tb_File_SaveInput.Caption = "Sa&ve Model Data to File..."
        tb_File_SaveInput.Delimiter = False
        tb_File_SaveInput.Id = 2
        tb_File_SaveInput.Image = Nothing
        tb_File_SaveInput.Name = "tb_File_SaveInput"
        tb_File_SaveInput.Text = "Sa&ve Model Data to File..."
        tb_File_SaveInput.UserData = Nothing
        '
        'tb_MoveToGroup
        '
        tb_MoveToGroup.Delimiter = False
        tb_MoveToGroup.Id = 2
        tb_MoveToGroup.Image = Nothing
        tb_MoveToGroup.Name = "tb_MoveToGroup"
        tb_MoveToGroup.Text = ""
        tb_MoveToGroup.UserData = Nothing
        '
        'TB_ARRANGE_NUDGE_UP
        '
        TB_ARRANGE_NUDGE_UP.Caption = "Nudge &Up"
        TB_ARRANGE_NUDGE_UP.Delimiter = False
        TB_ARRANGE_NUDGE_UP.Id = 2
        TB_ARRANGE_NUDGE_UP.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_UP
        TB_ARRANGE_NUDGE_UP.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_UP, System.Drawing.Image)
        TB_ARRANGE_NUDGE_UP.Name = "TB_ARRANGE_NUDGE_UP"
        TB_ARRANGE_NUDGE_UP.Text = "Nudge &Up"
        TB_ARRANGE_NUDGE_UP.UserData = Nothing
        '
        'TB_ARRANGE_NUDGE_LEFT
        '
        TB_ARRANGE_NUDGE_LEFT.Caption = "Nudge &Left"
        TB_ARRANGE_NUDGE_LEFT.Delimiter = False
        TB_ARRANGE_NUDGE_LEFT.Id = 3
        TB_ARRANGE_NUDGE_LEFT.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_LEFT
        TB_ARRANGE_NUDGE_LEFT.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_LEFT, System.Drawing.Image)
        TB_ARRANGE_NUDGE_LEFT.Name = "TB_ARRANGE_NUDGE_LEFT"
        TB_ARRANGE_NUDGE_LEFT.Text = "Nudge &Left"
        TB_ARRANGE_NUDGE_LEFT.UserData = Nothing
        '
        'TB_ARRANGE_NUDGE_RIGHT
        '
        TB_ARRANGE_NUDGE_RIGHT.Caption = "Nudge &Right"
        TB_ARRANGE_NUDGE_RIGHT.Delimiter = False
        TB_ARRANGE_NUDGE_RIGHT.Id = 3
        TB_ARRANGE_NUDGE_RIGHT.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_RIGHT
        TB_ARRANGE_NUDGE_RIGHT.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_RIGHT, System.Drawing.Image)
        TB_ARRANGE_NUDGE_RIGHT.Name = "TB_ARRANGE_NUDGE_RIGHT"
        TB_ARRANGE_NUDGE_RIGHT.Text = "Nudge &Right"
        TB_ARRANGE_NUDGE_RIGHT.UserData = Nothing
        '
        'TB_ARRANGE_NUDGE_DOWN
        '
        TB_ARRANGE_NUDGE_DOWN.Caption = "Nudge &Down"
        TB_ARRANGE_NUDGE_DOWN.Delimiter = False
        TB_ARRANGE_NUDGE_DOWN.Id = 3
        TB_ARRANGE_NUDGE_DOWN.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_DOWN
        TB_ARRANGE_NUDGE_DOWN.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_NUDGE_DOWN, System.Drawing.Image)
        TB_ARRANGE_NUDGE_DOWN.Name = "TB_ARRANGE_NUDGE_DOWN"
        TB_ARRANGE_NUDGE_DOWN.Text = "Nudge &Down"
        TB_ARRANGE_NUDGE_DOWN.UserData = Nothing
        '
        'RemoveSegment
        '
        RemoveSegment.Caption = "Remove"
        RemoveSegment.Delimiter = False
        RemoveSegment.Id = 3
        RemoveSegment.Image = Nothing
        RemoveSegment.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(Remove2, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Remove3, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Remove4, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(Remove5, DevExpress.XtraBars.BarItem))})
        RemoveSegment.Name = "RemoveSegment"
        RemoveSegment.Text = "Remove"
        RemoveSegment.UserData = Nothing
        '
        'Remove2
        '
        Remove2.Caption = "2"
        Remove2.Delimiter = False
        Remove2.Id = 173
        Remove2.Image = Nothing
        Remove2.Name = "Remove2"
        Remove2.Text = "2"
        Remove2.UserData = Nothing
        '
        'Remove3
        '
        Remove3.Caption = "3"
        Remove3.Delimiter = False
        Remove3.Id = 174
        Remove3.Image = Nothing
        Remove3.Name = "Remove3"
        Remove3.Text = "3"
        Remove3.UserData = Nothing
        '
        'Remove4
        '
        Remove4.Caption = "4"
        Remove4.Delimiter = False
        Remove4.Id = 175
        Remove4.Image = Nothing
        Remove4.Name = "Remove4"
        Remove4.Text = "4"
        Remove4.UserData = Nothing
        '
        'Remove5
        '
        Remove5.Caption = "5"
        Remove5.Delimiter = False
        Remove5.Id = 176
        Remove5.Image = Nothing
        Remove5.Name = "Remove5"
        Remove5.Text = "5"
        Remove5.UserData = Nothing
        '
        'TB_ARRANGE_SEGMENTPIPE_ADD
        '
        TB_ARRANGE_SEGMENTPIPE_ADD.Caption = "&Add"
        TB_ARRANGE_SEGMENTPIPE_ADD.Delimiter = False
        TB_ARRANGE_SEGMENTPIPE_ADD.Id = 4
        TB_ARRANGE_SEGMENTPIPE_ADD.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_ADD
        TB_ARRANGE_SEGMENTPIPE_ADD.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_ADD, System.Drawing.Image)
        TB_ARRANGE_SEGMENTPIPE_ADD.Name = "TB_ARRANGE_SEGMENTPIPE_ADD"
        TB_ARRANGE_SEGMENTPIPE_ADD.Text = "&Add"
        TB_ARRANGE_SEGMENTPIPE_ADD.UserData = Nothing
        '
        'TB_ARRANGE_SEGMENTPIPE_MANAGER
        '
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Caption = "&Manager..."
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Delimiter = False
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Id = 4
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_MANAGER
        TB_ARRANGE_SEGMENTPIPE_MANAGER.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_MANAGER, System.Drawing.Image)
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Name = "TB_ARRANGE_SEGMENTPIPE_MANAGER"
        TB_ARRANGE_SEGMENTPIPE_MANAGER.Text = "&Manager..."
        TB_ARRANGE_SEGMENTPIPE_MANAGER.UserData = Nothing
        '
        'TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT
        '
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Caption = "Save Window &Positions On Exit"
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Delimiter = False
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Id = 4
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Image = Nothing
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Name = "TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT"
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Text = "Save Window &Positions On Exit"
        TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.UserData = Nothing
        '
        'tb_View_ZoomIn
        '
        tb_View_ZoomIn.Caption = "Zoom &In"
        tb_View_ZoomIn.Delimiter = False
        tb_View_ZoomIn.Id = 4
        tb_View_ZoomIn.Image = Global.CodeBase.My.Resources.Resources.aft16_magnifier_zoom_in
        tb_View_ZoomIn.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_magnifier_zoom_in, System.Drawing.Image)
        tb_View_ZoomIn.Name = "tb_View_ZoomIn"
        tb_View_ZoomIn.Text = "Zoom &In"
        tb_View_ZoomIn.UserData = Nothing
        '
        'tb_View_ZoomOut
        '
        tb_View_ZoomOut.Caption = "Zoom &Out"
        tb_View_ZoomOut.Delimiter = False
        tb_View_ZoomOut.Id = 4
        tb_View_ZoomOut.Image = Global.CodeBase.My.Resources.Resources.aft16_magifier_zoom_out
        tb_View_ZoomOut.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_magifier_zoom_out, System.Drawing.Image)
        tb_View_ZoomOut.Name = "tb_View_ZoomOut"
        tb_View_ZoomOut.Text = "Zoom &Out"
        tb_View_ZoomOut.UserData = Nothing
        '
        'tb_View_WorkspaceSize
        '
        tb_View_WorkspaceSize.Caption = "&Workspace Size..."
        tb_View_WorkspaceSize.Delimiter = False
        tb_View_WorkspaceSize.Id = 4
        tb_View_WorkspaceSize.Image = Nothing
        tb_View_WorkspaceSize.Name = "tb_View_WorkspaceSize"
        tb_View_WorkspaceSize.Text = "&Workspace Size..."
        tb_View_WorkspaceSize.UserData = Nothing
        '
        'tb_View_DisplayPipesAndJunctions
        '
        tb_View_DisplayPipesAndJunctions.Caption = "Display Pipes and &Junctions..."
        tb_View_DisplayPipesAndJunctions.Delimiter = False
        tb_View_DisplayPipesAndJunctions.Id = 4
        tb_View_DisplayPipesAndJunctions.Image = Nothing
        tb_View_DisplayPipesAndJunctions.Name = "tb_View_DisplayPipesAndJunctions"
        tb_View_DisplayPipesAndJunctions.Text = "Display Pipes and &Junctions..."
        tb_View_DisplayPipesAndJunctions.UserData = Nothing
        '
        'tb_View_ZoomCustom
        '
        tb_View_ZoomCustom.Caption = "Zoom Custom (0%)..."
        tb_View_ZoomCustom.Delimiter = False
        tb_View_ZoomCustom.Id = 4
        tb_View_ZoomCustom.Image = Nothing
        tb_View_ZoomCustom.Name = "tb_View_ZoomCustom"
        tb_View_ZoomCustom.Text = "Zoom Custom (0%)..."
        tb_View_ZoomCustom.UserData = Nothing
        '
        'tb_View_FlowTotal
        '
        tb_View_FlowTotal.Caption = "F&low Total..."
        tb_View_FlowTotal.Delimiter = False
        tb_View_FlowTotal.Id = 4
        tb_View_FlowTotal.Image = Nothing
        tb_View_FlowTotal.Name = "tb_View_FlowTotal"
        tb_View_FlowTotal.Text = "F&low Total..."
        tb_View_FlowTotal.UserData = Nothing
        '
        'tb_gr_GraphFromWorkspace
        '
        tb_gr_GraphFromWorkspace.Caption = "Graph"
        tb_gr_GraphFromWorkspace.Delimiter = False
        tb_gr_GraphFromWorkspace.Id = 4
        tb_gr_GraphFromWorkspace.Image = Nothing
        tb_gr_GraphFromWorkspace.Name = "tb_gr_GraphFromWorkspace"
        tb_gr_GraphFromWorkspace.Text = "Graph"
        tb_gr_GraphFromWorkspace.UserData = Nothing
        '
        'tb_gr_GFWXTS
        '
        tb_gr_GFWXTS.Caption = "Transient XTS"
        tb_gr_GFWXTS.Delimiter = False
        tb_gr_GFWXTS.Id = 4
        tb_gr_GFWXTS.Image = Nothing
        tb_gr_GFWXTS.Name = "tb_gr_GFWXTS"
        tb_gr_GFWXTS.Text = "Transient XTS"
        tb_gr_GFWXTS.UserData = Nothing
        '
        'tb_gr_FolderLoad
        '
        tb_gr_FolderLoad.Caption = "Folder Actions"
        tb_gr_FolderLoad.Delimiter = False
        tb_gr_FolderLoad.Id = 4
        tb_gr_FolderLoad.Image = Global.CodeBase.My.Resources.Resources.aft16_graphfolderActions
        tb_gr_FolderLoad.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_graphfolderActions, System.Drawing.Image)
        tb_gr_FolderLoad.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(CType(tb_gr_FolderLoadMenu, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_gr_GroupSaveLayout, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_gr_GroupLoadLayout, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_gr_FolderCloseItems, DevExpress.XtraBars.BarItem)), New DevExpress.XtraBars.LinkPersistInfo(CType(tb_gr_GraphDeleteItems, DevExpress.XtraBars.BarItem))})
        tb_gr_FolderLoad.Name = "tb_gr_FolderLoad"
        tb_gr_FolderLoad.Text = "Folder Actions"
        tb_gr_FolderLoad.UserData = Nothing
        '
        'tb_Arrange_2DOrOrtho
        '
        tb_Arrange_2DOrOrtho.Caption = "2D"
        tb_Arrange_2DOrOrtho.Delimiter = False
        tb_Arrange_2DOrOrtho.Id = 9
        tb_Arrange_2DOrOrtho.Image = Nothing
        tb_Arrange_2DOrOrtho.Name = "tb_Arrange_2DOrOrtho"
        tb_Arrange_2DOrOrtho.Text = "2D"
        tb_Arrange_2DOrOrtho.UserData = Nothing
        '
        'tb_gr_Create
        '
        tb_gr_Create.Caption = "Add Graph To List"
        tb_gr_Create.Delimiter = False
        tb_gr_Create.Id = 12
        tb_gr_Create.Image = Global.CodeBase.My.Resources.Resources.aft16_chart_bar_add
        tb_gr_Create.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_chart_bar_add, System.Drawing.Image)
        tb_gr_Create.Name = "tb_gr_Create"
        tb_gr_Create.Text = "Add Graph To List"
        tb_gr_Create.UserData = Nothing
        '
        'tb_gr_save
        '
        tb_gr_save.Caption = "Update Current Graph in List"
        tb_gr_save.Delimiter = False
        tb_gr_save.Id = 13
        tb_gr_save.Image = Global.CodeBase.My.Resources.Resources.aft16_Chart_Save
        tb_gr_save.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_Chart_Save, System.Drawing.Image)
        tb_gr_save.Name = "tb_gr_save"
        tb_gr_save.Text = "Update Current Graph in List"
        tb_gr_save.UserData = Nothing
        '
        'tb_Workspace_spec_cond
        '
        tb_Workspace_spec_cond.Caption = "Specia&l Conditions"
        tb_Workspace_spec_cond.Delimiter = False
        tb_Workspace_spec_cond.Id = 45
        tb_Workspace_spec_cond.Image = Global.CodeBase.My.Resources.Resources.aft16_cancel
        tb_Workspace_spec_cond.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.aft16_cancel, System.Drawing.Image)
        tb_Workspace_spec_cond.Name = "tb_Workspace_spec_cond"
        tb_Workspace_spec_cond.Text = "Specia&l Conditions"
        tb_Workspace_spec_cond.UserData = Nothing
        '
        'tb_tabH
        '
        tb_tabH.Caption = "Toggle Horizontal Tabs"
        tb_tabH.Delimiter = False
        tb_tabH.Id = 91
        tb_tabH.Image = Global.CodeBase.My.Resources.Resources.ti_tb_tabH
        tb_tabH.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_tabH, System.Drawing.Image)
        tb_tabH.Name = "tb_tabH"
        tb_tabH.Text = "Toggle Horizontal Tabs"
        tb_tabH.UserData = Nothing
        '
        'tbTabV
        '
        tbTabV.Caption = "Toggle Vertical Tabs"
        tbTabV.Delimiter = False
        tbTabV.Id = 92
        tbTabV.Image = Global.CodeBase.My.Resources.Resources.ti_tbTabV
        tbTabV.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tbTabV, System.Drawing.Image)
        tbTabV.Name = "tbTabV"
        tbTabV.Text = "Toggle Vertical Tabs"
        tbTabV.UserData = Nothing
        '
        'tb_tabReset
        '
        tb_tabReset.Caption = "Reset Tabs (single tab group)"
        tb_tabReset.Delimiter = False
        tb_tabReset.Id = 93
        tb_tabReset.Image = Global.CodeBase.My.Resources.Resources.ti_tb_tabReset
        tb_tabReset.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_tabReset, System.Drawing.Image)
        tb_tabReset.Name = "tb_tabReset"
        tb_tabReset.Text = "Reset Tabs (single tab group)"
        tb_tabReset.UserData = Nothing
        '
        'tb_NudgeDownNudge
        '
        tb_NudgeDownNudge.Caption = "Nudge &Down"
        tb_NudgeDownNudge.Delimiter = False
        tb_NudgeDownNudge.Id = 94
        tb_NudgeDownNudge.Image = Global.CodeBase.My.Resources.Resources.ti_tb_NudgeDownNudge
        tb_NudgeDownNudge.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_NudgeDownNudge, System.Drawing.Image)
        tb_NudgeDownNudge.Name = "tb_NudgeDownNudge"
        tb_NudgeDownNudge.Text = "Nudge &Down"
        tb_NudgeDownNudge.UserData = Nothing
        '
        'tb_NudgeLeftNudge
        '
        tb_NudgeLeftNudge.Caption = "Nudge &Left"
        tb_NudgeLeftNudge.Delimiter = False
        tb_NudgeLeftNudge.Id = 95
        tb_NudgeLeftNudge.Image = Global.CodeBase.My.Resources.Resources.ti_tb_NudgeLeftNudge
        tb_NudgeLeftNudge.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_NudgeLeftNudge, System.Drawing.Image)
        tb_NudgeLeftNudge.Name = "tb_NudgeLeftNudge"
        tb_NudgeLeftNudge.Text = "Nudge &Left"
        tb_NudgeLeftNudge.UserData = Nothing
        '
        'tb_NudgeUpNudge
        '
        tb_NudgeUpNudge.Caption = "Nudge &Up"
        tb_NudgeUpNudge.Delimiter = False
        tb_NudgeUpNudge.Id = 96
        tb_NudgeUpNudge.Image = Global.CodeBase.My.Resources.Resources.ti_tb_NudgeUpNudge
        tb_NudgeUpNudge.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_NudgeUpNudge, System.Drawing.Image)
        tb_NudgeUpNudge.Name = "tb_NudgeUpNudge"
        tb_NudgeUpNudge.Text = "Nudge &Up"
        tb_NudgeUpNudge.UserData = Nothing
        '
        'tb_NudgeRightNudge
        '
        tb_NudgeRightNudge.Caption = "Nudge &Right"
        tb_NudgeRightNudge.Delimiter = False
        tb_NudgeRightNudge.Id = 97
        tb_NudgeRightNudge.Image = Global.CodeBase.My.Resources.Resources.ti_tb_NudgeRightNudge
        tb_NudgeRightNudge.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_NudgeRightNudge, System.Drawing.Image)
        tb_NudgeRightNudge.Name = "tb_NudgeRightNudge"
        tb_NudgeRightNudge.Text = "Nudge &Right"
        tb_NudgeRightNudge.UserData = Nothing
        '
        'TB_SHOWHEADER_OP
        '
        TB_SHOWHEADER_OP.Caption = "Show:"
        TB_SHOWHEADER_OP.Delimiter = False
        TB_SHOWHEADER_OP.Id = 98
        TB_SHOWHEADER_OP.Image = Nothing
        TB_SHOWHEADER_OP.Name = "TB_SHOWHEADER_OP"
        TB_SHOWHEADER_OP.Text = "Show:"
        TB_SHOWHEADER_OP.UserData = Nothing
        '
        'TB_ZOOMHEADER_WS
        '
        TB_ZOOMHEADER_WS.Caption = "100%"
        TB_ZOOMHEADER_WS.Delimiter = False
        TB_ZOOMHEADER_WS.Id = 99
        TB_ZOOMHEADER_WS.Image = Nothing
        TB_ZOOMHEADER_WS.Name = "TB_ZOOMHEADER_WS"
        TB_ZOOMHEADER_WS.Text = "100%"
        TB_ZOOMHEADER_WS.UserData = Nothing
        '
        'TB_ZOOM100
        '
        TB_ZOOM100.Caption = "Zoom 100"
        TB_ZOOM100.Delimiter = False
        TB_ZOOM100.Id = 100
        TB_ZOOM100.Image = Global.CodeBase.My.Resources.Resources.ti_TB_ZOOM100
        TB_ZOOM100.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_TB_ZOOM100, System.Drawing.Image)
        TB_ZOOM100.Name = "TB_ZOOM100"
        TB_ZOOM100.Text = "Zoom 100"
        TB_ZOOM100.UserData = Nothing
        '
        'tb_Workspace_ZoomIn
        '
        tb_Workspace_ZoomIn.Caption = "Zoom &In"
        tb_Workspace_ZoomIn.Delimiter = False
        tb_Workspace_ZoomIn.Id = 101
        tb_Workspace_ZoomIn.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Workspace_ZoomIn
        tb_Workspace_ZoomIn.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_Workspace_ZoomIn, System.Drawing.Image)
        tb_Workspace_ZoomIn.Name = "tb_Workspace_ZoomIn"
        tb_Workspace_ZoomIn.Text = "Zoom &In"
        tb_Workspace_ZoomIn.UserData = Nothing
        '
        'tb_Workspace_ZoomOut
        '
        tb_Workspace_ZoomOut.Caption = "Zoom &Out"
        tb_Workspace_ZoomOut.Delimiter = False
        tb_Workspace_ZoomOut.Id = 102
        tb_Workspace_ZoomOut.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Workspace_ZoomOut
        tb_Workspace_ZoomOut.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_Workspace_ZoomOut, System.Drawing.Image)
        tb_Workspace_ZoomOut.Name = "tb_Workspace_ZoomOut"
        tb_Workspace_ZoomOut.Text = "Zoom &Out"
        tb_Workspace_ZoomOut.UserData = Nothing
        '
        'tb_GR_GraphFormatting
        '
        tb_GR_GraphFormatting.Caption = "Auxiliary Graph &Formatting..."
        tb_GR_GraphFormatting.Delimiter = False
        tb_GR_GraphFormatting.Id = 105
        tb_GR_GraphFormatting.Image = Global.CodeBase.My.Resources.Resources.ti_tb_GR_GraphFormatting
        tb_GR_GraphFormatting.ImageOptions.Image = CType(Global.CodeBase.My.Resources.Resources.ti_tb_GR_GraphFormatting, System.Drawing.Image)
        tb_GR_GraphFormatting.Name = "tb_GR_GraphFormatting"
        tb_GR_GraphFormatting.Text = "Auxiliary Graph &Formatting..."
        tb_GR_GraphFormatting.UserData = Nothing
        '
        'tb_WindowHorz3
        '
        tb_WindowHorz3.Caption = "Three H&orizontal Tabs"
        tb_WindowHorz3.Delimiter = False
        tb_WindowHorz3.Id = 108
        tb_WindowHorz3.Image = Nothing
        tb_WindowHorz3.Name = "tb_WindowHorz3"
        tb_WindowHorz3.Text = "Three H&orizontal Tabs"
        tb_WindowHorz3.UserData = Nothing
        '
        'tb_gr_hid
        '
        tb_gr_hid.Caption = "< Graphs"
        tb_gr_hid.Delimiter = False
        tb_gr_hid.Id = 109
        tb_gr_hid.Image = Nothing
        tb_gr_hid.Name = "tb_gr_hid"
        tb_gr_hid.Text = "< Graphs"
        tb_gr_hid.UserData = Nothing
        '
        'IMGToolBox10
        '
        IMGToolBox10.Caption = "IMGToolBox10"
        IMGToolBox10.Delimiter = False
        IMGToolBox10.Id = 130
        IMGToolBox10.Image = Nothing
        IMGToolBox10.Name = "IMGToolBox10"
        IMGToolBox10.Text = "IMGToolBox10"
        IMGToolBox10.UserData = Nothing
        '
        'IMGToolBox11
        '
        IMGToolBox11.Caption = "IMGToolBox11"
        IMGToolBox11.Delimiter = False
        IMGToolBox11.Id = 131
        IMGToolBox11.Image = Nothing
        IMGToolBox11.Name = "IMGToolBox11"
        IMGToolBox11.Text = "IMGToolBox11"
        IMGToolBox11.UserData = Nothing
        '
        'IMGToolBox09
        '
        IMGToolBox09.Caption = "IMGToolBox09"
        IMGToolBox09.Delimiter = False
        IMGToolBox09.Id = 132
        IMGToolBox09.Image = Nothing
        IMGToolBox09.Name = "IMGToolBox09"
        IMGToolBox09.Text = "IMGToolBox09"
        IMGToolBox09.UserData = Nothing
        '
        'IMGToolBox14
        '
        IMGToolBox14.Caption = "IMGToolBox14"
        IMGToolBox14.Delimiter = False
        IMGToolBox14.Id = 133
        IMGToolBox14.Image = Nothing
        IMGToolBox14.Name = "IMGToolBox14"
        IMGToolBox14.Text = "IMGToolBox14"
        IMGToolBox14.UserData = Nothing
        '
        'IMGToolBox12
        '
        IMGToolBox12.Caption = "IMGToolBox12"
        IMGToolBox12.Delimiter = False
        IMGToolBox12.Id = 134
        IMGToolBox12.Image = Nothing
        IMGToolBox12.Name = "IMGToolBox12"
        IMGToolBox12.Text = "IMGToolBox12"
        IMGToolBox12.UserData = Nothing
        '
        'IMGToolBox08
        '
        IMGToolBox08.Caption = "IMGToolBox08"
        IMGToolBox08.Delimiter = False
        IMGToolBox08.Id = 135
        IMGToolBox08.Image = Nothing
        IMGToolBox08.Name = "IMGToolBox08"
        IMGToolBox08.Text = "IMGToolBox08"
        IMGToolBox08.UserData = Nothing
        '
        'IMGToolBox13
        '
        IMGToolBox13.Caption = "IMGToolBox13"
        IMGToolBox13.Delimiter = False
        IMGToolBox13.Id = 136
        IMGToolBox13.Image = Nothing
        IMGToolBox13.Name = "IMGToolBox13"
        IMGToolBox13.Text = "IMGToolBox13"
        IMGToolBox13.UserData = Nothing
        '
        'IMGToolBox02
        '
        IMGToolBox02.Caption = "IMGToolBox02"
        IMGToolBox02.Delimiter = False
        IMGToolBox02.Id = 137
        IMGToolBox02.Image = Nothing
        IMGToolBox02.Name = "IMGToolBox02"
        IMGToolBox02.Text = "IMGToolBox02"
        IMGToolBox02.UserData = Nothing
        '
        'IMGToolBox07
        '
        IMGToolBox07.Caption = "IMGToolBox07"
        IMGToolBox07.Delimiter = False
        IMGToolBox07.Id = 138
        IMGToolBox07.Image = Nothing
        IMGToolBox07.Name = "IMGToolBox07"
        IMGToolBox07.Text = "IMGToolBox07"
        IMGToolBox07.UserData = Nothing
        '
        'IMGToolBox03
        '
        IMGToolBox03.Caption = "IMGToolBox03"
        IMGToolBox03.Delimiter = False
        IMGToolBox03.Id = 139
        IMGToolBox03.Image = Nothing
        IMGToolBox03.Name = "IMGToolBox03"
        IMGToolBox03.Text = "IMGToolBox03"
        IMGToolBox03.UserData = Nothing
        '
        'IMGToolBox01
        '
        IMGToolBox01.Caption = "IMGToolBox01"
        IMGToolBox01.Delimiter = False
        IMGToolBox01.Id = 140
        IMGToolBox01.Image = Nothing
        IMGToolBox01.Name = "IMGToolBox01"
        IMGToolBox01.Text = "IMGToolBox01"
        IMGToolBox01.UserData = Nothing
        '
        'IMGToolBox06
        '
        IMGToolBox06.Caption = "IMGToolBox06"
        IMGToolBox06.Delimiter = False
        IMGToolBox06.Id = 141
        IMGToolBox06.Image = Nothing
        IMGToolBox06.Name = "IMGToolBox06"
        IMGToolBox06.Text = "IMGToolBox06"
        IMGToolBox06.UserData = Nothing
        '
        'IMGToolBox04
        '
        IMGToolBox04.Caption = "IMGToolBox04"
        IMGToolBox04.Delimiter = False
        IMGToolBox04.Id = 142
        IMGToolBox04.Image = Nothing
        IMGToolBox04.Name = "IMGToolBox04"
        IMGToolBox04.Text = "IMGToolBox04"
        IMGToolBox04.UserData = Nothing
        '
        'IMGToolBox15
        '
        IMGToolBox15.Caption = "IMGToolBox15"
        IMGToolBox15.Delimiter = False
        IMGToolBox15.Id = 143
        IMGToolBox15.Image = Nothing
        IMGToolBox15.Name = "IMGToolBox15"
        IMGToolBox15.Text = "IMGToolBox15"
        IMGToolBox15.UserData = Nothing
        '
        'IMGToolBox05
        '
        IMGToolBox05.Caption = "IMGToolBox05"
        IMGToolBox05.Delimiter = False
        IMGToolBox05.Id = 144
        IMGToolBox05.Image = Nothing
        IMGToolBox05.Name = "IMGToolBox05"
        IMGToolBox05.Text = "IMGToolBox05"
        IMGToolBox05.UserData = Nothing
        '
        'IMGToolBox26
        '
        IMGToolBox26.Caption = "IMGToolBox26"
        IMGToolBox26.Delimiter = False
        IMGToolBox26.Id = 145
        IMGToolBox26.Image = Nothing
        IMGToolBox26.Name = "IMGToolBox26"
        IMGToolBox26.Text = "IMGToolBox26"
        IMGToolBox26.UserData = Nothing
        '
        'IMGToolBox16
        '
        IMGToolBox16.Caption = "IMGToolBox16"
        IMGToolBox16.Delimiter = False
        IMGToolBox16.Id = 146
        IMGToolBox16.Image = Nothing
        IMGToolBox16.Name = "IMGToolBox16"
        IMGToolBox16.Text = "IMGToolBox16"
        IMGToolBox16.UserData = Nothing
        '
        'IMGToolBox27
        '
        IMGToolBox27.Caption = "IMGToolBox27"
        IMGToolBox27.Delimiter = False
        IMGToolBox27.Id = 147
        IMGToolBox27.Image = Nothing
        IMGToolBox27.Name = "IMGToolBox27"
        IMGToolBox27.Text = "IMGToolBox27"
        IMGToolBox27.UserData = Nothing
        '
        'IMGToolBox25
        '
        IMGToolBox25.Caption = "IMGToolBox25"
        IMGToolBox25.Delimiter = False
    End Sub

End Class
