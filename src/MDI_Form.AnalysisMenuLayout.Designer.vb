Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()

        Me.tb_View_ColorDRs.Id = 9
        Me.tb_View_ColorDRs.Image = Nothing
        Me.tb_View_ColorDRs.Name = "tb_View_ColorDRs"
        Me.tb_View_ColorDRs.Text = "Col&or Design Requirements"
        Me.tb_View_ColorDRs.UserData = Nothing
        '
        'ts_sm_View_Bookmarks
        '
        Me.ts_sm_View_Bookmarks.Caption = "&Bookmarks"
        Me.ts_sm_View_Bookmarks.Delimiter = False
        Me.ts_sm_View_Bookmarks.Id = 30
        Me.ts_sm_View_Bookmarks.Image = Nothing
        Me.ts_sm_View_Bookmarks.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VIEW_BOOKMARK_SET), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VIEW_BOOKMARK_DELETE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VIEW_BOOKMARK_DELETEALL), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VIEW_BOOKMARK_NEXT), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_VIEW_BOOKMARK_PREVIOUS)})
        Me.ts_sm_View_Bookmarks.Name = "ts_sm_View_Bookmarks"
        Me.ts_sm_View_Bookmarks.Text = "&Bookmarks"
        Me.ts_sm_View_Bookmarks.UserData = Nothing
        '
        'TB_VIEW_BOOKMARK_SET
        '
        Me.TB_VIEW_BOOKMARK_SET.Caption = "&Set Bookmark"
        Me.TB_VIEW_BOOKMARK_SET.Delimiter = False
        Me.TB_VIEW_BOOKMARK_SET.Id = 3
        Me.TB_VIEW_BOOKMARK_SET.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_SET
        Me.TB_VIEW_BOOKMARK_SET.ImageOptions.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_SET
        Me.TB_VIEW_BOOKMARK_SET.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.TB_VIEW_BOOKMARK_SET.Name = "TB_VIEW_BOOKMARK_SET"
        Me.TB_VIEW_BOOKMARK_SET.Text = "&Set Bookmark"
        Me.TB_VIEW_BOOKMARK_SET.UserData = Nothing
        '
        'TB_VIEW_BOOKMARK_DELETE
        '
        Me.TB_VIEW_BOOKMARK_DELETE.Caption = "&Delete Bookmark"
        Me.TB_VIEW_BOOKMARK_DELETE.Delimiter = False
        Me.TB_VIEW_BOOKMARK_DELETE.Id = 3
        Me.TB_VIEW_BOOKMARK_DELETE.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_DELETE
        Me.TB_VIEW_BOOKMARK_DELETE.ImageOptions.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_DELETE
        Me.TB_VIEW_BOOKMARK_DELETE.Name = "TB_VIEW_BOOKMARK_DELETE"
        Me.TB_VIEW_BOOKMARK_DELETE.Text = "&Delete Bookmark"
        Me.TB_VIEW_BOOKMARK_DELETE.UserData = Nothing
        '
        'TB_VIEW_BOOKMARK_DELETEALL
        '
        Me.TB_VIEW_BOOKMARK_DELETEALL.Caption = "Delete &All Bookmarks"
        Me.TB_VIEW_BOOKMARK_DELETEALL.Delimiter = False
        Me.TB_VIEW_BOOKMARK_DELETEALL.Id = 3
        Me.TB_VIEW_BOOKMARK_DELETEALL.Image = Nothing
        Me.TB_VIEW_BOOKMARK_DELETEALL.Name = "TB_VIEW_BOOKMARK_DELETEALL"
        Me.TB_VIEW_BOOKMARK_DELETEALL.Text = "Delete &All Bookmarks"
        Me.TB_VIEW_BOOKMARK_DELETEALL.UserData = Nothing
        '
        'TB_VIEW_BOOKMARK_NEXT
        '
        Me.TB_VIEW_BOOKMARK_NEXT.Caption = "&Next Bookmark"
        Me.TB_VIEW_BOOKMARK_NEXT.Delimiter = False
        Me.TB_VIEW_BOOKMARK_NEXT.Id = 3
        Me.TB_VIEW_BOOKMARK_NEXT.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_NEXT
        Me.TB_VIEW_BOOKMARK_NEXT.ImageOptions.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_NEXT
        Me.TB_VIEW_BOOKMARK_NEXT.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.TB_VIEW_BOOKMARK_NEXT.Name = "TB_VIEW_BOOKMARK_NEXT"
        Me.TB_VIEW_BOOKMARK_NEXT.Text = "&Next Bookmark"
        Me.TB_VIEW_BOOKMARK_NEXT.UserData = Nothing
        '
        'TB_VIEW_BOOKMARK_PREVIOUS
        '
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Caption = "&Previous Bookmark"
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Delimiter = False
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Id = 3
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_PREVIOUS
        Me.TB_VIEW_BOOKMARK_PREVIOUS.ImageOptions.Image = My.Resources.Resources.ti_TB_VIEW_BOOKMARK_PREVIOUS
        Me.TB_VIEW_BOOKMARK_PREVIOUS.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Name = "TB_VIEW_BOOKMARK_PREVIOUS"
        Me.TB_VIEW_BOOKMARK_PREVIOUS.Text = "&Previous Bookmark"
        Me.TB_VIEW_BOOKMARK_PREVIOUS.UserData = Nothing
        '
        'tb_View_Find
        '
        Me.tb_View_Find.Caption = "&Find..."
        Me.tb_View_Find.Delimiter = False
        Me.tb_View_Find.Id = 3
        Me.tb_View_Find.Image = My.Resources.Resources.aft16_Search
        Me.tb_View_Find.ImageOptions.Image = My.Resources.Resources.aft16_Search
        Me.tb_View_Find.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.tb_View_Find.Name = "tb_View_Find"
        Me.tb_View_Find.Text = "&Find..."
        Me.tb_View_Find.UserData = Nothing
        '
        'ts_Analysis
        '
        Me.ts_Analysis.Caption = "&Analysis"
        Me.ts_Analysis.Delimiter = False
        Me.ts_Analysis.Id = 31
        Me.ts_Analysis.Image = Nothing
        Me.ts_Analysis.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_AnalysisSetup, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_Type, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_GSC), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_CostCalc), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_Slurry), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_AutoSize), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_NFPAConfig), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Analysis_PFA), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_SolutionControl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_SystemProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_PulsationSetup), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Section), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_CostSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_GSCManager), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_TransientControl), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_OptimizationControl), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_ExtendedOpt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_RunModel, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_ContinueFromCheckpoint)})
        Me.ts_Analysis.Name = "ts_Analysis"
        Me.ts_Analysis.Text = "&Analysis"
        Me.ts_Analysis.UserData = Nothing
        '
        'tb_Analysis_AnalysisSetup
        '
        Me.tb_Analysis_AnalysisSetup.Caption = "Analysis Setup..."
        Me.tb_Analysis_AnalysisSetup.Delimiter = False
        Me.tb_Analysis_AnalysisSetup.Id = 186
        Me.tb_Analysis_AnalysisSetup.Image = My.Resources.Resources._16x16_Analysis_Setup
        Me.tb_Analysis_AnalysisSetup.ImageOptions.Image = My.Resources.Resources._16x16_Analysis_Setup
        Me.tb_Analysis_AnalysisSetup.Name = "tb_Analysis_AnalysisSetup"
        Me.tb_Analysis_AnalysisSetup.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tb_Analysis_AnalysisSetup.Text = "Analysis Setup..."
        Me.tb_Analysis_AnalysisSetup.UserData = Nothing
        '
        'ts_sm_Analysis_Type
        '
        Me.ts_sm_Analysis_Type.Caption = "Time Simul&ation"
        Me.ts_sm_Analysis_Type.Delimiter = False
        Me.ts_sm_Analysis_Type.Id = 32
        Me.ts_sm_Analysis_Type.Image = Nothing
        Me.ts_sm_Analysis_Type.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Steady), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_MOCSteady), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Transient)})
        Me.ts_sm_Analysis_Type.Name = "ts_sm_Analysis_Type"
        Me.ts_sm_Analysis_Type.Text = "Time Simul&ation"
        Me.ts_sm_Analysis_Type.UserData = Nothing
        '
        'tb_Analysis_Steady
        '
        Me.tb_Analysis_Steady.Caption = "&Steady Only"
        Me.tb_Analysis_Steady.Delimiter = False
        Me.tb_Analysis_Steady.Id = 3
        Me.tb_Analysis_Steady.Image = Nothing
        Me.tb_Analysis_Steady.Name = "tb_Analysis_Steady"
        Me.tb_Analysis_Steady.Text = "&Steady Only"
        Me.tb_Analysis_Steady.UserData = Nothing
        '
        'tb_Analysis_MOCSteady
        '
        Me.tb_Analysis_MOCSteady.Caption = "MOC Steady"
        Me.tb_Analysis_MOCSteady.Delimiter = False
        Me.tb_Analysis_MOCSteady.Id = 231
        Me.tb_Analysis_MOCSteady.Image = Nothing
        Me.tb_Analysis_MOCSteady.Name = "tb_Analysis_MOCSteady"
        Me.tb_Analysis_MOCSteady.Text = "MOC Steady"
        Me.tb_Analysis_MOCSteady.UserData = Nothing
        '
        'tb_Analysis_Transient
        '
        Me.tb_Analysis_Transient.Caption = "&Transient"
        Me.tb_Analysis_Transient.Delimiter = False
        Me.tb_Analysis_Transient.Id = 3
        Me.tb_Analysis_Transient.Image = Nothing
        Me.tb_Analysis_Transient.Name = "tb_Analysis_Transient"
        Me.tb_Analysis_Transient.Text = "&Transient"
        Me.tb_Analysis_Transient.UserData = Nothing
        '
        'ts_sm_Analysis_GSC
        '
        Me.ts_sm_Analysis_GSC.Caption = "&Goal Seek && Control"
        Me.ts_sm_Analysis_GSC.Delimiter = False
        Me.ts_sm_Analysis_GSC.Id = 33
        Me.ts_sm_Analysis_GSC.Image = Nothing
        Me.ts_sm_Analysis_GSC.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_GSC_Ignore), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_GSC_USE)})
        Me.ts_sm_Analysis_GSC.Name = "ts_sm_Analysis_GSC"
        Me.ts_sm_Analysis_GSC.Text = "&Goal Seek && Control"
        Me.ts_sm_Analysis_GSC.UserData = Nothing
        '
        'tb_Analysis_GSC_Ignore
        '
        Me.tb_Analysis_GSC_Ignore.Caption = "&Ignore"
        Me.tb_Analysis_GSC_Ignore.Delimiter = False
        Me.tb_Analysis_GSC_Ignore.Id = 3
        Me.tb_Analysis_GSC_Ignore.Image = Nothing
        Me.tb_Analysis_GSC_Ignore.Name = "tb_Analysis_GSC_Ignore"
        Me.tb_Analysis_GSC_Ignore.Text = "&Ignore"
        Me.tb_Analysis_GSC_Ignore.UserData = Nothing
        '
        'tb_Analysis_GSC_USE
        '
        Me.tb_Analysis_GSC_USE.Caption = "&Use"
        Me.tb_Analysis_GSC_USE.Delimiter = False
        Me.tb_Analysis_GSC_USE.Id = 3
        Me.tb_Analysis_GSC_USE.Image = Nothing
        Me.tb_Analysis_GSC_USE.Name = "tb_Analysis_GSC_USE"
        Me.tb_Analysis_GSC_USE.Text = "&Use"
        Me.tb_Analysis_GSC_USE.UserData = Nothing
        '
        'ts_sm_Analysis_CostCalc
        '
        Me.ts_sm_Analysis_CostCalc.Caption = "Cost Calculatio&n"
        Me.ts_sm_Analysis_CostCalc.Delimiter = False
        Me.ts_sm_Analysis_CostCalc.Id = 34
        Me.ts_sm_Analysis_CostCalc.Image = Nothing
        Me.ts_sm_Analysis_CostCalc.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Cost_DontCalc), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Cost_PumpEnergy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Cost_Calculate)})
        Me.ts_sm_Analysis_CostCalc.Name = "ts_sm_Analysis_CostCalc"
        Me.ts_sm_Analysis_CostCalc.Text = "Cost Calculatio&n"
        Me.ts_sm_Analysis_CostCalc.UserData = Nothing
        '
        'tb_Analysis_Cost_DontCalc
        '
        Me.tb_Analysis_Cost_DontCalc.Caption = "&Do Not Calculate"
        Me.tb_Analysis_Cost_DontCalc.Delimiter = False
        Me.tb_Analysis_Cost_DontCalc.Id = 121
        Me.tb_Analysis_Cost_DontCalc.Image = Nothing
        Me.tb_Analysis_Cost_DontCalc.Name = "tb_Analysis_Cost_DontCalc"
        Me.tb_Analysis_Cost_DontCalc.Text = "&Do Not Calculate"
        Me.tb_Analysis_Cost_DontCalc.UserData = Nothing
        '
        'tb_Analysis_Cost_PumpEnergy
        '
        Me.tb_Analysis_Cost_PumpEnergy.Caption = "&Pump Energy Only"
        Me.tb_Analysis_Cost_PumpEnergy.Delimiter = False
        Me.tb_Analysis_Cost_PumpEnergy.Id = 122
        Me.tb_Analysis_Cost_PumpEnergy.Image = Nothing
        Me.tb_Analysis_Cost_PumpEnergy.Name = "tb_Analysis_Cost_PumpEnergy"
        Me.tb_Analysis_Cost_PumpEnergy.Text = "&Pump Energy Only"
        Me.tb_Analysis_Cost_PumpEnergy.UserData = Nothing
        '
        'tb_Analysis_Cost_Calculate
        '
        Me.tb_Analysis_Cost_Calculate.Caption = "&Calculate"
        Me.tb_Analysis_Cost_Calculate.Delimiter = False
        Me.tb_Analysis_Cost_Calculate.Id = 123
        Me.tb_Analysis_Cost_Calculate.Image = Nothing
        Me.tb_Analysis_Cost_Calculate.Name = "tb_Analysis_Cost_Calculate"
        Me.tb_Analysis_Cost_Calculate.Text = "&Calculate"
        Me.tb_Analysis_Cost_Calculate.UserData = Nothing
        '
        'ts_sm_Analysis_Slurry
        '
        Me.ts_sm_Analysis_Slurry.Caption = "Slurry"
        Me.ts_sm_Analysis_Slurry.Delimiter = False
        Me.ts_sm_Analysis_Slurry.Id = 35
        Me.ts_sm_Analysis_Slurry.Image = Nothing
        Me.ts_sm_Analysis_Slurry.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Slurry_Disable), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_Slurry_Settling)})
        Me.ts_sm_Analysis_Slurry.Name = "ts_sm_Analysis_Slurry"
        Me.ts_sm_Analysis_Slurry.Text = "Slurry"
        Me.ts_sm_Analysis_Slurry.UserData = Nothing
        '
        'tb_Analysis_Slurry_Disable
        '
        Me.tb_Analysis_Slurry_Disable.Caption = "Disable"
        Me.tb_Analysis_Slurry_Disable.Delimiter = False
        Me.tb_Analysis_Slurry_Disable.Id = 3
        Me.tb_Analysis_Slurry_Disable.Image = Nothing
        Me.tb_Analysis_Slurry_Disable.Name = "tb_Analysis_Slurry_Disable"
        Me.tb_Analysis_Slurry_Disable.Text = "Disable"
        Me.tb_Analysis_Slurry_Disable.UserData = Nothing
        '
        'tb_Analysis_Slurry_Settling
        '
        Me.tb_Analysis_Slurry_Settling.Caption = "Settling"
        Me.tb_Analysis_Slurry_Settling.Delimiter = False
        Me.tb_Analysis_Slurry_Settling.Id = 3
        Me.tb_Analysis_Slurry_Settling.Image = Nothing
        Me.tb_Analysis_Slurry_Settling.Name = "tb_Analysis_Slurry_Settling"
        Me.tb_Analysis_Slurry_Settling.Text = "Settling"
        Me.tb_Analysis_Slurry_Settling.UserData = Nothing
        '
        'ts_sm_Analysis_AutoSize
        '
        Me.ts_sm_Analysis_AutoSize.Caption = "Automated Sizing"
        Me.ts_sm_Analysis_AutoSize.Delimiter = False
        Me.ts_sm_Analysis_AutoSize.Id = 36
        Me.ts_sm_Analysis_AutoSize.Image = Nothing
        Me.ts_sm_Analysis_AutoSize.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_AutoSize_NotUsed), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_AutoSize_SinglePipeline), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_AutoSize_Network)})
        Me.ts_sm_Analysis_AutoSize.Name = "ts_sm_Analysis_AutoSize"
        Me.ts_sm_Analysis_AutoSize.Text = "Automated Sizing"
        Me.ts_sm_Analysis_AutoSize.UserData = Nothing
        '
        'tb_Analysis_AutoSize_NotUsed
        '
        Me.tb_Analysis_AutoSize_NotUsed.Caption = "Not Used"
        Me.tb_Analysis_AutoSize_NotUsed.Delimiter = False
        Me.tb_Analysis_AutoSize_NotUsed.Id = 196
        Me.tb_Analysis_AutoSize_NotUsed.Image = Nothing
        Me.tb_Analysis_AutoSize_NotUsed.Name = "tb_Analysis_AutoSize_NotUsed"
        Me.tb_Analysis_AutoSize_NotUsed.Text = "Not Used"
        Me.tb_Analysis_AutoSize_NotUsed.UserData = Nothing
        '
        'tb_Analysis_AutoSize_SinglePipeline
        '
        Me.tb_Analysis_AutoSize_SinglePipeline.Caption = "Single Pipeline"
        Me.tb_Analysis_AutoSize_SinglePipeline.Delimiter = False
        Me.tb_Analysis_AutoSize_SinglePipeline.Id = 194
        Me.tb_Analysis_AutoSize_SinglePipeline.Image = Nothing
        Me.tb_Analysis_AutoSize_SinglePipeline.Name = "tb_Analysis_AutoSize_SinglePipeline"
        Me.tb_Analysis_AutoSize_SinglePipeline.Text = "Single Pipeline"
        Me.tb_Analysis_AutoSize_SinglePipeline.UserData = Nothing
        '
        'tb_Analysis_AutoSize_Network
        '
        Me.tb_Analysis_AutoSize_Network.Caption = "Network"
        Me.tb_Analysis_AutoSize_Network.Delimiter = False
        Me.tb_Analysis_AutoSize_Network.Id = 195
        Me.tb_Analysis_AutoSize_Network.Image = Nothing
        Me.tb_Analysis_AutoSize_Network.Name = "tb_Analysis_AutoSize_Network"
        Me.tb_Analysis_AutoSize_Network.Text = "Network"
        Me.tb_Analysis_AutoSize_Network.UserData = Nothing
        '
        'ts_sm_Analysis_NFPAConfig
        '
        Me.ts_sm_Analysis_NFPAConfig.Caption = "NFPA Configuration..."
        Me.ts_sm_Analysis_NFPAConfig.Delimiter = False
        Me.ts_sm_Analysis_NFPAConfig.Id = 37
        Me.ts_sm_Analysis_NFPAConfig.Image = Nothing
        Me.ts_sm_Analysis_NFPAConfig.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_NFPAConfig_Disabled), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_NFPAConfig_Quick), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_NFPAConfig_Exhaustive)})
        Me.ts_sm_Analysis_NFPAConfig.Name = "ts_sm_Analysis_NFPAConfig"
        Me.ts_sm_Analysis_NFPAConfig.Text = "NFPA Configuration..."
        Me.ts_sm_Analysis_NFPAConfig.UserData = Nothing
        '
        'tb_Analysis_NFPAConfig_Disabled
        '
        Me.tb_Analysis_NFPAConfig_Disabled.Caption = "&Ignore"
        Me.tb_Analysis_NFPAConfig_Disabled.Delimiter = False
        Me.tb_Analysis_NFPAConfig_Disabled.Id = 214
        Me.tb_Analysis_NFPAConfig_Disabled.Image = Nothing
        Me.tb_Analysis_NFPAConfig_Disabled.Name = "tb_Analysis_NFPAConfig_Disabled"
        Me.tb_Analysis_NFPAConfig_Disabled.Text = "&Ignore"
        Me.tb_Analysis_NFPAConfig_Disabled.UserData = Nothing
        '
        'tb_Analysis_NFPAConfig_Quick
        '
        Me.tb_Analysis_NFPAConfig_Quick.Caption = "Quick and Easy"
        Me.tb_Analysis_NFPAConfig_Quick.Delimiter = False
        Me.tb_Analysis_NFPAConfig_Quick.Id = 206
        Me.tb_Analysis_NFPAConfig_Quick.Image = Nothing
        Me.tb_Analysis_NFPAConfig_Quick.Name = "tb_Analysis_NFPAConfig_Quick"
        Me.tb_Analysis_NFPAConfig_Quick.Text = "Quick and Easy"
        Me.tb_Analysis_NFPAConfig_Quick.UserData = Nothing
        '
        'tb_Analysis_NFPAConfig_Exhaustive
        '
        Me.tb_Analysis_NFPAConfig_Exhaustive.Caption = "&Use"
        Me.tb_Analysis_NFPAConfig_Exhaustive.Delimiter = False
        Me.tb_Analysis_NFPAConfig_Exhaustive.Id = 207
        Me.tb_Analysis_NFPAConfig_Exhaustive.Image = Nothing
        Me.tb_Analysis_NFPAConfig_Exhaustive.Name = "tb_Analysis_NFPAConfig_Exhaustive"
        Me.tb_Analysis_NFPAConfig_Exhaustive.Text = "&Use"
        Me.tb_Analysis_NFPAConfig_Exhaustive.UserData = Nothing
        '
        'ts_sm_Analysis_PFA
        '
        Me.ts_sm_Analysis_PFA.Caption = "Pulsation Frequency Analysis"
        Me.ts_sm_Analysis_PFA.Delimiter = False
        Me.ts_sm_Analysis_PFA.Id = 38
        Me.ts_sm_Analysis_PFA.Image = Nothing
        Me.ts_sm_Analysis_PFA.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_PFA_Ignore), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Analysis_PFA_Use)})
        Me.ts_sm_Analysis_PFA.Name = "ts_sm_Analysis_PFA"
        Me.ts_sm_Analysis_PFA.Text = "Pulsation Frequency Analysis"
        Me.ts_sm_Analysis_PFA.UserData = Nothing
        '
        'tb_Analysis_PFA_Ignore
        '
        Me.tb_Analysis_PFA_Ignore.Caption = "&Ignore"
        Me.tb_Analysis_PFA_Ignore.Delimiter = False
        Me.tb_Analysis_PFA_Ignore.Id = 222
        Me.tb_Analysis_PFA_Ignore.Image = Nothing
        Me.tb_Analysis_PFA_Ignore.Name = "tb_Analysis_PFA_Ignore"
        Me.tb_Analysis_PFA_Ignore.Text = "&Ignore"
        Me.tb_Analysis_PFA_Ignore.UserData = Nothing
        '
        'tb_Analysis_PFA_Use
        '
        Me.tb_Analysis_PFA_Use.Caption = "&Use"
        Me.tb_Analysis_PFA_Use.Delimiter = False
        Me.tb_Analysis_PFA_Use.Id = 223
        Me.tb_Analysis_PFA_Use.Image = Nothing
        Me.tb_Analysis_PFA_Use.Name = "tb_Analysis_PFA_Use"
        Me.tb_Analysis_PFA_Use.Text = "&Use"
        Me.tb_Analysis_PFA_Use.UserData = Nothing
        '
        'tb_Analysis_SolutionControl
        '
        Me.tb_Analysis_SolutionControl.Caption = "&Solution Control..."
        Me.tb_Analysis_SolutionControl.Delimiter = False
        Me.tb_Analysis_SolutionControl.Id = 3
        Me.tb_Analysis_SolutionControl.Image = My.Resources.Resources.ti_tb_Analysis_SolutionControl
        Me.tb_Analysis_SolutionControl.ImageOptions.Image = My.Resources.Resources.ti_tb_Analysis_SolutionControl
        Me.tb_Analysis_SolutionControl.Name = "tb_Analysis_SolutionControl"
        Me.tb_Analysis_SolutionControl.Text = "&Solution Control..."
        Me.tb_Analysis_SolutionControl.UserData = Nothing
        '
        'tb_Analysis_SystemProperties
        '
        Me.tb_Analysis_SystemProperties.Caption = "Fluid Properties..."
        Me.tb_Analysis_SystemProperties.Delimiter = False
        Me.tb_Analysis_SystemProperties.Id = 3
        Me.tb_Analysis_SystemProperties.Image = My.Resources.Resources.Beaker
        Me.tb_Analysis_SystemProperties.ImageOptions.Image = My.Resources.Resources.Beaker
        Me.tb_Analysis_SystemProperties.Name = "tb_Analysis_SystemProperties"
        Me.tb_Analysis_SystemProperties.Text = "Fluid Properties..."
        Me.tb_Analysis_SystemProperties.UserData = Nothing
        '
        'tb_Analysis_PulsationSetup
        '
        Me.tb_Analysis_PulsationSetup.Caption = "&Pulsation Setup..."
        Me.tb_Analysis_PulsationSetup.Delimiter = False
        Me.tb_Analysis_PulsationSetup.Id = 226
        Me.tb_Analysis_PulsationSetup.Image = My.Resources.Resources.aft16_wave_config
        Me.tb_Analysis_PulsationSetup.ImageOptions.Image = My.Resources.Resources.aft16_wave_config
        Me.tb_Analysis_PulsationSetup.Name = "tb_Analysis_PulsationSetup"
        Me.tb_Analysis_PulsationSetup.Text = "&Pulsation Setup..."
        Me.tb_Analysis_PulsationSetup.UserData = Nothing
        '
        'tb_Analysis_Section
        '
        Me.tb_Analysis_Section.Caption = "Section &Pipes"
        Me.tb_Analysis_Section.Delimiter = False
        Me.tb_Analysis_Section.Id = 124
        Me.tb_Analysis_Section.Image = My.Resources.Resources.Section_pipes
        Me.tb_Analysis_Section.ImageOptions.Image = My.Resources.Resources.Section_pipes
        Me.tb_Analysis_Section.Name = "tb_Analysis_Section"
        Me.tb_Analysis_Section.Text = "Section &Pipes"
        Me.tb_Analysis_Section.UserData = Nothing
        '
        'tb_Analysis_CostSettings
        '
        Me.tb_Analysis_CostSettings.Caption = "&Cost Settings..."
        Me.tb_Analysis_CostSettings.Delimiter = False
        Me.tb_Analysis_CostSettings.Id = 3
        Me.tb_Analysis_CostSettings.Image = My.Resources.Resources.ti_tb_Analysis_CostSettings
        Me.tb_Analysis_CostSettings.ImageOptions.Image = My.Resources.Resources.ti_tb_Analysis_CostSettings
        Me.tb_Analysis_CostSettings.Name = "tb_Analysis_CostSettings"
        Me.tb_Analysis_CostSettings.Text = "&Cost Settings..."
        Me.tb_Analysis_CostSettings.UserData = Nothing
        '
        'tb_View_GSCManager
        '
        Me.tb_View_GSCManager.Caption = "Goal See&k && Control Manager..."
        Me.tb_View_GSCManager.Delimiter = False
        Me.tb_View_GSCManager.Id = 3
        Me.tb_View_GSCManager.Image = My.Resources.Resources.aft16_target
        Me.tb_View_GSCManager.ImageOptions.Image = My.Resources.Resources.aft16_target
        Me.tb_View_GSCManager.Name = "tb_View_GSCManager"
        Me.tb_View_GSCManager.Text = "Goal See&k && Control Manager..."
        Me.tb_View_GSCManager.UserData = Nothing
        '
        'tb_Analysis_TransientControl
        '
        Me.tb_Analysis_TransientControl.Caption = "&Transient Control..."
        Me.tb_Analysis_TransientControl.Delimiter = False
        Me.tb_Analysis_TransientControl.Id = 3
        Me.tb_Analysis_TransientControl.Image = My.Resources.Resources.ti_tb_Analysis_TransientControl
        Me.tb_Analysis_TransientControl.ImageOptions.Image = My.Resources.Resources.ti_tb_Analysis_TransientControl
        Me.tb_Analysis_TransientControl.Name = "tb_Analysis_TransientControl"
        Me.tb_Analysis_TransientControl.Text = "&Transient Control..."
        Me.tb_Analysis_TransientControl.UserData = Nothing
        '
        'tb_Analysis_OptimizationControl
        '
        Me.tb_Analysis_OptimizationControl.Caption = "Si&zing Control..."
        Me.tb_Analysis_OptimizationControl.Delimiter = False
        Me.tb_Analysis_OptimizationControl.Id = 3
        Me.tb_Analysis_OptimizationControl.Image = My.Resources.Resources.aft16_Function
        Me.tb_Analysis_OptimizationControl.ImageOptions.Image = My.Resources.Resources.aft16_Function
        Me.tb_Analysis_OptimizationControl.Name = "tb_Analysis_OptimizationControl"
        Me.tb_Analysis_OptimizationControl.Text = "Si&zing Control..."
        Me.tb_Analysis_OptimizationControl.UserData = Nothing
        '
        'tb_Analysis_ExtendedOpt
        '
        Me.tb_Analysis_ExtendedOpt.Caption = "Extended Options..."
        Me.tb_Analysis_ExtendedOpt.Delimiter = False
        Me.tb_Analysis_ExtendedOpt.Id = 192
        Me.tb_Analysis_ExtendedOpt.Image = Nothing
        Me.tb_Analysis_ExtendedOpt.Name = "tb_Analysis_ExtendedOpt"
        Me.tb_Analysis_ExtendedOpt.Text = "Extended Options..."
        Me.tb_Analysis_ExtendedOpt.UserData = Nothing
        '
        'tb_Analysis_RunModel
        '
        Me.tb_Analysis_RunModel.Caption = "&Run Model..."
        Me.tb_Analysis_RunModel.Delimiter = False
        Me.tb_Analysis_RunModel.Id = 3
        Me.tb_Analysis_RunModel.Image = My.Resources.Resources.Run16
        Me.tb_Analysis_RunModel.ImageOptions.Image = My.Resources.Resources.Run16
        Me.tb_Analysis_RunModel.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tb_Analysis_RunModel.Name = "tb_Analysis_RunModel"
        Me.tb_Analysis_RunModel.Text = "&Run Model..."
        Me.tb_Analysis_RunModel.UserData = Nothing
        '
        'tb_Analysis_ContinueFromCheckpoint
        '
        Me.tb_Analysis_ContinueFromCheckpoint.Caption = "Continue Run From Checkpoint..."
        Me.tb_Analysis_ContinueFromCheckpoint.Delimiter = False
        Me.tb_Analysis_ContinueFromCheckpoint.Id = 256
        Me.tb_Analysis_ContinueFromCheckpoint.Image = Nothing
        Me.tb_Analysis_ContinueFromCheckpoint.Name = "tb_Analysis_ContinueFromCheckpoint"
        Me.tb_Analysis_ContinueFromCheckpoint.Text = "Continue Run From Checkpoint..."
        Me.tb_Analysis_ContinueFromCheckpoint.UserData = Nothing
        '
        'tb_Configure
        '
        Me.tb_Configure.Caption = "&Tools"
        Me.tb_Configure.Delimiter = False
        Me.tb_Configure.Id = 39
        Me.tb_Configure.Image = Nothing
        Me.tb_Configure.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ScenarioManager), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_LastScenario), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_GenerateDisconnectScenario), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_CompareScenarios, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_OpenScenarioCompare), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tools_Integration_Query, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_NFPAOptions, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_sm_OptionsSizing, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_OutputControl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_PrintFormatOutput), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Options_Language), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ModelDataControl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_PrintFormatInput), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_SelectGraphData, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FormatQuick), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_graphAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_VisualReportControl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_DesignAlerts, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tools_MultiConditionEvents), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_CostAppManager, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_CostSummary), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_AnnotationManager, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_DesignNotebook, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_fluidPropViewer, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_Modules, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tools_BandC), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tool_ShowELicenseStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tool_KeepNetworkLicenseCheckedOut), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_ToolbarCustomize, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_ModelDiagnostics, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_DetailedTeeCheck), New DevExpress.XtraBars.LinkPersistInfo(Me.mCustomUnits, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_DeveloperAPI, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_TooltipEditor, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_Options)})
        Me.tb_Configure.Name = "tb_Configure"
        Me.tb_Configure.Text = "&Tools"
        Me.tb_Configure.UserData = Nothing
        '
        'tb_View_ScenarioManager
        '
        Me.tb_View_ScenarioManager.Caption = "&Scenario Manager..."
        Me.tb_View_ScenarioManager.Delimiter = False
        Me.tb_View_ScenarioManager.Id = 2
        Me.tb_View_ScenarioManager.Image = My.Resources.Resources.aft16_chart_organisation
        Me.tb_View_ScenarioManager.ImageOptions.Image = My.Resources.Resources.aft16_chart_organisation
        Me.tb_View_ScenarioManager.Name = "tb_View_ScenarioManager"
        Me.tb_View_ScenarioManager.Text = "&Scenario Manager..."
        Me.tb_View_ScenarioManager.UserData = Nothing
        '
        'tb_View_LastScenario
        '
        Me.tb_View_LastScenario.Caption = "Las&t Scenario"
        Me.tb_View_LastScenario.Delimiter = False
        Me.tb_View_LastScenario.Id = 2
        Me.tb_View_LastScenario.Image = My.Resources.Resources.aft16_chart_organisation_add
        Me.tb_View_LastScenario.ImageOptions.Image = My.Resources.Resources.aft16_chart_organisation_add
        Me.tb_View_LastScenario.Name = "tb_View_LastScenario"
        Me.tb_View_LastScenario.Text = "Las&t Scenario"
        Me.tb_View_LastScenario.UserData = Nothing
        '
        'tb_View_GenerateDisconnectScenario
        '
        Me.tb_View_GenerateDisconnectScenario.Caption = "Ge&nerate Disconnected Scenario..."
        Me.tb_View_GenerateDisconnectScenario.Delimiter = False
        Me.tb_View_GenerateDisconnectScenario.Id = 2
        Me.tb_View_GenerateDisconnectScenario.Image = My.Resources.Resources.ti_tb_View_GenerateDisconnectScenario
        Me.tb_View_GenerateDisconnectScenario.ImageOptions.Image = My.Resources.Resources.ti_tb_View_GenerateDisconnectScenario
        Me.tb_View_GenerateDisconnectScenario.Name = "tb_View_GenerateDisconnectScenario"
        Me.tb_View_GenerateDisconnectScenario.Text = "Ge&nerate Disconnected Scenario..."
        Me.tb_View_GenerateDisconnectScenario.UserData = Nothing
        '
        'tb_Tools_CompareScenarios
        '
        Me.tb_Tools_CompareScenarios.Caption = "Compare Scenarios"
        Me.tb_Tools_CompareScenarios.Delimiter = False
        Me.tb_Tools_CompareScenarios.Id = 172
        Me.tb_Tools_CompareScenarios.Image = Nothing
        Me.tb_Tools_CompareScenarios.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_MeVsParent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_MyAncestors), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_SiblingsMenu)})
        Me.tb_Tools_CompareScenarios.Name = "tb_Tools_CompareScenarios"
        Me.tb_Tools_CompareScenarios.Text = "Compare Scenarios"
        Me.tb_Tools_CompareScenarios.UserData = Nothing
        '
        'tb_Tools_MeVsParent
        '
        Me.tb_Tools_MeVsParent.Caption = "Current vs. Parent..."
        Me.tb_Tools_MeVsParent.Delimiter = False
        Me.tb_Tools_MeVsParent.Id = 174
        Me.tb_Tools_MeVsParent.Image = Nothing
        Me.tb_Tools_MeVsParent.Name = "tb_Tools_MeVsParent"
        Me.tb_Tools_MeVsParent.Text = "Current vs. Parent..."
        Me.tb_Tools_MeVsParent.UserData = Nothing
        '
        'tb_Tools_MyAncestors
        '
        Me.tb_Tools_MyAncestors.Caption = "Current vs. All Ancestors..."
        Me.tb_Tools_MyAncestors.Delimiter = False
        Me.tb_Tools_MyAncestors.Id = 175
        Me.tb_Tools_MyAncestors.Image = Nothing
        Me.tb_Tools_MyAncestors.Name = "tb_Tools_MyAncestors"
        Me.tb_Tools_MyAncestors.Text = "Current vs. All Ancestors..."
        Me.tb_Tools_MyAncestors.UserData = Nothing
        '
        'tb_Tools_SiblingsMenu
        '
        Me.tb_Tools_SiblingsMenu.Caption = "Current vs. Sibling(s)"
        Me.tb_Tools_SiblingsMenu.Delimiter = False
        Me.tb_Tools_SiblingsMenu.Id = 176
        Me.tb_Tools_SiblingsMenu.Image = Nothing
        Me.tb_Tools_SiblingsMenu.Name = "tb_Tools_SiblingsMenu"
        Me.tb_Tools_SiblingsMenu.Text = "Current vs. Sibling(s)"
        Me.tb_Tools_SiblingsMenu.UserData = Nothing
        '
        'tb_Tools_OpenScenarioCompare
        '
        Me.tb_Tools_OpenScenarioCompare.Caption = "Scenario Comparison Tool..."
        Me.tb_Tools_OpenScenarioCompare.Delimiter = False
        Me.tb_Tools_OpenScenarioCompare.Id = 173
        Me.tb_Tools_OpenScenarioCompare.Image = Nothing
        Me.tb_Tools_OpenScenarioCompare.Name = "tb_Tools_OpenScenarioCompare"
        Me.tb_Tools_OpenScenarioCompare.Text = "Scenario Comparison Tool..."
        Me.tb_Tools_OpenScenarioCompare.UserData = Nothing
        '
        'tb_tools_Integration_Query
        '
        Me.tb_tools_Integration_Query.Caption = "Integration Query..."
        Me.tb_tools_Integration_Query.Delimiter = False
        Me.tb_tools_Integration_Query.Id = 110
        Me.tb_tools_Integration_Query.Image = Nothing
        Me.tb_tools_Integration_Query.Name = "tb_tools_Integration_Query"
        Me.tb_tools_Integration_Query.Text = "Integration Query..."
        Me.tb_tools_Integration_Query.UserData = Nothing
        '
        'tb_Tools_NFPAOptions
        '
        Me.tb_Tools_NFPAOptions.Caption = "Select NFPA Group…"
        Me.tb_Tools_NFPAOptions.Delimiter = False
        Me.tb_Tools_NFPAOptions.Id = 208
        Me.tb_Tools_NFPAOptions.Image = Nothing
        Me.tb_Tools_NFPAOptions.Name = "tb_Tools_NFPAOptions"
        Me.tb_Tools_NFPAOptions.Text = "Select NFPA Group…"
        Me.tb_Tools_NFPAOptions.UserData = Nothing
        '
        'tb_sm_OptionsSizing
        '
        Me.tb_sm_OptionsSizing.Caption = "S&izing Options"
        Me.tb_sm_OptionsSizing.Delimiter = False
        Me.tb_sm_OptionsSizing.Id = 40
        Me.tb_sm_OptionsSizing.Image = Nothing
        Me.tb_sm_OptionsSizing.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_SizingLockCurrent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Sizing_LockAllSizing), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_UnlockSizing), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_UndoSizing, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_ShowSizingStatus, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Tools_ShowSizingSummary)})
        Me.tb_sm_OptionsSizing.Name = "tb_sm_OptionsSizing"
        Me.tb_sm_OptionsSizing.Text = "S&izing Options"
        Me.tb_sm_OptionsSizing.UserData = Nothing
        '
        'tb_Tools_SizingLockCurrent
        '
        Me.tb_Tools_SizingLockCurrent.Caption = "Lock Current Sizing Panel"
        Me.tb_Tools_SizingLockCurrent.Delimiter = False
        Me.tb_Tools_SizingLockCurrent.Id = 244
        Me.tb_Tools_SizingLockCurrent.Image = My.Resources.Resources.Sizing_16x16_Locked
        Me.tb_Tools_SizingLockCurrent.ImageOptions.Image = My.Resources.Resources.Sizing_16x16_Locked
        Me.tb_Tools_SizingLockCurrent.Name = "tb_Tools_SizingLockCurrent"
        Me.tb_Tools_SizingLockCurrent.Text = "Lock Current Sizing Panel"
        Me.tb_Tools_SizingLockCurrent.UserData = Nothing
        '
        'tb_Sizing_LockAllSizing
        '
        Me.tb_Sizing_LockAllSizing.Caption = "Lock All Sizing Panels"
        Me.tb_Sizing_LockAllSizing.Delimiter = False
        Me.tb_Sizing_LockAllSizing.Id = 245
        Me.tb_Sizing_LockAllSizing.Image = My.Resources.Resources.Sizing_16x16_LockAll
        Me.tb_Sizing_LockAllSizing.ImageOptions.Image = My.Resources.Resources.Sizing_16x16_LockAll
        Me.tb_Sizing_LockAllSizing.Name = "tb_Sizing_LockAllSizing"
        Me.tb_Sizing_LockAllSizing.Text = "Lock All Sizing Panels"
        Me.tb_Sizing_LockAllSizing.UserData = Nothing
        '
        'tb_Tools_UnlockSizing
        '
        Me.tb_Tools_UnlockSizing.Caption = "Unlock All Sizing Panels"
        Me.tb_Tools_UnlockSizing.Delimiter = False
        Me.tb_Tools_UnlockSizing.Id = 246
        Me.tb_Tools_UnlockSizing.Image = My.Resources.Resources.Sizing_18x18_UnlockAll
        Me.tb_Tools_UnlockSizing.ImageOptions.Image = My.Resources.Resources.Sizing_18x18_UnlockAll
        Me.tb_Tools_UnlockSizing.Name = "tb_Tools_UnlockSizing"
        Me.tb_Tools_UnlockSizing.Text = "Unlock All Sizing Panels"
        Me.tb_Tools_UnlockSizing.UserData = Nothing
        '
        'tb_Tools_UndoSizing
        '
        Me.tb_Tools_UndoSizing.Caption = "Undo"
        Me.tb_Tools_UndoSizing.Delimiter = False
        Me.tb_Tools_UndoSizing.Id = 247
        Me.tb_Tools_UndoSizing.Image = My.Resources.Resources.aft16_Undo
        Me.tb_Tools_UndoSizing.ImageOptions.Image = My.Resources.Resources.aft16_Undo
        Me.tb_Tools_UndoSizing.Name = "tb_Tools_UndoSizing"
        Me.tb_Tools_UndoSizing.Text = "Undo"
        Me.tb_Tools_UndoSizing.UserData = Nothing
        '
        'tb_Tools_ShowSizingStatus
        '
        Me.tb_Tools_ShowSizingStatus.Caption = "Show Sizing Status Panel"
        Me.tb_Tools_ShowSizingStatus.Delimiter = False
        Me.tb_Tools_ShowSizingStatus.Id = 248
        Me.tb_Tools_ShowSizingStatus.Image = My.Resources.Resources.Sizing_16x16_ShowStatus
        Me.tb_Tools_ShowSizingStatus.ImageOptions.Image = My.Resources.Resources.Sizing_16x16_ShowStatus
        Me.tb_Tools_ShowSizingStatus.Name = "tb_Tools_ShowSizingStatus"
        Me.tb_Tools_ShowSizingStatus.Text = "Show Sizing Status Panel"
        Me.tb_Tools_ShowSizingStatus.UserData = Nothing
        '
        'tb_Tools_ShowSizingSummary
        '
        Me.tb_Tools_ShowSizingSummary.Caption = "Show Sizing Summary Panel"
        Me.tb_Tools_ShowSizingSummary.Delimiter = False
        Me.tb_Tools_ShowSizingSummary.Id = 249
        Me.tb_Tools_ShowSizingSummary.Image = My.Resources.Resources.Sizing_Summary
        Me.tb_Tools_ShowSizingSummary.ImageOptions.Image = My.Resources.Resources.Sizing_Summary
        Me.tb_Tools_ShowSizingSummary.Name = "tb_Tools_ShowSizingSummary"
        Me.tb_Tools_ShowSizingSummary.Text = "Show Sizing Summary Panel"
        Me.tb_Tools_ShowSizingSummary.UserData = Nothing
        '
        'tb_View_OutputControl
        '
        Me.tb_View_OutputControl.Caption = "&Output Control..."
        Me.tb_View_OutputControl.Delimiter = False
        Me.tb_View_OutputControl.Id = 2
        Me.tb_View_OutputControl.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.tb_View_OutputControl.ImageOptions.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.tb_View_OutputControl.Name = "tb_View_OutputControl"
        Me.tb_View_OutputControl.Text = "&Output Control..."
        Me.tb_View_OutputControl.UserData = Nothing
        '
        'tb_View_PrintFormatOutput
        '
        Me.tb_View_PrintFormatOutput.Caption = "Output &Print Content..."
        Me.tb_View_PrintFormatOutput.Delimiter = False
        Me.tb_View_PrintFormatOutput.Id = 2
        Me.tb_View_PrintFormatOutput.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_View_PrintFormatOutput.ImageOptions.Image = My.Resources.Resources.aft16_Print_Options
        Me.tb_View_PrintFormatOutput.Name = "tb_View_PrintFormatOutput"
        Me.tb_View_PrintFormatOutput.Text = "Output &Print Content..."
        Me.tb_View_PrintFormatOutput.UserData = Nothing
        '
        'ts_sm_Options_Language
        '
        Me.ts_sm_Options_Language.Caption = "Output &Language"
        Me.ts_sm_Options_Language.Delimiter = False
        Me.ts_sm_Options_Language.Id = 41
        Me.ts_sm_Options_Language.Image = Nothing
        Me.ts_sm_Options_Language.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_English), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_French), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_Spanish), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_options_language_SpanishIberian), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_German), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_Italian), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_Portuguese), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_Chinese), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_language_UserSpecified)})
        Me.ts_sm_Options_Language.Name = "ts_sm_Options_Language"
        Me.ts_sm_Options_Language.Text = "Output &Language"
        Me.ts_sm_Options_Language.UserData = Nothing
        '
        'tb_Options_language_English
        '
        Me.tb_Options_language_English.Caption = "English"
        Me.tb_Options_language_English.Delimiter = False
        Me.tb_Options_language_English.Id = 2
        Me.tb_Options_language_English.Image = Nothing
        Me.tb_Options_language_English.Name = "tb_Options_language_English"
        Me.tb_Options_language_English.Text = "English"
        Me.tb_Options_language_English.UserData = Nothing
        '
        'tb_Options_language_French
        '
        Me.tb_Options_language_French.Caption = "French"
        Me.tb_Options_language_French.Delimiter = False
        Me.tb_Options_language_French.Id = 2
        Me.tb_Options_language_French.Image = Nothing
        Me.tb_Options_language_French.Name = "tb_Options_language_French"
        Me.tb_Options_language_French.Text = "French"
        Me.tb_Options_language_French.UserData = Nothing
        '
        'tb_Options_language_Spanish
        '
        Me.tb_Options_language_Spanish.Caption = "Spanish (Latin American)"
        Me.tb_Options_language_Spanish.Delimiter = False
        Me.tb_Options_language_Spanish.Id = 2
        Me.tb_Options_language_Spanish.Image = Nothing
        Me.tb_Options_language_Spanish.Name = "tb_Options_language_Spanish"
        Me.tb_Options_language_Spanish.Text = "Spanish (Latin American)"
        Me.tb_Options_language_Spanish.UserData = Nothing
        '
        'tb_options_language_SpanishIberian
        '
        Me.tb_options_language_SpanishIberian.Caption = "Spanish (Iberian)"
        Me.tb_options_language_SpanishIberian.Delimiter = False
        Me.tb_options_language_SpanishIberian.Id = 164
        Me.tb_options_language_SpanishIberian.Image = Nothing
        Me.tb_options_language_SpanishIberian.Name = "tb_options_language_SpanishIberian"
        Me.tb_options_language_SpanishIberian.Text = "Spanish (Iberian)"
        Me.tb_options_language_SpanishIberian.UserData = Nothing
        '
        'tb_Options_language_German
        '
        Me.tb_Options_language_German.Caption = "German"
        Me.tb_Options_language_German.Delimiter = False
        Me.tb_Options_language_German.Id = 2
        Me.tb_Options_language_German.Image = Nothing
        Me.tb_Options_language_German.Name = "tb_Options_language_German"
        Me.tb_Options_language_German.Text = "German"
        Me.tb_Options_language_German.UserData = Nothing
        '
        'tb_Options_language_Italian
        '
        Me.tb_Options_language_Italian.Caption = "Italian"
        Me.tb_Options_language_Italian.Delimiter = False
        Me.tb_Options_language_Italian.Id = 2
        Me.tb_Options_language_Italian.Image = Nothing
        Me.tb_Options_language_Italian.Name = "tb_Options_language_Italian"
        Me.tb_Options_language_Italian.Text = "Italian"
        Me.tb_Options_language_Italian.UserData = Nothing
        '
        'tb_Options_language_Portuguese
        '
        Me.tb_Options_language_Portuguese.Caption = "Portuguese"
        Me.tb_Options_language_Portuguese.Delimiter = False
        Me.tb_Options_language_Portuguese.Id = 2
        Me.tb_Options_language_Portuguese.Image = Nothing
        Me.tb_Options_language_Portuguese.Name = "tb_Options_language_Portuguese"
        Me.tb_Options_language_Portuguese.Text = "Portuguese"
        Me.tb_Options_language_Portuguese.UserData = Nothing
        '
        'tb_Options_language_Chinese
        '
        Me.tb_Options_language_Chinese.Caption = "Chinese"
        Me.tb_Options_language_Chinese.Delimiter = False
        Me.tb_Options_language_Chinese.Id = 2
        Me.tb_Options_language_Chinese.Image = Nothing
        Me.tb_Options_language_Chinese.Name = "tb_Options_language_Chinese"
        Me.tb_Options_language_Chinese.Text = "Chinese"
        Me.tb_Options_language_Chinese.UserData = Nothing
        '
        'tb_Options_language_UserSpecified
        '
        Me.tb_Options_language_UserSpecified.Caption = "User Specified"
        Me.tb_Options_language_UserSpecified.Delimiter = False
        Me.tb_Options_language_UserSpecified.Id = 2
        Me.tb_Options_language_UserSpecified.Image = Nothing
        Me.tb_Options_language_UserSpecified.Name = "tb_Options_language_UserSpecified"
        Me.tb_Options_language_UserSpecified.Text = "User Specified"
        Me.tb_Options_language_UserSpecified.UserData = Nothing
        '
        'tb_View_ModelDataControl
        '
        Me.tb_View_ModelDataControl.Caption = "Model Data Cont&rol..."
        Me.tb_View_ModelDataControl.Delimiter = False
        Me.tb_View_ModelDataControl.Id = 2
        Me.tb_View_ModelDataControl.Image = My.Resources.Resources.aft16_Notebook_Blue_Edit
        Me.tb_View_ModelDataControl.ImageOptions.Image = My.Resources.Resources.aft16_Notebook_Blue_Edit
        Me.tb_View_ModelDataControl.Name = "tb_View_ModelDataControl"
        Me.tb_View_ModelDataControl.Text = "Model Data Cont&rol..."
        Me.tb_View_ModelDataControl.UserData = Nothing
        '
        'tb_View_PrintFormatInput
        '
        Me.tb_View_PrintFormatInput.Caption = "Model Data Print &Content..."
        Me.tb_View_PrintFormatInput.Delimiter = False
    End Sub

End Class
