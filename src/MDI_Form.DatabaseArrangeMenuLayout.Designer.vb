Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu


Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        '
        'tb_View_PrintFormatInput
        '
        Me.tb_View_PrintFormatInput.Id = 2
        Me.tb_View_PrintFormatInput.Image = My.Resources.aft16_Print_Options
        Me.tb_View_PrintFormatInput.ImageOptions.Image = CType(My.Resources.aft16_Print_Options, System.Drawing.Image)
        Me.tb_View_PrintFormatInput.Name = "tb_View_PrintFormatInput"
        Me.tb_View_PrintFormatInput.Text = "Model Data Print &Content..."
        Me.tb_View_PrintFormatInput.UserData = Nothing
        '
        'tb_View_SelectGraphData
        '
        Me.tb_View_SelectGraphData.Caption = "Select &Graph Parameters..."
        Me.tb_View_SelectGraphData.Delimiter = False
        Me.tb_View_SelectGraphData.Id = 2
        Me.tb_View_SelectGraphData.Image = My.Resources.aft16_table_edit
        Me.tb_View_SelectGraphData.ImageOptions.Image = CType(My.Resources.aft16_table_edit, System.Drawing.Image)
        Me.tb_View_SelectGraphData.Name = "tb_View_SelectGraphData"
        Me.tb_View_SelectGraphData.Text = "Select &Graph Parameters..."
        Me.tb_View_SelectGraphData.UserData = Nothing
        '
        'tb_gr_FormatQuick
        '
        Me.tb_gr_FormatQuick.Caption = "&Quick Graph Formatting..."
        Me.tb_gr_FormatQuick.Delimiter = False
        Me.tb_gr_FormatQuick.Id = 11
        Me.tb_gr_FormatQuick.Image = My.Resources.aft16_chart_line_edit
        Me.tb_gr_FormatQuick.ImageOptions.Image = CType(My.Resources.aft16_chart_line_edit, System.Drawing.Image)
        Me.tb_gr_FormatQuick.Name = "tb_gr_FormatQuick"
        Me.tb_gr_FormatQuick.Text = "&Quick Graph Formatting..."
        Me.tb_gr_FormatQuick.UserData = Nothing
        '
        'tb_graphAll
        '
        Me.tb_graphAll.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tb_graphAll.Caption = "Graph Options"
        Me.tb_graphAll.Delimiter = False
        Me.tb_graphAll.Id = 159
        Me.tb_graphAll.Image = Nothing
        Me.tb_graphAll.Name = "tb_graphAll"
        Me.tb_graphAll.Text = "Graph Options"
        Me.tb_graphAll.UserData = Nothing
        '
        'tb_View_VisualReportControl
        '
        Me.tb_View_VisualReportControl.Caption = "&Visual Report Control..."
        Me.tb_View_VisualReportControl.Delimiter = False
        Me.tb_View_VisualReportControl.Id = 2
        Me.tb_View_VisualReportControl.Image = My.Resources.aft16_eye_pencil
        Me.tb_View_VisualReportControl.ImageOptions.Image = CType(My.Resources.aft16_eye_pencil, System.Drawing.Image)
        Me.tb_View_VisualReportControl.Name = "tb_View_VisualReportControl"
        Me.tb_View_VisualReportControl.Text = "&Visual Report Control..."
        Me.tb_View_VisualReportControl.UserData = Nothing
        '
        'tb_Tools_DesignAlerts
        '
        Me.tb_Tools_DesignAlerts.Caption = "Design Alert Manager..."
        Me.tb_Tools_DesignAlerts.Delimiter = False
        Me.tb_Tools_DesignAlerts.Id = 197
        Me.tb_Tools_DesignAlerts.Image = My.Resources.DesignAlertBlack_16
        Me.tb_Tools_DesignAlerts.ImageOptions.Image = CType(My.Resources.DesignAlertBlack_16, System.Drawing.Image)
        Me.tb_Tools_DesignAlerts.Name = "tb_Tools_DesignAlerts"
        Me.tb_Tools_DesignAlerts.Text = "Design Alert Manager..."
        Me.tb_Tools_DesignAlerts.UserData = Nothing
        '
        'tb_tools_MultiConditionEvents
        '
        Me.tb_tools_MultiConditionEvents.Caption = "Event Manager..."
        Me.tb_tools_MultiConditionEvents.Delimiter = False
        Me.tb_tools_MultiConditionEvents.Id = 241
        Me.tb_tools_MultiConditionEvents.Image = My.Resources.AFT16_Flags
        Me.tb_tools_MultiConditionEvents.ImageOptions.Image = CType(My.Resources.AFT16_Flags, System.Drawing.Image)
        Me.tb_tools_MultiConditionEvents.Name = "tb_tools_MultiConditionEvents"
        Me.tb_tools_MultiConditionEvents.Text = "Event Manager..."
        Me.tb_tools_MultiConditionEvents.UserData = Nothing
        '
        'tb_View_CostAppManager
        '
        Me.tb_View_CostAppManager.Caption = "&Cost Application Manager..."
        Me.tb_View_CostAppManager.Delimiter = False
        Me.tb_View_CostAppManager.Id = 2
        Me.tb_View_CostAppManager.Image = My.Resources.ti_tb_View_CostAppManager
        Me.tb_View_CostAppManager.ImageOptions.Image = CType(My.Resources.ti_tb_View_CostAppManager, System.Drawing.Image)
        Me.tb_View_CostAppManager.Name = "tb_View_CostAppManager"
        Me.tb_View_CostAppManager.Text = "&Cost Application Manager..."
        Me.tb_View_CostAppManager.UserData = Nothing
        '
        'tb_View_CostSummary
        '
        Me.tb_View_CostSummary.Caption = "Cost Summar&y..."
        Me.tb_View_CostSummary.Delimiter = False
        Me.tb_View_CostSummary.Id = 2
        Me.tb_View_CostSummary.Image = My.Resources.ti_tb_View_CostSummary
        Me.tb_View_CostSummary.ImageOptions.Image = CType(My.Resources.ti_tb_View_CostSummary, System.Drawing.Image)
        Me.tb_View_CostSummary.Name = "tb_View_CostSummary"
        Me.tb_View_CostSummary.Text = "Cost Summar&y..."
        Me.tb_View_CostSummary.UserData = Nothing
        '
        'tb_View_AnnotationManager
        '
        Me.tb_View_AnnotationManager.Caption = "&Annotation Manager..."
        Me.tb_View_AnnotationManager.Delimiter = False
        Me.tb_View_AnnotationManager.Id = 2
        Me.tb_View_AnnotationManager.Image = Nothing
        Me.tb_View_AnnotationManager.Name = "tb_View_AnnotationManager"
        Me.tb_View_AnnotationManager.Text = "&Annotation Manager..."
        Me.tb_View_AnnotationManager.UserData = Nothing
        '
        'tb_Tools_DesignNotebook
        '
        Me.tb_Tools_DesignNotebook.Caption = "Design Notebook"
        Me.tb_Tools_DesignNotebook.Delimiter = False
        Me.tb_Tools_DesignNotebook.Id = 308
        Me.tb_Tools_DesignNotebook.Image = Nothing
        Me.tb_Tools_DesignNotebook.Name = "tb_Tools_DesignNotebook"
        Me.tb_Tools_DesignNotebook.Text = "Design Notebook"
        Me.tb_Tools_DesignNotebook.UserData = Nothing
        '
        'tb_fluidPropViewer
        '
        Me.tb_fluidPropViewer.Caption = "Fluid Property Viewers"
        Me.tb_fluidPropViewer.Delimiter = False
        Me.tb_fluidPropViewer.Id = 191
        Me.tb_fluidPropViewer.Image = Nothing
        Me.tb_fluidPropViewer.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_propView_SC), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_propViewer_CP)})
        Me.tb_fluidPropViewer.Name = "tb_fluidPropViewer"
        Me.tb_fluidPropViewer.Text = "Fluid Property Viewers"
        Me.tb_fluidPropViewer.UserData = Nothing
        '
        'tb_propView_SC
        '
        Me.tb_propView_SC.Caption = "SteamCalc..."
        Me.tb_propView_SC.Delimiter = False
        Me.tb_propView_SC.Id = 192
        Me.tb_propView_SC.Image = Nothing
        Me.tb_propView_SC.Name = "tb_propView_SC"
        Me.tb_propView_SC.Text = "SteamCalc..."
        Me.tb_propView_SC.UserData = Nothing
        '
        'tb_propViewer_CP
        '
        Me.tb_propViewer_CP.Caption = "Chempak..."
        Me.tb_propViewer_CP.Delimiter = False
        Me.tb_propViewer_CP.Id = 193
        Me.tb_propViewer_CP.Image = Nothing
        Me.tb_propViewer_CP.Name = "tb_propViewer_CP"
        Me.tb_propViewer_CP.Text = "Chempak..."
        Me.tb_propViewer_CP.UserData = Nothing
        '
        'tb_Options_Modules
        '
        Me.tb_Options_Modules.Caption = "Activate &Modules..."
        Me.tb_Options_Modules.Delimiter = False
        Me.tb_Options_Modules.Id = 2
        Me.tb_Options_Modules.Image = Nothing
        Me.tb_Options_Modules.Name = "tb_Options_Modules"
        Me.tb_Options_Modules.Text = "Activate &Modules..."
        Me.tb_Options_Modules.UserData = Nothing
        '
        'tb_tools_BandC
        '
        Me.tb_tools_BandC.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_tools_BandC.Caption = "Enable Redfern Consulting Features"
        Me.tb_tools_BandC.Delimiter = False
        Me.tb_tools_BandC.Id = 230
        Me.tb_tools_BandC.Image = Nothing
        Me.tb_tools_BandC.Name = "tb_tools_BandC"
        Me.tb_tools_BandC.Text = "Enable Redfern Consulting Features"
        Me.tb_tools_BandC.UserData = Nothing
        '
        'tb_tool_ShowELicenseStatus
        '
        Me.tb_tool_ShowELicenseStatus.Caption = "eLicense Information..."
        Me.tb_tool_ShowELicenseStatus.Delimiter = False
        Me.tb_tool_ShowELicenseStatus.Id = 106
        Me.tb_tool_ShowELicenseStatus.Image = Nothing
        Me.tb_tool_ShowELicenseStatus.Name = "tb_tool_ShowELicenseStatus"
        Me.tb_tool_ShowELicenseStatus.Text = "eLicense Information..."
        Me.tb_tool_ShowELicenseStatus.UserData = Nothing
        '
        'tb_tool_KeepNetworkLicenseCheckedOut
        '
        Me.tb_tool_KeepNetworkLicenseCheckedOut.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Caption = "Keep Network eLicense Checked Out"
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Delimiter = False
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Id = 107
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Image = Nothing
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Name = "tb_tool_KeepNetworkLicenseCheckedOut"
        Me.tb_tool_KeepNetworkLicenseCheckedOut.Text = "Keep Network eLicense Checked Out"
        Me.tb_tool_KeepNetworkLicenseCheckedOut.UserData = Nothing
        '
        'tb_Options_ToolbarCustomize
        '
        Me.tb_Options_ToolbarCustomize.Caption = "C&ustomize Toolbars..."
        Me.tb_Options_ToolbarCustomize.Delimiter = False
        Me.tb_Options_ToolbarCustomize.Id = 2
        Me.tb_Options_ToolbarCustomize.Image = My.Resources.aft16_settingstoolbars
        Me.tb_Options_ToolbarCustomize.ImageOptions.Image = CType(My.Resources.aft16_settingstoolbars, System.Drawing.Image)
        Me.tb_Options_ToolbarCustomize.Name = "tb_Options_ToolbarCustomize"
        Me.tb_Options_ToolbarCustomize.Text = "C&ustomize Toolbars..."
        Me.tb_Options_ToolbarCustomize.UserData = Nothing
        '
        'tb_Tools_ModelDiagnostics
        '
        Me.tb_Tools_ModelDiagnostics.Caption = "Model &Diagnostics..."
        Me.tb_Tools_ModelDiagnostics.Delimiter = False
        Me.tb_Tools_ModelDiagnostics.Id = 179
        Me.tb_Tools_ModelDiagnostics.Image = Nothing
        Me.tb_Tools_ModelDiagnostics.Name = "tb_Tools_ModelDiagnostics"
        Me.tb_Tools_ModelDiagnostics.Text = "Model &Diagnostics..."
        Me.tb_Tools_ModelDiagnostics.UserData = Nothing
        '
        'tb_Tools_DetailedTeeCheck
        '
        Me.tb_Tools_DetailedTeeCheck.Caption = "Detailed Tee Check"
        Me.tb_Tools_DetailedTeeCheck.Delimiter = False
        Me.tb_Tools_DetailedTeeCheck.Id = 248
        Me.tb_Tools_DetailedTeeCheck.Image = Nothing
        Me.tb_Tools_DetailedTeeCheck.Name = "tb_Tools_DetailedTeeCheck"
        Me.tb_Tools_DetailedTeeCheck.Text = "Detailed Tee Check"
        Me.tb_Tools_DetailedTeeCheck.UserData = Nothing
        '
        'mCustomUnits
        '
        Me.mCustomUnits.Caption = "Custom Units"
        Me.mCustomUnits.Delimiter = False
        Me.mCustomUnits.Id = 233
        Me.mCustomUnits.Image = Nothing
        Me.mCustomUnits.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mCustomUnits_Enabled), New DevExpress.XtraBars.LinkPersistInfo(Me.mCustomUnits_Disabled), New DevExpress.XtraBars.LinkPersistInfo(Me.mCustomUnits_xUnitx)})
        Me.mCustomUnits.Name = "mCustomUnits"
        Me.mCustomUnits.Text = "Custom Units"
        Me.mCustomUnits.UserData = Nothing
        '
        'mCustomUnits_Enabled
        '
        Me.mCustomUnits_Enabled.Caption = "Enabled"
        Me.mCustomUnits_Enabled.Delimiter = False
        Me.mCustomUnits_Enabled.Id = 234
        Me.mCustomUnits_Enabled.Image = Nothing
        Me.mCustomUnits_Enabled.Name = "mCustomUnits_Enabled"
        Me.mCustomUnits_Enabled.Text = "Enabled"
        Me.mCustomUnits_Enabled.UserData = Nothing
        '
        'mCustomUnits_Disabled
        '
        Me.mCustomUnits_Disabled.Caption = "Disabled"
        Me.mCustomUnits_Disabled.Delimiter = False
        Me.mCustomUnits_Disabled.Id = 235
        Me.mCustomUnits_Disabled.Image = Nothing
        Me.mCustomUnits_Disabled.Name = "mCustomUnits_Disabled"
        Me.mCustomUnits_Disabled.Text = "Disabled"
        Me.mCustomUnits_Disabled.UserData = Nothing
        '
        'mCustomUnits_xUnitx
        '
        Me.mCustomUnits_xUnitx.Caption = "xUnitx"
        Me.mCustomUnits_xUnitx.Delimiter = False
        Me.mCustomUnits_xUnitx.Id = 245
        Me.mCustomUnits_xUnitx.Image = Nothing
        Me.mCustomUnits_xUnitx.Name = "mCustomUnits_xUnitx"
        Me.mCustomUnits_xUnitx.Text = "xUnitx"
        Me.mCustomUnits_xUnitx.UserData = Nothing
        '
        'tb_DeveloperAPI
        '
        Me.tb_DeveloperAPI.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_DeveloperAPI.Caption = "AFT API"
        Me.tb_DeveloperAPI.Delimiter = False
        Me.tb_DeveloperAPI.Id = 247
        Me.tb_DeveloperAPI.Image = Nothing
        Me.tb_DeveloperAPI.Name = "tb_DeveloperAPI"
        Me.tb_DeveloperAPI.Text = "AFT API"
        Me.tb_DeveloperAPI.UserData = Nothing
        '
        'tb_Tools_TooltipEditor
        '
        Me.tb_Tools_TooltipEditor.Caption = "Tooltip Editor..."
        Me.tb_Tools_TooltipEditor.Delimiter = False
        Me.tb_Tools_TooltipEditor.Id = 264
        Me.tb_Tools_TooltipEditor.Image = Nothing
        Me.tb_Tools_TooltipEditor.Name = "tb_Tools_TooltipEditor"
        Me.tb_Tools_TooltipEditor.Text = "Tooltip Editor..."
        Me.tb_Tools_TooltipEditor.UserData = Nothing
        '
        'tb_Tools_Options
        '
        Me.tb_Tools_Options.Caption = "&User Options..."
        Me.tb_Tools_Options.Delimiter = False
        Me.tb_Tools_Options.Id = 2
        Me.tb_Tools_Options.Image = My.Resources.Gears_Meshed_Gold
        Me.tb_Tools_Options.ImageOptions.Image = CType(My.Resources.Gears_Meshed_Gold, System.Drawing.Image)
        Me.tb_Tools_Options.Name = "tb_Tools_Options"
        Me.tb_Tools_Options.Text = "&User Options..."
        Me.tb_Tools_Options.UserData = Nothing
        '
        'ts_Optimization
        '
        Me.ts_Optimization.Caption = "&Sizing"
        Me.ts_Optimization.Delimiter = False
        Me.ts_Optimization.Id = 42
        Me.ts_Optimization.Image = Nothing
        Me.ts_Optimization.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_OpenSizePanel), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_PipeParameters), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_PumpParameters), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_ControlValveParameters), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_GeneralJunctionParameters), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_Linking, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Sizing_Summary, True)})
        Me.ts_Optimization.Name = "ts_Optimization"
        Me.ts_Optimization.Text = "&Sizing"
        Me.ts_Optimization.UserData = Nothing
        '
        'tb_Optimization_OpenSizePanel
        '
        Me.tb_Optimization_OpenSizePanel.Caption = "Open Sizing Panel..."
        Me.tb_Optimization_OpenSizePanel.Delimiter = False
        Me.tb_Optimization_OpenSizePanel.Id = 229
        Me.tb_Optimization_OpenSizePanel.Image = Nothing
        Me.tb_Optimization_OpenSizePanel.Name = "tb_Optimization_OpenSizePanel"
        Me.tb_Optimization_OpenSizePanel.Text = "Open Sizing Panel..."
        Me.tb_Optimization_OpenSizePanel.UserData = Nothing
        '
        'tb_Optimization_PipeParameters
        '
        Me.tb_Optimization_PipeParameters.Caption = "&Pipe Parameters..."
        Me.tb_Optimization_PipeParameters.Delimiter = False
        Me.tb_Optimization_PipeParameters.Id = 2
        Me.tb_Optimization_PipeParameters.Image = My.Resources.ti_tb_Optimization_PipeParameters
        Me.tb_Optimization_PipeParameters.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_PipeParameters, System.Drawing.Image)
        Me.tb_Optimization_PipeParameters.Name = "tb_Optimization_PipeParameters"
        Me.tb_Optimization_PipeParameters.Text = "&Pipe Parameters..."
        Me.tb_Optimization_PipeParameters.UserData = Nothing
        '
        'tb_Optimization_PumpParameters
        '
        Me.tb_Optimization_PumpParameters.Caption = "P&ump Parameters..."
        Me.tb_Optimization_PumpParameters.Delimiter = False
        Me.tb_Optimization_PumpParameters.Id = 2
        Me.tb_Optimization_PumpParameters.Image = My.Resources.ti_tb_Optimization_PumpParameters
        Me.tb_Optimization_PumpParameters.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_PumpParameters, System.Drawing.Image)
        Me.tb_Optimization_PumpParameters.Name = "tb_Optimization_PumpParameters"
        Me.tb_Optimization_PumpParameters.Text = "P&ump Parameters..."
        Me.tb_Optimization_PumpParameters.UserData = Nothing
        '
        'tb_Optimization_ControlValveParameters
        '
        Me.tb_Optimization_ControlValveParameters.Caption = "&Control Valve Parameters..."
        Me.tb_Optimization_ControlValveParameters.Delimiter = False
        Me.tb_Optimization_ControlValveParameters.Id = 2
        Me.tb_Optimization_ControlValveParameters.Image = My.Resources.ti_tb_Optimization_ControlValveParameters
        Me.tb_Optimization_ControlValveParameters.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_ControlValveParameters, System.Drawing.Image)
        Me.tb_Optimization_ControlValveParameters.Name = "tb_Optimization_ControlValveParameters"
        Me.tb_Optimization_ControlValveParameters.Text = "&Control Valve Parameters..."
        Me.tb_Optimization_ControlValveParameters.UserData = Nothing
        '
        'tb_Optimization_GeneralJunctionParameters
        '
        Me.tb_Optimization_GeneralJunctionParameters.Caption = "General &Junction Parameters..."
        Me.tb_Optimization_GeneralJunctionParameters.Delimiter = False
        Me.tb_Optimization_GeneralJunctionParameters.Id = 2
        Me.tb_Optimization_GeneralJunctionParameters.Image = My.Resources.ti_tb_Optimization_GeneralJunctionParameters
        Me.tb_Optimization_GeneralJunctionParameters.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_GeneralJunctionParameters, System.Drawing.Image)
        Me.tb_Optimization_GeneralJunctionParameters.Name = "tb_Optimization_GeneralJunctionParameters"
        Me.tb_Optimization_GeneralJunctionParameters.Text = "General &Junction Parameters..."
        Me.tb_Optimization_GeneralJunctionParameters.UserData = Nothing
        '
        'tb_Optimization_Linking
        '
        Me.tb_Optimization_Linking.Caption = "&Link Selected Pipes..."
        Me.tb_Optimization_Linking.Delimiter = False
        Me.tb_Optimization_Linking.Id = 2
        Me.tb_Optimization_Linking.Image = My.Resources.ti_tb_Optimization_Linking
        Me.tb_Optimization_Linking.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_Linking, System.Drawing.Image)
        Me.tb_Optimization_Linking.Name = "tb_Optimization_Linking"
        Me.tb_Optimization_Linking.Text = "&Link Selected Pipes..."
        Me.tb_Optimization_Linking.UserData = Nothing
        '
        'tb_Sizing_Summary
        '
        Me.tb_Sizing_Summary.Caption = "&Sizing Summary..."
        Me.tb_Sizing_Summary.Delimiter = False
        Me.tb_Sizing_Summary.Id = 2
        Me.tb_Sizing_Summary.Image = My.Resources.ti_tb_Optimization_Summary
        Me.tb_Sizing_Summary.ImageOptions.Image = CType(My.Resources.ti_tb_Optimization_Summary, System.Drawing.Image)
        Me.tb_Sizing_Summary.Name = "tb_Sizing_Summary"
        Me.tb_Sizing_Summary.Text = "&Sizing Summary..."
        Me.tb_Sizing_Summary.UserData = Nothing
        '
        'ts_Database
        '
        Me.ts_Database.Caption = "&Library"
        Me.ts_Database.Delimiter = False
        Me.ts_Database.Id = 43
        Me.ts_Database.Image = Nothing
        Me.ts_Database.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_AddComponent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_ComponentBrowse), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_FluidEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_SolidsEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_MaterialEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_InsulationEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_Fittings_Losses), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_CreatedCostDB, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_EnergyCost, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Database_Kbase, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_SuggestPump, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_LibraryManager, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_DatabaseManager), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_ReviewContent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_Reinitialize, True)})
        Me.ts_Database.Name = "ts_Database"
        Me.ts_Database.Text = "&Library"
        Me.ts_Database.UserData = Nothing
        '
        'tb_Database_AddComponent
        '
        Me.tb_Database_AddComponent.Caption = "&Add Junction to Library..."
        Me.tb_Database_AddComponent.Delimiter = False
        Me.tb_Database_AddComponent.Id = 2
        Me.tb_Database_AddComponent.Image = My.Resources.aft16_Table_Add
        Me.tb_Database_AddComponent.ImageOptions.Image = CType(My.Resources.aft16_Table_Add, System.Drawing.Image)
        Me.tb_Database_AddComponent.Name = "tb_Database_AddComponent"
        Me.tb_Database_AddComponent.Text = "&Add Junction to Library..."
        Me.tb_Database_AddComponent.UserData = Nothing
        '
        'tb_Database_ComponentBrowse
        '
        Me.tb_Database_ComponentBrowse.Caption = "Edit &Junctions..."
        Me.tb_Database_ComponentBrowse.Delimiter = False
        Me.tb_Database_ComponentBrowse.Id = 2
        Me.tb_Database_ComponentBrowse.Image = My.Resources.aft16_Database_Schema
        Me.tb_Database_ComponentBrowse.ImageOptions.Image = CType(My.Resources.aft16_Database_Schema, System.Drawing.Image)
        Me.tb_Database_ComponentBrowse.Name = "tb_Database_ComponentBrowse"
        Me.tb_Database_ComponentBrowse.Text = "Edit &Junctions..."
        Me.tb_Database_ComponentBrowse.UserData = Nothing
        '
        'tb_Database_FluidEdit
        '
        Me.tb_Database_FluidEdit.Caption = "Edit &Fluids..."
        Me.tb_Database_FluidEdit.Delimiter = False
        Me.tb_Database_FluidEdit.Id = 2
        Me.tb_Database_FluidEdit.Image = Nothing
        Me.tb_Database_FluidEdit.Name = "tb_Database_FluidEdit"
        Me.tb_Database_FluidEdit.Text = "Edit &Fluids..."
        Me.tb_Database_FluidEdit.UserData = Nothing
        '
        'tb_Database_SolidsEdit
        '
        Me.tb_Database_SolidsEdit.Caption = "Edit &Solids..."
        Me.tb_Database_SolidsEdit.Delimiter = False
        Me.tb_Database_SolidsEdit.Id = 2
        Me.tb_Database_SolidsEdit.Image = Nothing
        Me.tb_Database_SolidsEdit.Name = "tb_Database_SolidsEdit"
        Me.tb_Database_SolidsEdit.Text = "Edit &Solids..."
        Me.tb_Database_SolidsEdit.UserData = Nothing
        '
        'tb_Database_MaterialEdit
        '
        Me.tb_Database_MaterialEdit.Caption = "Edit Pipe &Materials..."
        Me.tb_Database_MaterialEdit.Delimiter = False
        Me.tb_Database_MaterialEdit.Id = 2
        Me.tb_Database_MaterialEdit.Image = Nothing
        Me.tb_Database_MaterialEdit.Name = "tb_Database_MaterialEdit"
        Me.tb_Database_MaterialEdit.Text = "Edit Pipe &Materials..."
        Me.tb_Database_MaterialEdit.UserData = Nothing
        '
        'tb_Database_InsulationEdit
        '
        Me.tb_Database_InsulationEdit.Caption = "Edit &Insulations..."
        Me.tb_Database_InsulationEdit.Delimiter = False
        Me.tb_Database_InsulationEdit.Id = 2
        Me.tb_Database_InsulationEdit.Image = Nothing
        Me.tb_Database_InsulationEdit.Name = "tb_Database_InsulationEdit"
        Me.tb_Database_InsulationEdit.Text = "Edit &Insulations..."
        Me.tb_Database_InsulationEdit.UserData = Nothing
        '
        'tb_Database_Fittings_Losses
        '
        Me.tb_Database_Fittings_Losses.Caption = "Edit Fittin&gs && Losses..."
        Me.tb_Database_Fittings_Losses.Delimiter = False
        Me.tb_Database_Fittings_Losses.Id = 2
        Me.tb_Database_Fittings_Losses.Image = Nothing
        Me.tb_Database_Fittings_Losses.Name = "tb_Database_Fittings_Losses"
        Me.tb_Database_Fittings_Losses.Text = "Edit Fittin&gs && Losses..."
        Me.tb_Database_Fittings_Losses.UserData = Nothing
        '
        'tb_Database_CreatedCostDB
        '
        Me.tb_Database_CreatedCostDB.Caption = "Cos&t Library..."
        Me.tb_Database_CreatedCostDB.Delimiter = False
        Me.tb_Database_CreatedCostDB.Id = 2
        Me.tb_Database_CreatedCostDB.Image = My.Resources.aft16_Database_Tick
        Me.tb_Database_CreatedCostDB.ImageOptions.Image = CType(My.Resources.aft16_Database_Tick, System.Drawing.Image)
        Me.tb_Database_CreatedCostDB.Name = "tb_Database_CreatedCostDB"
        Me.tb_Database_CreatedCostDB.Text = "Cos&t Library..."
        Me.tb_Database_CreatedCostDB.UserData = Nothing
        '
        'tb_Database_EnergyCost
        '
        Me.tb_Database_EnergyCost.Caption = "&Energy Cost Library..."
        Me.tb_Database_EnergyCost.Delimiter = False
        Me.tb_Database_EnergyCost.Id = 2
        Me.tb_Database_EnergyCost.Image = My.Resources.ti_tb_Database_EnergyCost
        Me.tb_Database_EnergyCost.ImageOptions.Image = CType(My.Resources.ti_tb_Database_EnergyCost, System.Drawing.Image)
        Me.tb_Database_EnergyCost.Name = "tb_Database_EnergyCost"
        Me.tb_Database_EnergyCost.Text = "&Energy Cost Library..."
        Me.tb_Database_EnergyCost.UserData = Nothing
        '
        'ts_sm_Database_Kbase
        '
        Me.ts_sm_Database_Kbase.Caption = "Aspen &Kbase Cost Data"
        Me.ts_sm_Database_Kbase.Delimiter = False
        Me.ts_sm_Database_Kbase.Id = 44
        Me.ts_sm_Database_Kbase.Image = Nothing
        Me.ts_sm_Database_Kbase.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_KbaseBuild), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_KbaseEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_KbaseRead), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_KbaseValidate), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Database_KbaseDelete)})
        Me.ts_sm_Database_Kbase.Name = "ts_sm_Database_Kbase"
        Me.ts_sm_Database_Kbase.Text = "Aspen &Kbase Cost Data"
        Me.ts_sm_Database_Kbase.UserData = Nothing
        '
        'tb_Database_KbaseBuild
        '
        Me.tb_Database_KbaseBuild.Caption = "&Build..."
        Me.tb_Database_KbaseBuild.Delimiter = False
        Me.tb_Database_KbaseBuild.Id = 2
        Me.tb_Database_KbaseBuild.Image = Nothing
        Me.tb_Database_KbaseBuild.Name = "tb_Database_KbaseBuild"
        Me.tb_Database_KbaseBuild.Text = "&Build..."
        Me.tb_Database_KbaseBuild.UserData = Nothing
        '
        'tb_Database_KbaseEdit
        '
        Me.tb_Database_KbaseEdit.Caption = "&Edit..."
        Me.tb_Database_KbaseEdit.Delimiter = False
        Me.tb_Database_KbaseEdit.Id = 2
        Me.tb_Database_KbaseEdit.Image = Nothing
        Me.tb_Database_KbaseEdit.Name = "tb_Database_KbaseEdit"
        Me.tb_Database_KbaseEdit.Text = "&Edit..."
        Me.tb_Database_KbaseEdit.UserData = Nothing
        '
        'tb_Database_KbaseRead
        '
        Me.tb_Database_KbaseRead.Caption = "&Read..."
        Me.tb_Database_KbaseRead.Delimiter = False
        Me.tb_Database_KbaseRead.Id = 2
        Me.tb_Database_KbaseRead.Image = Nothing
        Me.tb_Database_KbaseRead.Name = "tb_Database_KbaseRead"
        Me.tb_Database_KbaseRead.Text = "&Read..."
        Me.tb_Database_KbaseRead.UserData = Nothing
        '
        'tb_Database_KbaseValidate
        '
        Me.tb_Database_KbaseValidate.Caption = "&Validate..."
        Me.tb_Database_KbaseValidate.Delimiter = False
        Me.tb_Database_KbaseValidate.Id = 2
        Me.tb_Database_KbaseValidate.Image = Nothing
        Me.tb_Database_KbaseValidate.Name = "tb_Database_KbaseValidate"
        Me.tb_Database_KbaseValidate.Text = "&Validate..."
        Me.tb_Database_KbaseValidate.UserData = Nothing
        '
        'tb_Database_KbaseDelete
        '
        Me.tb_Database_KbaseDelete.Caption = "&Delete Components..."
        Me.tb_Database_KbaseDelete.Delimiter = False
        Me.tb_Database_KbaseDelete.Id = 2
        Me.tb_Database_KbaseDelete.Image = Nothing
        Me.tb_Database_KbaseDelete.Name = "tb_Database_KbaseDelete"
        Me.tb_Database_KbaseDelete.Text = "&Delete Components..."
        Me.tb_Database_KbaseDelete.UserData = Nothing
        '
        'tb_Database_SuggestPump
        '
        Me.tb_Database_SuggestPump.Caption = "Suggest &Pump..."
        Me.tb_Database_SuggestPump.Delimiter = False
        Me.tb_Database_SuggestPump.Id = 2
        Me.tb_Database_SuggestPump.Image = My.Resources.ti_tb_Database_SuggestPump
        Me.tb_Database_SuggestPump.ImageOptions.Image = CType(My.Resources.ti_tb_Database_SuggestPump, System.Drawing.Image)
        Me.tb_Database_SuggestPump.Name = "tb_Database_SuggestPump"
        Me.tb_Database_SuggestPump.Text = "Suggest &Pump..."
        Me.tb_Database_SuggestPump.UserData = Nothing
        '
        'tb_Database_LibraryManager
        '
        Me.tb_Database_LibraryManager.Caption = "Library Manager..."
        Me.tb_Database_LibraryManager.Delimiter = False
        Me.tb_Database_LibraryManager.Id = 230
        Me.tb_Database_LibraryManager.Image = My.Resources.aft16_LibraryMgr
        Me.tb_Database_LibraryManager.ImageOptions.Image = CType(My.Resources.aft16_LibraryMgr, System.Drawing.Image)
        Me.tb_Database_LibraryManager.Name = "tb_Database_LibraryManager"
        Me.tb_Database_LibraryManager.Text = "Library Manager..."
        Me.tb_Database_LibraryManager.UserData = Nothing
        '
        'tb_Database_DatabaseManager
        '
        Me.tb_Database_DatabaseManager.Caption = "&Database Manager..."
        Me.tb_Database_DatabaseManager.Delimiter = False
        Me.tb_Database_DatabaseManager.Id = 2
        Me.tb_Database_DatabaseManager.Image = My.Resources.aft16_Database_Options
        Me.tb_Database_DatabaseManager.ImageOptions.Image = CType(My.Resources.aft16_Database_Options, System.Drawing.Image)
        Me.tb_Database_DatabaseManager.Name = "tb_Database_DatabaseManager"
        Me.tb_Database_DatabaseManager.Text = "&Database Manager..."
        Me.tb_Database_DatabaseManager.UserData = Nothing
        '
        'tb_Database_ReviewContent
        '
        Me.tb_Database_ReviewContent.Caption = "&Browse Database Content..."
        Me.tb_Database_ReviewContent.Delimiter = False
        Me.tb_Database_ReviewContent.Id = 2
        Me.tb_Database_ReviewContent.Image = My.Resources.aft16_Database_Details
        Me.tb_Database_ReviewContent.ImageOptions.Image = CType(My.Resources.aft16_Database_Details, System.Drawing.Image)
        Me.tb_Database_ReviewContent.Name = "tb_Database_ReviewContent"
        Me.tb_Database_ReviewContent.Text = "&Browse Database Content..."
        Me.tb_Database_ReviewContent.UserData = Nothing
        '
        'tb_Database_Reinitialize
        '
        Me.tb_Database_Reinitialize.Caption = "&Reinitialize Libraries"
        Me.tb_Database_Reinitialize.Delimiter = False
        Me.tb_Database_Reinitialize.Id = 2
        Me.tb_Database_Reinitialize.Image = My.Resources.aft16_Database_Restore
        Me.tb_Database_Reinitialize.ImageOptions.Image = CType(My.Resources.aft16_Database_Restore, System.Drawing.Image)
        Me.tb_Database_Reinitialize.Name = "tb_Database_Reinitialize"
        Me.tb_Database_Reinitialize.Text = "&Reinitialize Libraries"
        Me.tb_Database_Reinitialize.UserData = Nothing
        '
        'ts_Arrange
        '
        Me.ts_Arrange.Caption = "A&rrange"
        Me.ts_Arrange.Delimiter = False
        Me.ts_Arrange.Id = 45
        Me.ts_Arrange.Image = Nothing
        Me.ts_Arrange.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Arrange_Primary_Windows), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SortTables, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_RotateIconRight, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_RotateIconLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_AutoRotateIcon), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_RotateSelectionRight, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_RotateSelectionLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Arrange_Objects, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_WorkspaceDrawMode, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SnaptoGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SnaptoGridMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_ShowGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_OrthogonalizeSelected, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_FlipVertex), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_ScaleFlipWorkspace, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SetLocationsToParent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_ResetLabels), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Arrange_Segments, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_lock), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_ReverseDirection)})
        Me.ts_Arrange.Name = "ts_Arrange"
        Me.ts_Arrange.Text = "A&rrange"
        Me.ts_Arrange.UserData = Nothing
        '
        'ts_sm_Arrange_Primary_Windows
        '
        Me.ts_sm_Arrange_Primary_Windows.Caption = "Primary &Windows"
        Me.ts_sm_Arrange_Primary_Windows.Delimiter = False
        Me.ts_sm_Arrange_Primary_Windows.Id = 46
        Me.ts_sm_Arrange_Primary_Windows.Image = Nothing
        Me.ts_sm_Arrange_Primary_Windows.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_WindowReset), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_WindowVert2, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_WindowHorz2), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_windowTile4)})
        Me.ts_sm_Arrange_Primary_Windows.Name = "ts_sm_Arrange_Primary_Windows"
        Me.ts_sm_Arrange_Primary_Windows.Text = "Primary &Windows"
        Me.ts_sm_Arrange_Primary_Windows.UserData = Nothing
        '
        'TB_WindowReset
        '
        Me.TB_WindowReset.Caption = "&Reset Panes"
        Me.TB_WindowReset.Delimiter = False
        Me.TB_WindowReset.Id = 51
        Me.TB_WindowReset.Image = My.Resources.aft16_Window_Generic
        Me.TB_WindowReset.ImageOptions.Image = CType(My.Resources.aft16_Window_Generic, System.Drawing.Image)
        Me.TB_WindowReset.Name = "TB_WindowReset"
        Me.TB_WindowReset.Text = "&Reset Panes"
        Me.TB_WindowReset.UserData = Nothing
        '
        'TB_WindowVert2
        '
        Me.TB_WindowVert2.Caption = "T&wo Vertical Panes"
        Me.TB_WindowVert2.Delimiter = False
        Me.TB_WindowVert2.Id = 52
        Me.TB_WindowVert2.Image = My.Resources.aft16_Window_Tile_Vertical
        Me.TB_WindowVert2.ImageOptions.Image = CType(My.Resources.aft16_Window_Tile_Vertical, System.Drawing.Image)
        Me.TB_WindowVert2.Name = "TB_WindowVert2"
        Me.TB_WindowVert2.Text = "T&wo Vertical Panes"
        Me.TB_WindowVert2.UserData = Nothing
        '
        'tb_WindowHorz2
        '
        Me.tb_WindowHorz2.Caption = "Two &Horizontal Panes"
        Me.tb_WindowHorz2.Delimiter = False
        Me.tb_WindowHorz2.Id = 53
        Me.tb_WindowHorz2.Image = My.Resources.aft16_Window_Tile_Horizontal
        Me.tb_WindowHorz2.ImageOptions.Image = CType(My.Resources.aft16_Window_Tile_Horizontal, System.Drawing.Image)
        Me.tb_WindowHorz2.Name = "tb_WindowHorz2"
        Me.tb_WindowHorz2.Text = "Two &Horizontal Panes"
        Me.tb_WindowHorz2.UserData = Nothing
        '
        'tb_windowTile4
        '
        Me.tb_windowTile4.Caption = "Tile Four Panes"
        Me.tb_windowTile4.Delimiter = False
        Me.tb_windowTile4.Id = 54
        Me.tb_windowTile4.Image = My.Resources.aft16_Window_Tile4
        Me.tb_windowTile4.ImageOptions.Image = CType(My.Resources.aft16_Window_Tile4, System.Drawing.Image)
        Me.tb_windowTile4.Name = "tb_windowTile4"
        Me.tb_windowTile4.Text = "Tile Four Panes"
        Me.tb_windowTile4.UserData = Nothing
        '
        'tb_Arrange_SortTables
        '
        Me.tb_Arrange_SortTables.Caption = "&Sort Table By..."
        Me.tb_Arrange_SortTables.Delimiter = False
        Me.tb_Arrange_SortTables.Id = 3
        Me.tb_Arrange_SortTables.Image = My.Resources.aft16_Sort_A_to_Z
        Me.tb_Arrange_SortTables.ImageOptions.Image = CType(My.Resources.aft16_Sort_A_to_Z, System.Drawing.Image)
        Me.tb_Arrange_SortTables.Name = "tb_Arrange_SortTables"
        Me.tb_Arrange_SortTables.Text = "&Sort Table By..."
        Me.tb_Arrange_SortTables.UserData = Nothing
        '
        'tb_Arrange_RotateIconRight
        '
        Me.tb_Arrange_RotateIconRight.Caption = "Rotate Icons &Right"
        Me.tb_Arrange_RotateIconRight.Delimiter = False
        Me.tb_Arrange_RotateIconRight.Id = 3
        Me.tb_Arrange_RotateIconRight.Image = My.Resources.aft16_RotateIconsRight
        Me.tb_Arrange_RotateIconRight.ImageOptions.Image = CType(My.Resources.aft16_RotateIconsRight, System.Drawing.Image)
        Me.tb_Arrange_RotateIconRight.Name = "tb_Arrange_RotateIconRight"
        Me.tb_Arrange_RotateIconRight.Text = "Rotate Icons &Right"
        Me.tb_Arrange_RotateIconRight.UserData = Nothing
        '
        'tb_Arrange_RotateIconLeft
        '
        Me.tb_Arrange_RotateIconLeft.Caption = "Rotate Icons &Left"
        Me.tb_Arrange_RotateIconLeft.Delimiter = False
        Me.tb_Arrange_RotateIconLeft.Id = 3
        Me.tb_Arrange_RotateIconLeft.Image = My.Resources.aft16_RotateIconsLeft
        Me.tb_Arrange_RotateIconLeft.ImageOptions.Image = CType(My.Resources.aft16_RotateIconsLeft, System.Drawing.Image)
        Me.tb_Arrange_RotateIconLeft.Name = "tb_Arrange_RotateIconLeft"
        Me.tb_Arrange_RotateIconLeft.Text = "Rotate Icons &Left"
        Me.tb_Arrange_RotateIconLeft.UserData = Nothing
        '
        'tb_Arrange_RotateSelectionRight
        '
        Me.tb_Arrange_RotateSelectionRight.Caption = "Rotate Selection Ri&ght"
        Me.tb_Arrange_RotateSelectionRight.Delimiter = False
        Me.tb_Arrange_RotateSelectionRight.Id = 3
        Me.tb_Arrange_RotateSelectionRight.Image = My.Resources.aft16_RotateSelectionRight
        Me.tb_Arrange_RotateSelectionRight.ImageOptions.Image = CType(My.Resources.aft16_RotateSelectionRight, System.Drawing.Image)
        Me.tb_Arrange_RotateSelectionRight.Name = "tb_Arrange_RotateSelectionRight"
        Me.tb_Arrange_RotateSelectionRight.Text = "Rotate Selection Ri&ght"
        Me.tb_Arrange_RotateSelectionRight.UserData = Nothing
        '
        'tb_Arrange_RotateSelectionLeft
        '
        Me.tb_Arrange_RotateSelectionLeft.Caption = "Rotate Selection Le&ft"
        Me.tb_Arrange_RotateSelectionLeft.Delimiter = False
        Me.tb_Arrange_RotateSelectionLeft.Id = 3
        Me.tb_Arrange_RotateSelectionLeft.Image = My.Resources.aft16_RotateSelectionLeft
        Me.tb_Arrange_RotateSelectionLeft.ImageOptions.Image = CType(My.Resources.aft16_RotateSelectionLeft, System.Drawing.Image)
        Me.tb_Arrange_RotateSelectionLeft.Name = "tb_Arrange_RotateSelectionLeft"
        Me.tb_Arrange_RotateSelectionLeft.Text = "Rotate Selection Le&ft"
        Me.tb_Arrange_RotateSelectionLeft.UserData = Nothing
        '
        'ts_sm_Arrange_Objects
        '
        Me.ts_sm_Arrange_Objects.Caption = "&Align"
        Me.ts_sm_Arrange_Objects.Delimiter = False
        Me.ts_sm_Arrange_Objects.Id = 47
        Me.ts_sm_Arrange_Objects.Image = Nothing
        Me.ts_sm_Arrange_Objects.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Both), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Junctions), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Pipes)})
        Me.ts_sm_Arrange_Objects.Name = "ts_sm_Arrange_Objects"
        Me.ts_sm_Arrange_Objects.Text = "&Align"
        Me.ts_sm_Arrange_Objects.UserData = Nothing
        '
        'tb_Arrange_WorkspaceDrawMode
        '
        Me.tb_Arrange_WorkspaceDrawMode.Caption = "Pipe Drawing Mode"
        Me.tb_Arrange_WorkspaceDrawMode.Delimiter = False
        Me.tb_Arrange_WorkspaceDrawMode.Id = 8
        Me.tb_Arrange_WorkspaceDrawMode.Image = Nothing
        Me.tb_Arrange_WorkspaceDrawMode.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_2D), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_Orthogonal), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_Isometric)})
        Me.tb_Arrange_WorkspaceDrawMode.Name = "tb_Arrange_WorkspaceDrawMode"
        Me.tb_Arrange_WorkspaceDrawMode.Text = "Pipe Drawing Mode"
        Me.tb_Arrange_WorkspaceDrawMode.UserData = Nothing
        '
        'tb_Arrange_2D
        '
        Me.tb_Arrange_2D.Caption = "2D &Freeform"
        Me.tb_Arrange_2D.Delimiter = False
        Me.tb_Arrange_2D.Id = 240
        Me.tb_Arrange_2D.Image = Nothing
        Me.tb_Arrange_2D.Name = "tb_Arrange_2D"
        Me.tb_Arrange_2D.Text = "2D &Freeform"
        Me.tb_Arrange_2D.UserData = Nothing
        '
        'tb_Arrange_Orthogonal
        '
        Me.tb_Arrange_Orthogonal.Caption = "2D &Orthogonal"
        Me.tb_Arrange_Orthogonal.Delimiter = False
        Me.tb_Arrange_Orthogonal.Id = 3
        Me.tb_Arrange_Orthogonal.Image = Nothing
        Me.tb_Arrange_Orthogonal.Name = "tb_Arrange_Orthogonal"
        Me.tb_Arrange_Orthogonal.Text = "2D &Orthogonal"
        Me.tb_Arrange_Orthogonal.UserData = Nothing
        '
        'tb_Arrange_Isometric
        '
        Me.tb_Arrange_Isometric.Caption = "&Isometric"
        Me.tb_Arrange_Isometric.Delimiter = False
        Me.tb_Arrange_Isometric.Id = 221
        Me.tb_Arrange_Isometric.Image = Nothing
        Me.tb_Arrange_Isometric.Name = "tb_Arrange_Isometric"
        Me.tb_Arrange_Isometric.Text = "&Isometric"
        Me.tb_Arrange_Isometric.UserData = Nothing
        '
        'tb_Arrange_SnaptoGrid
        '
        Me.tb_Arrange_SnaptoGrid.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Arrange_SnaptoGrid.Caption = "Snap &to Grid"
        Me.tb_Arrange_SnaptoGrid.Delimiter = False
        Me.tb_Arrange_SnaptoGrid.Id = 3
        Me.tb_Arrange_SnaptoGrid.Image = My.Resources.aft16_Objects_Align_To_Grid
        Me.tb_Arrange_SnaptoGrid.ImageOptions.Image = CType(My.Resources.aft16_Objects_Align_To_Grid, System.Drawing.Image)
        Me.tb_Arrange_SnaptoGrid.Name = "tb_Arrange_SnaptoGrid"
        Me.tb_Arrange_SnaptoGrid.Text = "Snap &to Grid"
        Me.tb_Arrange_SnaptoGrid.UserData = Nothing
        '
        'tb_Arrange_SnaptoGridMenu
        '
        Me.tb_Arrange_SnaptoGridMenu.Caption = "Snap &to Grid"
        Me.tb_Arrange_SnaptoGridMenu.Delimiter = False
        Me.tb_Arrange_SnaptoGridMenu.Id = 278
        Me.tb_Arrange_SnaptoGridMenu.Image = My.Resources.aft16_Objects_Align_To_Grid
        Me.tb_Arrange_SnaptoGridMenu.ImageOptions.Image = CType(My.Resources.aft16_Objects_Align_To_Grid, System.Drawing.Image)
        Me.tb_Arrange_SnaptoGridMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SnaptoGridIsoLines), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SnaptoGridIsoPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Arrange_SnaptoGridIsoFree)})
        Me.tb_Arrange_SnaptoGridMenu.Name = "tb_Arrange_SnaptoGridMenu"
        Me.tb_Arrange_SnaptoGridMenu.Text = "Snap &to Grid"
        Me.tb_Arrange_SnaptoGridMenu.UserData = Nothing
        '
        'tb_Arrange_SnaptoGridIsoLines
        '
        Me.tb_Arrange_SnaptoGridIsoLines.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Arrange_SnaptoGridIsoLines.Caption = "Snap to Isometric Grid Lines"
        Me.tb_Arrange_SnaptoGridIsoLines.Delimiter = False
        Me.tb_Arrange_SnaptoGridIsoLines.Id = 279
        Me.tb_Arrange_SnaptoGridIsoLines.Image = Nothing
        Me.tb_Arrange_SnaptoGridIsoLines.Name = "tb_Arrange_SnaptoGridIsoLines"
        Me.tb_Arrange_SnaptoGridIsoLines.Text = "Snap to Isometric Grid Lines"
        Me.tb_Arrange_SnaptoGridIsoLines.UserData = Nothing
        '
        'tb_Arrange_SnaptoGridIsoPoints
        '
        Me.tb_Arrange_SnaptoGridIsoPoints.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Arrange_SnaptoGridIsoPoints.Caption = "Snap to Grid Points"
        Me.tb_Arrange_SnaptoGridIsoPoints.Delimiter = False
        Me.tb_Arrange_SnaptoGridIsoPoints.Id = 280
        Me.tb_Arrange_SnaptoGridIsoPoints.Image = Nothing
        Me.tb_Arrange_SnaptoGridIsoPoints.Name = "tb_Arrange_SnaptoGridIsoPoints"
        Me.tb_Arrange_SnaptoGridIsoPoints.Text = "Snap to Grid Points"
        Me.tb_Arrange_SnaptoGridIsoPoints.UserData = Nothing
        '
        'tb_Arrange_SnaptoGridIsoFree
        '
        Me.tb_Arrange_SnaptoGridIsoFree.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Arrange_SnaptoGridIsoFree.Caption = "Do Not Snap"
        Me.tb_Arrange_SnaptoGridIsoFree.Delimiter = False
        Me.tb_Arrange_SnaptoGridIsoFree.Id = 281
        Me.tb_Arrange_SnaptoGridIsoFree.Image = Nothing
        Me.tb_Arrange_SnaptoGridIsoFree.Name = "tb_Arrange_SnaptoGridIsoFree"
        Me.tb_Arrange_SnaptoGridIsoFree.Text = "Do Not Snap"
        Me.tb_Arrange_SnaptoGridIsoFree.UserData = Nothing
        '
        'tb_Arrange_ShowGrid
        '
        Me.tb_Arrange_ShowGrid.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Arrange_ShowGrid.Caption = "Show Gr&id"
        Me.tb_Arrange_ShowGrid.Delimiter = False
        Me.tb_Arrange_ShowGrid.Id = 3
        Me.tb_Arrange_ShowGrid.Image = My.Resources.aft16_Data_Bar_Grid
        Me.tb_Arrange_ShowGrid.ImageOptions.Image = CType(My.Resources.aft16_Data_Bar_Grid, System.Drawing.Image)
        Me.tb_Arrange_ShowGrid.Name = "tb_Arrange_ShowGrid"
        Me.tb_Arrange_ShowGrid.Text = "Show Gr&id"
        Me.tb_Arrange_ShowGrid.UserData = Nothing
        '
        'tb_Arrange_OrthogonalizeSelected
        '
        Me.tb_Arrange_OrthogonalizeSelected.Caption = "Make Selected Pipes and Jcts Orthogonal"
        Me.tb_Arrange_OrthogonalizeSelected.Delimiter = False
        Me.tb_Arrange_OrthogonalizeSelected.Id = 3
        Me.tb_Arrange_OrthogonalizeSelected.Image = Nothing
        Me.tb_Arrange_OrthogonalizeSelected.Name = "tb_Arrange_OrthogonalizeSelected"
        Me.tb_Arrange_OrthogonalizeSelected.Text = "Make Selected Pipes and Jcts Orthogonal"
        Me.tb_Arrange_OrthogonalizeSelected.UserData = Nothing
        '
        'tb_Arrange_FlipVertex
        '
        Me.tb_Arrange_FlipVertex.Caption = "Flip &Vertex"
        Me.tb_Arrange_FlipVertex.Delimiter = False
        Me.tb_Arrange_FlipVertex.Id = 3
        Me.tb_Arrange_FlipVertex.Image = Nothing
        Me.tb_Arrange_FlipVertex.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tb_Arrange_FlipVertex.Name = "tb_Arrange_FlipVertex"
        Me.tb_Arrange_FlipVertex.Text = "Flip &Vertex"
        Me.tb_Arrange_FlipVertex.UserData = Nothing
        '
        'tb_Arrange_ScaleFlipWorkspace
        '
        Me.tb_Arrange_ScaleFlipWorkspace.Caption = "S&cale/Flip Workspace..."
        Me.tb_Arrange_ScaleFlipWorkspace.Delimiter = False
        Me.tb_Arrange_ScaleFlipWorkspace.Id = 3

    End Sub


End Class
