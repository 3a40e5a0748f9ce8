#Region "Imports"
Imports DevExpress.Utils.Frames
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Text.Json
Imports EGIS.ShapeFileLib

#End Region

Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ts_File,
                                                                         Me.tb_File_ExportToExcel,
                                                                         Me.ts_sm_ExportForce,
                                                                         Me.ts_sm_Smart_Plant,
                                                                         Me.ts_Edit,
                                                                         Me.ts_sm_Edit_Flow_Path,
                                                                         Me.ts_sm_Edit_Groups,
                                                                         Me.ts_sm_Renumber,
                                                                         Me.ts_sm_Edit_Global_Junction,
                                                                         Me.ts_View,
                                                                         Me.ts_sm_View_Bookmarks,
                                                                         Me.ts_Analysis,
                                                                         Me.ts_sm_Analysis_Type,
                                                                         Me.ts_sm_Analysis_GSC,
                                                                         Me.ts_sm_Analysis_CostCalc,
                                                                         Me.ts_sm_Analysis_Slurry,
                                                                         Me.ts_sm_Analysis_AutoSize,
                                                                         Me.ts_sm_Analysis_NFPAConfig,
                                                                         Me.ts_sm_Analysis_PFA,
                                                                         Me.tb_Configure,
                                                                         Me.tb_sm_OptionsSizing,
                                                                         Me.ts_sm_Options_Language,
                                                                         Me.ts_Optimization,
                                                                         Me.ts_Database,
                                                                         Me.ts_sm_Database_Kbase,
                                                                         Me.ts_Arrange,
                                                                         Me.ts_sm_Arrange_Primary_Windows,
                                                                         Me.ts_sm_Arrange_Objects,
                                                                         Me.ts_Arrange_Align_Both,
                                                                         Me.ts_Arrange_Align_Junctions,
                                                                         Me.ts_Arrange_Align_Pipes,
                                                                         Me.ts_sm_Arrange_Segments,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE,
                                                                         Me.ts_Window,
                                                                         Me.ts_Help,
                                                                         Me.tb_Help_UserGuides_Quick_Start,
                                                                         Me.tb_UserGuides_ANSQuickStart_Menu,
                                                                         Me.ts_sm_Examples,
                                                                         Me.ts_Developer,
                                                                         Me.tb_gr_MovetoGroup,
                                                                         Me.ts_Edit_Global,
                                                                         Me.ts_Align,
                                                                         Me.ts_P_Edit_Flow_Path,
                                                                         Me.tb_Edit_Groups,
                                                                         Me.tb_Edit_Renumber,
                                                                         Me.tb_Edit_SelectFlowPath,
                                                                         Me.tb_Edit_GlobalJunctionEdit,
                                                                         Me.ts_P_Arrange_Segments,
                                                                         Me.ts_Popup,
                                                                         Me.ts_P_Arrange_Objects,
                                                                         Me.ts_sm_View_Zoom,
                                                                         Me.tb_P_Sizing_AddPipesToCSG,
                                                                         Me.tb_P_SetSizingLevelOnPipes,
                                                                         Me.tb_P_Sizing_AddDesignReqToPipes,
                                                                         Me.TB_GLOBAL_EDIT,
                                                                         Me.tb_Workspace_SelectFlowPath,
                                                                         Me.tb_Workspace_AddRemoveSegment,
                                                                         Me.TB_ALIGN,
                                                                         Me.tb_Common_ChangeWorkspace,
                                                                         Me.tb_SHOWOP,
                                                                         Me.tb_P_Zoom,
                                                                         Me.tb_P_SelectFlowPath,
                                                                         Me.tb_P_Align,
                                                                         Me.ts_Customize,
                                                                         Me.TB_ZOOMWS,
                                                                         Me.ts_Primary,
                                                                         Me.tb_Options_OutputLanguage,
                                                                         Me.ts_Tools,
                                                                         Me.tb_Help_UserGuides,
                                                                         Me.tb_Help_QuickStartGuide,
                                                                         Me.tb_Help_ShowWalkThru,
                                                                         Me.tb_File_SmartPlant,
                                                                         Me.tb_Analysis_SectionPipes,
                                                                         Me.tb_Options,
                                                                         Me.tb_Window,
                                                                         Me.tb_Arrange,
                                                                         Me.tb_Help,
                                                                         Me.tb_Database,
                                                                         Me.tb_Developer,
                                                                         Me.tb_Optimization,
                                                                         Me.tb_File,
                                                                         Me.tb_Analysis,
                                                                         Me.tb_Edit,
                                                                         Me.tb_View,
                                                                         Me.ts_GraphList,
                                                                         Me.mnuCustomizeLink,
                                                                         Me.tb_,
                                                                         Me.cmIcon,
                                                                         Me.tb_Analysis_AnalysisType,
                                                                         Me.tb_Analysis_GoalSeekControl,
                                                                         Me.tb_Analysis_Slurry,
                                                                         Me.tb_GE_GlobalJunctionEditGEM,
                                                                         Me.tb_Arrange_PrimaryWindows,
                                                                         Me.tb_Arrange_Align,
                                                                         Me.tb_Arrange_Nudge,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_ADDREMOVE,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES,
                                                                         Me.ts_sm_User_Guides,
                                                                         Me.tb_Help_UserGuides_Standard,
                                                                         Me.tb_Help_UserGuides_Modules,
                                                                         Me.tb_Help_UserGuides_SlurryModules,
                                                                         Me.tb_Database_KBase,
                                                                         Me.ts_sm_View_Show,
                                                                         Me.tb_View_Zoom,
                                                                         Me.tb_View_ShowData,
                                                                         Me.tb_View_Bookmark,
                                                                         Me.tb_GE_GlobalPipeEdit,
                                                                         Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT,
                                                                         Me.TB_EDIT_GLOBALJCTAREA_CHANGE,
                                                                         Me.TB_EDIT_GLOBALJCTFLOW_KNOWN,
                                                                         Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN,
                                                                         Me.TB_EDIT_GLOBALJCTELBOW,
                                                                         Me.TB_EDIT_GLOBALJCTBRANCH,
                                                                         Me.TB_EDIT_GLOBALJCTCHECK_VALVE,
                                                                         Me.TB_EDIT_GLOBALJCTCONTROL_VALVE,
                                                                         Me.TB_EDIT_GLOBALJCTDEAD_END,
                                                                         Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR,
                                                                         Me.TB_EDIT_GLOBALJCTGENCOMP,
                                                                         Me.TB_EDIT_GLOBALJCTHEAT_EXCH,
                                                                         Me.TB_EDIT_GLOBALJCTJET_PUMP,
                                                                         Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR,
                                                                         Me.TB_EDIT_GLOBALJCTORIFICE,
                                                                         Me.TB_EDIT_GLOBALJCTPUMP,
                                                                         Me.TB_EDIT_GLOBALJCTRELIEF_VALVE,
                                                                         Me.TB_EDIT_GLOBALJCTRESERVOIR,
                                                                         Me.TB_EDIT_GLOBALJCTSCREEN_LOSS,
                                                                         Me.TB_EDIT_GLOBALJCTSEPARATOR,
                                                                         Me.TB_EDIT_GLOBALJCTSPRAY,
                                                                         Me.TB_EDIT_GLOBALJCTSURGE_TANK,
                                                                         Me.TB_EDIT_GLOBALJCTTEE_AND_WYE,
                                                                         Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE,
                                                                         Me.TB_EDIT_GLOBALJCTAIR_VALVE,
                                                                         Me.TB_EDIT_GLOBALJCTVALVE,
                                                                         Me.TB_EDIT_GLOBALJCTVENTURI,
                                                                         Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE,
                                                                         Me.TB_EDIT_GLOBALJCTWEIR,
                                                                         Me.TB_EDIT_GLOBALJCTCOMMON,
                                                                         Me.tb_Edit_SFP_PipesOnly,
                                                                         Me.tb_Edit_SFP_JunctionsOnly,
                                                                         Me.tb_Edit_SFP_AllObjectsExcluding,
                                                                         Me.tb_Edit_SFP_AllObjectsIncluding,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL,
                                                                         Me.tb_AlignLeft,
                                                                         Me.tb_AlignCenter,
                                                                         Me.tb_AlignRight,
                                                                         Me.tb_AlignTop,
                                                                         Me.tb_AlignMiddle,
                                                                         Me.tb_AlignBottom,
                                                                         Me.tb_P_SelectSpecial,
                                                                         Me.tb_P_ScenarioManager,
                                                                         Me.tb_P_AddRemoveSegment,
                                                                         Me.tb_P_Duplicate,
                                                                         Me.tb_P_Delete,
                                                                         Me.tb_Edit_Copy,
                                                                         Me.tb_Edit_SelectSpecial,
                                                                         Me.tb_Edit_Delete,
                                                                         Me.tb_Edit_Cut,
                                                                         Me.tb_Edit_SelectAll,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_left,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_Center,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_right,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_Top,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_Middle,
                                                                         Me.TB_ARRANGE_ALIGN_BOTH_Bottom,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle,
                                                                         Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Left,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Center,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Right,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Top,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Middle,
                                                                         Me.TB_ARRANGE_ALIGN_PIPES_Bottom,
                                                                         Me.tb_View_ZoomNormal,
                                                                         Me.tb_View_Zoom75,
                                                                         Me.tb_View_Zoom50,
                                                                         Me.tb_View_Zoom25,
                                                                         Me.tb_View_ZoomFit,
                                                                         Me.tb_Edit_clear,
                                                                         Me.tb_Edit_TransferResultsToInitial,
                                                                         Me.tb_Edit_CopyGraphics,
                                                                         Me.tb_Edit_CopyData,
                                                                         Me.tb_Edit_Duplicate,
                                                                         Me.tb_Edit_Paste,
                                                                         Me.tb_Edit_specialconditions,
                                                                         Me.tb_Edit_DuplicateSpecial,
                                                                         Me.tb_Edit_CreateAnnotation,
                                                                         Me.tb_Edit_SelectLastSelection,
                                                                         Me.tb_Edit_SelectLinkedPipes,
                                                                         Me.tb_Edit_GroupSelect,
                                                                         Me.tb_Edit_GroupCreate,
                                                                         Me.tb_Edit_GroupManager,
                                                                         Me.tb_Edit_GroupFluids,
                                                                         Me.tb_Edit_RenumberWizard,
                                                                         Me.tb_Edit_RenumberAutomatic,
                                                                         Me.tb_Edit_RenumberIncrement,
                                                                         Me.tb_Edit_GlobalPipeEdit,
                                                                         Me.CustomizeToolStripMenuItem,
                                                                         Me.tb_P_SelectAll,
                                                                         Me.tb_Window_Output,
                                                                         Me.tb_Window_GraphResults,
                                                                         Me.tb_Window_ModelData,
                                                                         Me.tb_ChangeWorkspaceP,
                                                                         Me.tb_Window_VisualReport,
                                                                         Me.tb_Window_Workspace,
                                                                         Me.tb_ChangeModelDataP,
                                                                         Me.tb_ChangeOutputP,
                                                                         Me.tb_ChangeGraphResultsP,
                                                                         Me.tb_ChangeVisualReportP,
                                                                         Me.tb_File_save,
                                                                         Me.tb_File_print,
                                                                         Me.tb_File_open,
                                                                         Me.tb_File_Export_PDF,
                                                                         Me.tb_File_PrintPreViewSpecial,
                                                                         Me.tb_File_new,
                                                                         Me.tb_File_printsetup,
                                                                         Me.tb_Options_language_UserSpecified,
                                                                         Me.tb_Options_ToolbarCustomize,
                                                                         Me.tb_Options_language_Chinese,
                                                                         Me.tb_Tools_Options,
                                                                         Me.tb_Options_ToolboxPreferences,
                                                                         Me.tb_View_Calculator,
                                                                         Me.tb_Options_CustomizeGraph,
                                                                         Me.tb_Help_About,
                                                                         Me.tb_Options_WorkspacePreferences,
                                                                         Me.tb_Options_ParameterandUnitPreferences,
                                                                         Me.tb_Options_ToolbarandTooltips,
                                                                         Me.tb_Options_language_Italian,
                                                                         Me.tb_Options_Modules,
                                                                         Me.tb_Options_language_German,
                                                                         Me.tb_Options_language_Portuguese,
                                                                         Me.tb_Options_language_English,
                                                                         Me.tb_Options_language_Spanish,
                                                                         Me.tb_Options_language_French,
                                                                         Me.tb_File_Excel_Import,
                                                                         Me.tb_TB_File_ExportSPPID,
                                                                         Me.tb_File_saveas,
                                                                         Me.tb_TB_File_ImportSPPID,
                                                                         Me.tb_File_Previous2,
                                                                         Me.tb_File_Previous1,
                                                                         Me.tb_File_ExportPicture,
                                                                         Me.tb_File_LoadBackgroundPicture,
                                                                         Me.tb_File_Previous3,
                                                                         Me.tb_File_Previous4,
                                                                         Me.tb_File_importGraphData,
                                                                         Me.tb_File_exit,
                                                                         Me.tb_File_ExportInput,
                                                                         Me.tb_File_savegraphas,
                                                                         Me.tb_File_saveoutputas,
                                                                         Me.tb_File_SaveInput,
                                                                         Me.tb_File_savegraphdataas,
                                                                         Me.tb_File_exportoutput,
                                                                         Me.tb_File_merge,
                                                                         Me.tb_File_startBatchRun,
                                                                         Me.tb_View_CostSummary,
                                                                         Me.tb_View_AnnotationManager,
                                                                         Me.tb_View_CostAppManager,
                                                                         Me.tb_MoveToGroup,
                                                                         Me.tb_Optimization_PipeParameters,
                                                                         Me.tb_Optimization_PumpParameters,
                                                                         Me.tb_Optimization_ControlValveParameters,
                                                                         Me.tb_Optimization_GeneralJunctionParameters,
                                                                         Me.tb_Optimization_Linking,
                                                                         Me.tb_Optimization_ColorLinks,
                                                                         Me.tb_Sizing_Summary,
                                                                         Me.TB_ARRANGE_NUDGE_UP,
                                                                         Me.tb_Database_AddComponent,
                                                                         Me.tb_Database_ComponentBrowse,
                                                                         Me.tb_Database_FluidEdit,
                                                                         Me.tb_Database_MaterialEdit,
                                                                         Me.tb_Database_InsulationEdit,
                                                                         Me.tb_Database_Fittings_Losses,
                                                                         Me.tb_Database_SolidsEdit,
                                                                         Me.tb_Database_CreatedCostDB,
                                                                         Me.tb_Database_EnergyCost,
                                                                         Me.tb_Database_KbaseBuild,
                                                                         Me.tb_Database_KbaseEdit,
                                                                         Me.tb_Database_KbaseRead,
                                                                         Me.tb_Database_KbaseValidate,
                                                                         Me.tb_Database_KbaseDelete,
                                                                         Me.tb_Database_SuggestPump,
                                                                         Me.tb_Database_DatabaseManager,
                                                                         Me.tb_Database_ReviewContent,
                                                                         Me.tb_Database_Reinitialize,
                                                                         Me.tb_View_ScenarioManager,
                                                                         Me.tb_View_LastScenario,
                                                                         Me.tb_View_GenerateDisconnectScenario,
                                                                         Me.tb_View_OutputControl,
                                                                         Me.tb_View_PrintFormatOutput,
                                                                         Me.tb_View_ModelDataControl,
                                                                         Me.tb_View_PrintFormatInput,
                                                                         Me.tb_View_SelectGraphData,
                                                                         Me.tb_View_VisualReportControl,
                                                                         Me.tb_Help_Contents,
                                                                         Me.ts_quickstartvideo,
                                                                         Me.tb_Help_OptAssistant,
                                                                         Me.tb_Help_Keyboard,
                                                                         Me.tb_Help_HowtoOrder,
                                                                         Me.tb_Help_ChangeDemoOption,
                                                                         Me.tb_Help_Examples_English,
                                                                         Me.tb_Help_Examples_SI,
                                                                         Me.tb_Help_WebHome,
                                                                         Me.tb_Help_WebSupport,
                                                                         Me.tb_Help_WebLatest_Release,
                                                                         Me.tb_Help_ContactInformation,
                                                                         Me.tb_Arrange_SortTables,
                                                                         Me.tb_Arrange_RotateIconRight,
                                                                         Me.tb_Arrange_RotateIconLeft,
                                                                         Me.tb_Arrange_RotateSelectionRight,
                                                                         Me.tb_Arrange_RotateSelectionLeft,
                                                                         Me.tb_Arrange_SnaptoGrid,
                                                                         Me.tb_Arrange_ShowGrid,
                                                                         Me.tb_Arrange_Orthogonal,
                                                                         Me.tb_Arrange_OrthogonalizeSelected,
                                                                         Me.tb_Arrange_FlipVertex,
                                                                         Me.tb_Arrange_ScaleFlipWorkspace,
                                                                         Me.tb_Arrange_SetLocationsToParent,
                                                                         Me.tb_Arrange_ResetLabels,
                                                                         Me.tb_Arrange_lock,
                                                                         Me.tb_Arrange_ReverseDirection,
                                                                         Me.tb_Analysis_Steady,
                                                                         Me.tb_Analysis_Transient,
                                                                         Me.tb_Analysis_GSC_Ignore,
                                                                         Me.tb_Analysis_GSC_USE,
                                                                         Me.tb_Analysis_Slurry_Settling,
                                                                         Me.tb_Analysis_Slurry_Disable,
                                                                         Me.tb_Analysis_SolutionControl,
                                                                         Me.tb_Analysis_SystemProperties,
                                                                         Me.tb_Analysis_CostSettings,
                                                                         Me.tb_View_GSCManager,
                                                                         Me.tb_Analysis_TransientControl,
                                                                         Me.tb_Analysis_OptimizationControl,
                                                                         Me.tb_Analysis_RunModel,
                                                                         Me.TB_ARRANGE_NUDGE_LEFT,
                                                                         Me.tb_View_Last,
                                                                         Me.tb_View_ShowObjectStatus,
                                                                         Me.tb_View_ListUndefined,
                                                                         Me.tb_View_ExtendedModelCheck,
                                                                         Me.tb_Options_Highlight,
                                                                         Me.TB_VIEW_BOOKMARK_SET,
                                                                         Me.TB_VIEW_BOOKMARK_DELETE,
                                                                         Me.TB_VIEW_BOOKMARK_DELETEALL,
                                                                         Me.TB_VIEW_BOOKMARK_NEXT,
                                                                         Me.TB_VIEW_BOOKMARK_PREVIOUS,
                                                                         Me.tb_View_Find,
                                                                         Me.TB_ARRANGE_NUDGE_RIGHT,
                                                                         Me.TB_ARRANGE_NUDGE_DOWN,
                                                                         Me.TB_DEVELOPER_PRINTINDEXES,
                                                                         Me.TB_DEVELOPER_PRINTLEGS,
                                                                         Me.TB_DEVELOPER_PRINTLEGTYPES,
                                                                         Me.TB_DEVELOPER_EXEMODE,
                                                                         Me.TB_DEVELOPER_SOLVERERRORTRAPPING,
                                                                         Me.TB_DEVELOPER_OPT_DOTPRINT,
                                                                         Me.TB_DEVELOPER_OPT_OPENDOTFILE,
                                                                         Me.TB_DEVELOPER_OPT_DEBUGLINKBASIS,
                                                                         Me.TB_DEVELOPER_OPT_DEBUGALL,
                                                                         Me.TB_DEVELOPER_HIDEDEVELOPERMENU,
                                                                         Me.TB_DEVELOPER_LOAD_DEFAULT_TOOLBAR,
                                                                         Me.TB_DEVELOPER_ENABLE_ALL_TB,
                                                                         Me.TB_DEVELOPER_CHANGETEETOBRANCH,
                                                                         Me.TB_DEVELOPER_CHANGEALLTEESTOBRANCHES,
                                                                         Me.TB_DEVELOPER_INCREMENT_PIPEJCT_NUMBERS,
                                                                         Me.TB_Edit_JoinSelectedPipes,
                                                                         Me.TB_DEVELOPER_CLEAR_ARCHIVE,
                                                                         Me.BreakToCodeToolStripMenuItem,
                                                                         Me.RemoveSegment,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_ADD,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_MANAGER,
                                                                         Me.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT,
                                                                         Me.tb_View_ZoomIn,
                                                                         Me.tb_View_ZoomOut,
                                                                         Me.tb_View_WorkspaceSize,
                                                                         Me.tb_View_DisplayPipesAndJunctions,
                                                                         Me.tb_View_ZoomCustom,
                                                                         Me.TB_VIEW_SHOWDATA_ALL,
                                                                         Me.TB_VIEW_SHOWDATA_PIPESANDJUNCTIONS,
                                                                         Me.TB_VIEW_SHOWDATA_PIPES,
                                                                         Me.TB_VIEW_SHOWDATA_JUNCTIONS,
                                                                         Me.TB_VIEW_SHOWDATA_GENERAL,
                                                                         Me.tb_View_FlowTotal,
                                                                         Me.tb_gr_GraphFromWorkspace,
                                                                         Me.tb_gr_GFWProfile,
                                                                         Me.tb_gr_GFWXTS,
                                                                         Me.tb_gr_GFWTransientPipe,
                                                                         Me.tb_gr_GFWTransientJunction,
                                                                         Me.tb_gr_FolderLoad,
                                                                         Me.tb_gr_FolderLoadMenu,
                                                                         Me.tb_File_ImportModel,
                                                                         Me.tb_File_ExportModel,
                                                                         Me.tb_Arrange_WorkspaceDrawMode,
                                                                         Me.tb_Arrange_2DOrOrtho,
                                                                         Me.tb_View_ColorDRs,
                                                                         Me.tb_P_Sizing_SelectCSG,
                                                                         Me.tb_Workspace_Paste,
                                                                         Me.tb_GR_SelectGraphData,
                                                                         Me.tb_gr_FormatQuick,
                                                                         Me.tb_gr_Create,
                                                                         Me.tb_gr_save,
                                                                         Me.tb_gr_Load,
                                                                         Me.tb_Gr_Rename,
                                                                         Me.tb_gr_delete,
                                                                         Me.tb_modelData,
                                                                         Me.tb_ModelDataPrint,
                                                                         Me.tb_ModelDataCopy,
                                                                         Me.tb_ExpandAllInput,
                                                                         Me.tbWrkspaceHints,
                                                                         Me.tb_Workspace_Undo,
                                                                         Me.tb_Workspace_Cut,
                                                                         Me.tb_Workspace_Copy,
                                                                         Me.tb_Workspace_Duplicate,
                                                                         Me.tb_Workspace_Delete,
                                                                         Me.tsbPoint,
                                                                         Me.tsbPan,
                                                                         Me.tb_Workspace_Find,
                                                                         Me.tb_Workspace_Reverse,
                                                                         Me.tb_Workspace_RotateIconsLeft,
                                                                         Me.tb_Workspace_RotateIconsRight,
                                                                         Me.tb_Workspace_lock,
                                                                         Me.tb_Workspace_SelectIcon,
                                                                         Me.tb_Workspace_LastView,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE,
                                                                         Me.SegmentTop,
                                                                         Me.SegmentBottom,
                                                                         Me.Segment2,
                                                                         Me.Segment4,
                                                                         Me.Segment3,
                                                                         Me.Segment5,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE,
                                                                         Me.TB_OPENSPEC,
                                                                         Me.tb_Workspace_spec_cond,
                                                                         Me.tb_Workspace_ListUndefinedObjects,
                                                                         Me.tb_Workspace_status,
                                                                         Me.tb_Common_Open,
                                                                         Me.tb_Common_Save,
                                                                         Me.tb_Common_Print,
                                                                         Me.TB_WindowReset,
                                                                         Me.TB_WindowVert2,
                                                                         Me.tb_WindowHorz2,
                                                                         Me.tb_windowTile4,
                                                                         Me.tb_Common_ScenarioManager,
                                                                         Me.tb_Common_LastScenario,
                                                                         Me.tb_Common_SystemProperties,
                                                                         Me.tb_Common_Run,
                                                                         Me.tb_VR_Control,
                                                                         Me.TB_VR_LEGEND,
                                                                         Me.tb_VR_Create_Annotation,
                                                                         Me.TB_VR_FONTS,
                                                                         Me.TB_VR_FONT_INC,
                                                                         Me.TB_VR_FONT_DEC,
                                                                         Me.tb_VR_Copy,
                                                                         Me.tb_OptimizationControlO,
                                                                         Me.tb_LinkSelectedPipesO,
                                                                         Me.tb_SelectLinkedPipesO,
                                                                         Me.tb_ColorLinkedPipesO,
                                                                         Me.tb_OptimizationSummaryO,
                                                                         Me.tb_OptimizationAssistantO,
                                                                         Me.tb_Output_OutputControl,
                                                                         Me.tb_Output_PrintFormatOutput,
                                                                         Me.tb_Output_SortOutput,
                                                                         Me.tb_Output_TransferResultsToInitial,
                                                                         Me.tb_Output_SuggestPump,
                                                                         Me.tb_Output_Copy,
                                                                         Me.tb_Output_GenerateOptimizedScenario,
                                                                         Me.tb_ExpandAllOutput,
                                                                         Me.tb_GR_FormatDetail,
                                                                         Me.tb_GR_HotSpot,
                                                                         Me.tb_gr_ShowData,
                                                                         Me.tb_GR_Legend,
                                                                         Me.tb_GR_Copy,
                                                                         Me.tb_GR_CopyData,
                                                                         Me.tb_Gr_Label,
                                                                         Me.tb_Gr_ShowJctOverlay,
                                                                         Me.tb_P_CustomIcon,
                                                                         Me.tb_Edit_CustomIcon,
                                                                         Me.tb_tabH,
                                                                         Me.tbTabV,
                                                                         Me.tb_tabReset,
                                                                         Me.tb_NudgeDownNudge,
                                                                         Me.tb_NudgeLeftNudge,
                                                                         Me.tb_NudgeUpNudge,
                                                                         Me.tb_NudgeRightNudge,
                                                                         Me.TB_SHOWHEADER_OP,
                                                                         Me.TB_ZOOMHEADER_WS,
                                                                         Me.TB_ZOOM100,
                                                                         Me.tb_Workspace_ZoomIn,
                                                                         Me.tb_Workspace_ZoomOut,
                                                                         Me.TB_File_ExportForceFileCaesar,
                                                                         Me.TB_File_ExportForceFileTriflex,
                                                                         Me.tb_GR_GraphFormatting,
                                                                         Me.tb_tool_ShowELicenseStatus,
                                                                         Me.tb_tool_KeepNetworkLicenseCheckedOut,
                                                                         Me.tb_WindowHorz3,
                                                                         Me.tb_gr_hid,
                                                                         Me.tb_tools_Integration_Query,
                                                                         Me.tb_Help_UserGuides_Quick_Start_English,
                                                                         Me.tb_Help_UserGuides_Quick_Start_SI,
                                                                         Me.tb_Help_QuickStartVideoEnglish,
                                                                         Me.tb_Help_QuickStartVideoSI,
                                                                         Me.tb_Help_Waterhammer_Assistant,
                                                                         Me.tb_Help_VideoTutorial,
                                                                         Me.tb_Help_TechnicalSeminars,
                                                                         Me.tb_Help_FlowExpertPackage,
                                                                         Me.tb_Help_Bug,
                                                                         Me.tb_help_webSubscriptions,
                                                                         Me.tb_Analysis_Cost_DontCalc,
                                                                         Me.tb_Analysis_Cost_PumpEnergy,
                                                                         Me.tb_Analysis_Cost_Calculate,
                                                                         Me.tb_Analysis_Section,
                                                                         Me.ts_View_Select,
                                                                         Me.tb_View_ShowMap,
                                                                         Me.ts_View_Pan,
                                                                         Me.tb_IconRotations,
                                                                         Me.tb_IconRotationsOld,
                                                                         Me.IMGToolBox10,
                                                                         Me.IMGToolBox11,
                                                                         Me.IMGToolBox09,
                                                                         Me.IMGToolBox14,
                                                                         Me.IMGToolBox12,
                                                                         Me.IMGToolBox08,
                                                                         Me.IMGToolBox13,
                                                                         Me.IMGToolBox02,
                                                                         Me.IMGToolBox07,
                                                                         Me.IMGToolBox03,
                                                                         Me.IMGToolBox01,
                                                                         Me.IMGToolBox06,
                                                                         Me.IMGToolBox04,
                                                                         Me.IMGToolBox15,
                                                                         Me.IMGToolBox05,
                                                                         Me.IMGToolBox26,
                                                                         Me.IMGToolBox16,
                                                                         Me.IMGToolBox27,
                                                                         Me.IMGToolBox25,
                                                                         Me.IMGToolBox30,
                                                                         Me.IMGToolBox28,
                                                                         Me.IMGToolBox24,
                                                                         Me.IMGToolBox29,
                                                                         Me.IMGToolBox18,
                                                                         Me.IMGToolBox23,
                                                                         Me.IMGToolBox19,
                                                                         Me.IMGToolBox17,
                                                                         Me.IMGToolBox22,
                                                                         Me.IMGToolBox20,
                                                                         Me.toolboxAnnotation,
                                                                         Me.IMGToolBox21,
                                                                         Me.ToolBoxZoom,
                                                                         Me.ToolboxSelection,
                                                                         Me.TB_ZOOMHEADER_VR,
                                                                         Me.tb_VR_ZoomIn,
                                                                         Me.ToolBoxPipe,
                                                                         Me.TB_ZOOM100alt,
                                                                         Me.AlternateIconsToolStripMenuItem,
                                                                         Me.tb_gr_NewGroup,
                                                                         Me.mnuAddRemoveButtons,
                                                                         Me.tb_gr_AddNewGroup,
                                                                         Me.tb_gr_LoadInNewTab,
                                                                         Me.tb_Common_OutputControl,
                                                                         Me.Remove2,
                                                                         Me.Remove3,
                                                                         Me.Remove4,
                                                                         Me.Remove5,
                                                                         Me.TB_ARRANGE_SEGMENTPIPE_REMOVE,
                                                                         Me.mnuToolbarsOnTabs,
                                                                         Me.tb_InputExpandTabs,
                                                                         Me.mnuStyles,
                                                                         Me.tb_bug,
                                                                         Me.SegmentTopRight,
                                                                         Me.SegmentTopLeft,
                                                                         Me.TB_WindowVert3,
                                                                         Me.ToggleDockScenarioTab,
                                                                         Me.tb_Help_UserGuides_Standard_English,
                                                                         Me.tb_Help_UserGuides_Standard_SI,
                                                                         Me.tb_Help_UserGuides_Modules_English,
                                                                         Me.tb_Help_UserGuides_Modules_SI,
                                                                         Me.tb_Help_UserGuides_SlurryModules_English,
                                                                         Me.tb_Help_UserGuides_SlurryModules_SI,
                                                                         Me.tb_Analysis_ExtendedOpt,
                                                                         Me.TestCommand,
                                                                         Me.tb_Analysis_AutoSize_SinglePipeline,
                                                                         Me.tb_Analysis_AutoSize_Network,
                                                                         Me.tb_Analysis_AutoSize_NotUsed,
                                                                         Me.tb_Tools_DesignAlerts,
                                                                         Me.tb_File_Import_GIS,
                                                                         Me.tb_gr_LoadSetsSame,
                                                                         Me.tb_gr_LoadAllInSameGraph,
                                                                         Me.tb_gr_GroupSaveLayout,
                                                                         Me.tb_gr_LoadGroupLayout,
                                                                         Me.C1Command1,
                                                                         Me.tb_gr_GroupLoadLayout,
                                                                         Me.tb_Analysis_NFPAConfig_Hide,
                                                                         Me.tb_Analysis_NFPAConfig_Quick,
                                                                         Me.tb_Analysis_NFPAConfig_Exhaustive,
                                                                         Me.tb_Tools_NFPAOptions,
                                                                         Me.tb_gr_GraphSetCopy,
                                                                         Me.tb_gr_GraphMoveUp,
                                                                         Me.tb_gr_GraphMoveDown,
                                                                         Me.tb_gr_PrintAll,
                                                                         Me.tb_File_PrintNFPA,
                                                                         Me.tb_Analysis_NFPAConfig_Disabled,
                                                                         Me.TB_EDIT_GLOBALJCTTURBINE,
                                                                         Me.tb_Gr_LoadSetsInNewTabs,
                                                                         Me.tb_gr_GraphDeleteItems,
                                                                         Me.tb_gr_KeepLayout,
                                                                         Me.tb_gr_ResetLayout,
                                                                         Me.tb_gr_FolderCloseItems,
                                                                         Me.tb_Arrange_Isometric,
                                                                         Me.tb_Analysis_PFA_Ignore,
                                                                         Me.tb_Analysis_PFA_Use,
                                                                         Me.tb_tools_ExcelExportManager,
                                                                         Me.tb_ExcelForm,
                                                                         Me.tb_Analysis_PulsationSetup,
                                                                         Me.tb_Help_RENVEVIABlog,
                                                                         Me.tb_Optimization_OpenSizePanel,
                                                                         Me.tb_tools_BandC,
                                                                         Me.tb_gr_MultiScenario,
                                                                         Me.tb_File_Import_EPANet,
                                                                         Me.tb_File_Import_PCF,
                                                                         Me.tb_file_import_CNF,
                                                                         Me.tb_File_ExportForceFileRohr2,
                                                                         Me.tb_File_ExportOutputToExcel,
                                                                         Me.tb_File_ExportEPANet,
                                                                         Me.tb_File_ExportExcelNow,
                                                                         Me.C1Command2,
                                                                         Me.tb_Arrange_2D,
                                                                         Me.tb_tools_MultiConditionEvents,
                                                                         Me.tb_Sizing_CreateCSG,
                                                                         Me.tb_Window_Sizing,
                                                                         Me.tb_Tools_SizingLockCurrent,
                                                                         Me.tb_Sizing_LockAllSizing,
                                                                         Me.tb_Tools_UnlockSizing,
                                                                         Me.tb_Tools_UndoSizing,
                                                                         Me.tb_Tools_ShowSizingStatus,
                                                                         Me.tb_Tools_ShowSizingSummary,
                                                                         Me.C1Command3,
                                                                         Me.ts_UserGuides_ANSQuickStart_English,
                                                                         Me.ts_UserGuides_ANSQuickStart_Metric,
                                                                         Me.tb_Help_ANSInfo,
                                                                         Me.IconSpecial,
                                                                         Me.IconDefault,
                                                                         Me.Search,
                                                                         Me.tb_Workspace_Redo,
                                                                         Me.tb_Workspace_Magnifier,
                                                                         Me.tb_Workspace_Magnifier_ZoomSize,
                                                                         Me.tb_Workspace_Magnifier_EyeSize,
                                                                         Me.tb_Workspace_Magnifier_EyeSizeSmall,
                                                                         Me.tb_Workspace_Magnifier_EyeSizeMedium,
                                                                         Me.tb_Workspace_Magnifier_EyeSizeLarge,
                                                                         Me.tb_Workspace_Magnifier_ZoomSize50,
                                                                         Me.tb_Workspace_Magnifier_ZoomSize100,
                                                                         Me.tb_Workspace_Magnifier_ZoomSize200,
                                                                         Me.BTN_SplitPipeIntermediateElev,
                                                                         Me.tb_developer_Skyfall,
                                                                         Me.ts_sm_Edit_SelectShortestPath,
                                                                         Me.tb_NoteTest,
                                                                         Me.tb_graphAll,
                                                                         Me.tb_P_AutoRotateIcon,
                                                                         Me.tb_P_NoSnap,
                                                                         Me.tb_Dev_GenerateLangXMLs,
                                                                         Me.tb_options_language_SpanishIberian,
                                                                         Me.tb_P_CompareScenarios,
                                                                         Me.tb_CompareScen_Parent,
                                                                         Me.tb_CompareScen_Ancestors,
                                                                         Me.tb_CompareScen_Siblings,
                                                                         Me.tb_CompareScen_Custom,
                                                                         Me.tb_Tools_CompareScenarios,
                                                                         Me.tb_Tools_OpenScenarioCompare,
                                                                         Me.tb_Tools_MeVsParent,
                                                                         Me.tb_Tools_MyAncestors,
                                                                         Me.tb_Tools_SiblingsMenu,
                                                                         Me.MNU_Developer_DiagnosticWindow,
                                                                         Me.tb_Tools_ModelDiagnostics,
                                                                         Me.tb_Help_Online,
                                                                         Me.ts_sm_Edit_SelectShortestPath_AtoB,
                                                                         Me.ts_sm_Edit_SelectShortestPath_BtoA,
                                                                         Me.tb_P_CreateForceSet,
                                                                         Me.tb_Analysis_AnalysisSetup,
                                                                         Me.tsbPointVR,
                                                                         Me.tsbPanVR,
                                                                         Me.tsbMagnifierVR,
                                                                         Me.TB_File_ExportForceFileAutoPIPE,
                                                                         Me.tb_fluidPropViewer,
                                                                         Me.tb_propView_SC,
                                                                         Me.tb_propViewer_CP,
                                                                         Me.tb_AnalysisInput_AnalysisSetup,
                                                                         Me.tb_AnalysisInput_Traditional,
                                                                         Me.tb_Database_LibraryManager,
                                                                         Me.tb_Analysis_MOCSteady,
                                                                         Me.tb_Common_SimMode,
                                                                         Me.tb_Common_SolCtrl,
                                                                         Me.tb_Common_MOCSteady,
                                                                         Me.tb_Common_EnvironmentalProps,
                                                                         Me.tb_Common_Pulsation,
                                                                         Me.tb_Common_Sectioning,
                                                                         Me.tb_Common_MOCTransient,
                                                                         Me.tb_Common_Forces,
                                                                         Me.tb_Common_AdvancedTransient,
                                                                         Me.mCustomUnits,
                                                                         Me.mCustomUnits_Enabled,
                                                                         Me.mCustomUnits_Disabled,
                                                                         Me.mOfflineHelpToggle,
                                                                         Me.ts_Edit_SameAsParent,
                                                                         Me.ts_Edit_SameAsParent_All,
                                                                         Me.ts_Edit_SameAsParent_Pipe,
                                                                         Me.ts_Edit_SameAsParent_Jct,
                                                                         Me.BarButtonItem1,
                                                                         Me.tb_quickstartvideo_NoSubMenu,
                                                                         Me.mCustomUnits_xUnitx,
                                                                         Me.BarButtonItem2,
                                                                         Me.tb_DeveloperAPI,
                                                                         Me.tb_Tools_DetailedTeeCheck,
                                                                         Me.MNU_Developer_ParametricStudy,
                                                                         Me.tb_Workspace_ToggleTimeSlider,
                                                                         Me.tb_File_openPreview,
                                                                         Me.BarButtonItem3,
                                                                         Me.tb_Analysis_ContinueFromCheckpoint,
                                                                         Me.BarButtonItem4,
                                                                         Me.tb_Ws_FontIncrease,
                                                                         Me.tb_Ws_FontDecrease,
                                                                         Me.tb_Tools_TooltipEditor,
                                                                         Me.BarButtonItem6,
                                                                         Me.tb_WhatsNew,
                                                                         Me.tb_ShowAllObjs,
                                                                         Me.BarButtonItem7,
                                                                         Me.BarButtonItem8,
                                                                         Me.BarButtonItem9,
                                                                         Me.APITest,
                                                                         Me.tb_File_LoadBackground,
                                                                         Me.tb_File_LoadBackgroundPictureSettings,
                                                                         Me.tb_Arrange_SnaptoGridMenu,
                                                                         Me.tb_Arrange_SnaptoGridIsoLines,
                                                                         Me.tb_Arrange_SnaptoGridIsoPoints,
                                                                         Me.tb_Arrange_SnaptoGridIsoFree,
                                                                         Me.TB_Button_SpecialConditions,
                                                                         Me.TS_SM_SpecialConditions,
                                                                         Me.tb_edit_MorphCtrlVlv,
                                                                         Me.tb_edit_MorphCtrlVlvToOrifice,
                                                                         Me.tb_edit_MorphCtrlVlvToValve,
                                                                         Me.tb_File_password,
                                                                         Me.tb_File_addPassword,
                                                                         Me.tb_File_removePassword,
                                                                         Me.tb_File_changePassword,
                                                                         Me.tb_File_passwordReadOnlySettings,
                                                                         Me.tb_Help_OpenLogs,
                                                                         Me.TGL_SimpleLayersView,
                                                                         Me.tb_EnableLayers,
                                                                         Me.txt_LayersON,
                                                                         Me.tb_File_SaveListPipesAndJcts,
                                                                         Me.TB_ParaComboEditItem,
                                                                         Me.TB_ParaOpenSettings,
                                                                         Me.TB_ParaOpenViewer,
                                                                         Me.tb_Tools_DesignNotebook,
                                                                         Me.tb_edit_MorphGlobal})
        Me.BarManager1.MainMenu = Me.ts_Main
        Me.BarManager1.MaxItemId = 310
        Me.BarManager1.MostRecentItemsPercent = 100
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSearchControl1,
                                                                                                        Me.TB_ParaRepoItemComboBox})
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'ts_Main
        '
        Me.ts_Main.BarName = "ts_Main"
        Me.ts_Main.DockCol = 0
        Me.ts_Main.DockRow = 0
        Me.ts_Main.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.ts_Main.FloatLocation = New System.Drawing.Point(334, 174)
        Me.ts_Main.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_File),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_View),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Analysis),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Configure),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Optimization),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Database),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Window),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Help),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Developer)})
        Me.ts_Main.OptionsBar.DrawDragBorder = False
        Me.ts_Main.OptionsBar.MultiLine = True
        Me.ts_Main.OptionsBar.UseWholeRow = True
        Me.ts_Main.Text = "ts_Main"
        '
        'ts_File
        '
        Me.ts_File.Caption = "&File"
        Me.ts_File.Delimiter = False
        Me.ts_File.Id = 20
        Me.ts_File.Image = Nothing
        Me.ts_File.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_new),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_open),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_openPreview),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_save, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_saveas),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_savegraphas),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_savegraphdataas),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_importGraphData),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Excel_Import, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportToExcel),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportInput),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_exportoutput),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_ExportForce),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_merge, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_print, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_PrintNFPA),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_startBatchRun, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.tb_File_SaveListPipesAndJcts, "Save List of Pipe && Junction Names and Numbers...", True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportPicture, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_LoadBackground, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ImportModel, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportModel),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Smart_Plant),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_password, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Previous1, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Previous2),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Previous3),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Previous4),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_exit, True)})
        Me.ts_File.Name = "ts_File"
        Me.ts_File.Text = "&File"
        Me.ts_File.UserData = Nothing
        '
        'tb_File_new
        '
        Me.tb_File_new.Caption = "&New"
        Me.tb_File_new.Delimiter = False
        Me.tb_File_new.Id = 2
        Me.tb_File_new.Image = My.Resources.Resources.aft16_Document_New
        Me.tb_File_new.ImageOptions.Image = CType(My.Resources.Resources.aft16_Document_New, System.Drawing.Image)
        Me.tb_File_new.Name = "tb_File_new"
        Me.tb_File_new.Text = "&New"
        Me.tb_File_new.UserData = Nothing
        '
        'tb_File_open
        '
        Me.tb_File_open.Caption = "&Open..."
        Me.tb_File_open.Delimiter = False
        Me.tb_File_open.Id = 2
        Me.tb_File_open.Image = Nothing
        Me.tb_File_open.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O))
        Me.tb_File_open.Name = "tb_File_open"
        Me.tb_File_open.Text = "&Open..."
        Me.tb_File_open.UserData = Nothing
        '
        'tb_File_openPreview
        '
        Me.tb_File_openPreview.Caption = "Open Preview..."
        Me.tb_File_openPreview.Delimiter = False
        Me.tb_File_openPreview.Id = 254
        Me.tb_File_openPreview.Image = Nothing
        Me.tb_File_openPreview.Name = "tb_File_openPreview"
        Me.tb_File_openPreview.Text = "Open Preview..."
        Me.tb_File_openPreview.UserData = Nothing
        '
        'tb_File_save
        '
        Me.tb_File_save.Caption = "&Save"
        Me.tb_File_save.Delimiter = False
        Me.tb_File_save.Id = 2
        Me.tb_File_save.Image = My.Resources.Resources.aft16_Save_Tick
        Me.tb_File_save.ImageOptions.Image = CType(My.Resources.Resources.aft16_Save_Tick, System.Drawing.Image)
        Me.tb_File_save.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
        Me.tb_File_save.Name = "tb_File_save"
        Me.tb_File_save.Text = "&Save"
        Me.tb_File_save.UserData = Nothing
        '
        'tb_File_saveas
        '
        Me.tb_File_saveas.Caption = "Save &As..."
        Me.tb_File_saveas.Delimiter = False
        Me.tb_File_saveas.Id = 2
        Me.tb_File_saveas.Image = My.Resources.Resources.aft16_Save_As
        Me.tb_File_saveas.ImageOptions.Image = CType(My.Resources.Resources.aft16_Save_As, System.Drawing.Image)
        Me.tb_File_saveas.Name = "tb_File_saveas"
        Me.tb_File_saveas.Text = "Save &As..."
        Me.tb_File_saveas.UserData = Nothing
        '
        'tb_File_savegraphas
        '
        Me.tb_File_savegraphas.Caption = "Sa&ve Graph As..."
        Me.tb_File_savegraphas.Delimiter = False
        Me.tb_File_savegraphas.Id = 2
        Me.tb_File_savegraphas.Image = Nothing
        Me.tb_File_savegraphas.Name = "tb_File_savegraphas"
        Me.tb_File_savegraphas.Text = "Sa&ve Graph As..."
        Me.tb_File_savegraphas.UserData = Nothing
        '
        'tb_File_savegraphdataas
        '
        Me.tb_File_savegraphdataas.Caption = "Save &Graph Data As..."
        Me.tb_File_savegraphdataas.Delimiter = False
        Me.tb_File_savegraphdataas.Id = 2
        Me.tb_File_savegraphdataas.Image = Nothing
        Me.tb_File_savegraphdataas.Name = "tb_File_savegraphdataas"
        Me.tb_File_savegraphdataas.Text = "Save &Graph Data As..."
        Me.tb_File_savegraphdataas.UserData = Nothing
        '
        'tb_File_importGraphData
        '
        Me.tb_File_importGraphData.Caption = "&Import Graph Data..."
        Me.tb_File_importGraphData.Delimiter = False
        Me.tb_File_importGraphData.Id = 2
        Me.tb_File_importGraphData.Image = Nothing
        Me.tb_File_importGraphData.Name = "tb_File_importGraphData"
        Me.tb_File_importGraphData.Text = "&Import Graph Data..."
        Me.tb_File_importGraphData.UserData = Nothing
        '
        'tb_File_Excel_Import
        '
        Me.tb_File_Excel_Import.Caption = "Import Excel C&hange Data..."
        Me.tb_File_Excel_Import.Delimiter = False
        Me.tb_File_Excel_Import.Id = 2
        Me.tb_File_Excel_Import.Image = My.Resources.Resources.aft16_Import_Excel
        Me.tb_File_Excel_Import.ImageOptions.Image = CType(My.Resources.Resources.aft16_Import_Excel, System.Drawing.Image)
        Me.tb_File_Excel_Import.Name = "tb_File_Excel_Import"
        Me.tb_File_Excel_Import.Text = "Import Excel C&hange Data..."
        Me.tb_File_Excel_Import.UserData = Nothing
        '
        'tb_File_ExportToExcel
        '
        Me.tb_File_ExportToExcel.Caption = "Excel Export Manager"
        Me.tb_File_ExportToExcel.Delimiter = False
        Me.tb_File_ExportToExcel.Id = 21
        Me.tb_File_ExportToExcel.Image = My.Resources.Resources.aft16_Export_Excel
        Me.tb_File_ExportToExcel.ImageOptions.Image = CType(My.Resources.Resources.aft16_Export_Excel, System.Drawing.Image)
        Me.tb_File_ExportToExcel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_tools_ExcelExportManager),
                                                                                                      New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportExcelNow)})
        Me.tb_File_ExportToExcel.Name = "tb_File_ExportToExcel"
        Me.tb_File_ExportToExcel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tb_File_ExportToExcel.Text = "Excel Export Manager"
        Me.tb_File_ExportToExcel.UserData = Nothing
        '
        'tb_tools_ExcelExportManager
        '
        Me.tb_tools_ExcelExportManager.Caption = "Open..."
        Me.tb_tools_ExcelExportManager.Delimiter = False
        Me.tb_tools_ExcelExportManager.Id = 224
        Me.tb_tools_ExcelExportManager.Image = Nothing
        Me.tb_tools_ExcelExportManager.Name = "tb_tools_ExcelExportManager"
        Me.tb_tools_ExcelExportManager.Text = "Open..."
        Me.tb_tools_ExcelExportManager.UserData = Nothing
        '
        'tb_File_ExportExcelNow
        '
        Me.tb_File_ExportExcelNow.Caption = "Export Now"
        Me.tb_File_ExportExcelNow.Delimiter = False
        Me.tb_File_ExportExcelNow.Id = 238
        Me.tb_File_ExportExcelNow.Image = Nothing
        Me.tb_File_ExportExcelNow.Name = "tb_File_ExportExcelNow"
        Me.tb_File_ExportExcelNow.Text = "Export Now"
        Me.tb_File_ExportExcelNow.UserData = Nothing
        '
        'tb_File_ExportInput
        '
        Me.tb_File_ExportInput.Caption = "&Export Model Data..."
        Me.tb_File_ExportInput.Delimiter = False
        Me.tb_File_ExportInput.Id = 2
        Me.tb_File_ExportInput.Image = Nothing
        Me.tb_File_ExportInput.Name = "tb_File_ExportInput"
        Me.tb_File_ExportInput.Text = "&Export Model Data..."
        Me.tb_File_ExportInput.UserData = Nothing
        '
        'tb_File_exportoutput
        '
        Me.tb_File_exportoutput.Caption = "&Export Output..."
        Me.tb_File_exportoutput.Delimiter = False
        Me.tb_File_exportoutput.Id = 2
        Me.tb_File_exportoutput.Image = Nothing
        Me.tb_File_exportoutput.Name = "tb_File_exportoutput"
        Me.tb_File_exportoutput.Text = "&Export Output..."
        Me.tb_File_exportoutput.UserData = Nothing
        '
        'ts_sm_ExportForce
        '
        Me.ts_sm_ExportForce.Caption = "Expor&t Force File"
        Me.ts_sm_ExportForce.Delimiter = False
        Me.ts_sm_ExportForce.Id = 22
        Me.ts_sm_ExportForce.Image = Nothing
        Me.ts_sm_ExportForce.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_File_ExportForceFileCaesar),
                                                                                                  New DevExpress.XtraBars.LinkPersistInfo(Me.TB_File_ExportForceFileTriflex),
                                                                                                  New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportForceFileRohr2),
                                                                                                  New DevExpress.XtraBars.LinkPersistInfo(Me.TB_File_ExportForceFileAutoPIPE)})
        Me.ts_sm_ExportForce.Name = "ts_sm_ExportForce"
        Me.ts_sm_ExportForce.Text = "Expor&t Force File"
        Me.ts_sm_ExportForce.UserData = Nothing
        '
        'TB_File_ExportForceFileCaesar
        '
        Me.TB_File_ExportForceFileCaesar.Caption = "&CAESAR II® Force File..."
        Me.TB_File_ExportForceFileCaesar.Delimiter = False
        Me.TB_File_ExportForceFileCaesar.Id = 103
        Me.TB_File_ExportForceFileCaesar.Image = Nothing
        Me.TB_File_ExportForceFileCaesar.Name = "TB_File_ExportForceFileCaesar"
        Me.TB_File_ExportForceFileCaesar.Text = "&CAESAR II® Force File..."
        Me.TB_File_ExportForceFileCaesar.UserData = Nothing
        '
        'TB_File_ExportForceFileTriflex
        '
        Me.TB_File_ExportForceFileTriflex.Caption = "&TRIFLEX® Force File..."
        Me.TB_File_ExportForceFileTriflex.Delimiter = False
        Me.TB_File_ExportForceFileTriflex.Id = 104
        Me.TB_File_ExportForceFileTriflex.Image = Nothing
        Me.TB_File_ExportForceFileTriflex.Name = "TB_File_ExportForceFileTriflex"
        Me.TB_File_ExportForceFileTriflex.Text = "&TRIFLEX® Force File..."
        Me.TB_File_ExportForceFileTriflex.UserData = Nothing
        '
        'tb_File_ExportForceFileRohr2
        '
        Me.tb_File_ExportForceFileRohr2.Caption = "&ROHR2® Force File…"
        Me.tb_File_ExportForceFileRohr2.Delimiter = False
        Me.tb_File_ExportForceFileRohr2.Id = 235
        Me.tb_File_ExportForceFileRohr2.Image = Nothing
        Me.tb_File_ExportForceFileRohr2.Name = "tb_File_ExportForceFileRohr2"
        Me.tb_File_ExportForceFileRohr2.Text = "&ROHR2® Force File…"
        Me.tb_File_ExportForceFileRohr2.UserData = Nothing
        '
        'TB_File_ExportForceFileAutoPIPE
        '
        Me.TB_File_ExportForceFileAutoPIPE.Caption = "AutoPIPE® Force File..."
        Me.TB_File_ExportForceFileAutoPIPE.Delimiter = False
        Me.TB_File_ExportForceFileAutoPIPE.Id = 190
        Me.TB_File_ExportForceFileAutoPIPE.Image = Nothing
        Me.TB_File_ExportForceFileAutoPIPE.Name = "TB_File_ExportForceFileAutoPIPE"
        Me.TB_File_ExportForceFileAutoPIPE.Text = "AutoPIPE® Force File..."
        Me.TB_File_ExportForceFileAutoPIPE.UserData = Nothing
        '
        'tb_File_merge
        '
        Me.tb_File_merge.Caption = "&Merge..."
        Me.tb_File_merge.Delimiter = False
        Me.tb_File_merge.Id = 2
        Me.tb_File_merge.Image = Nothing
        Me.tb_File_merge.Name = "tb_File_merge"
        Me.tb_File_merge.Text = "&Merge..."
        Me.tb_File_merge.UserData = Nothing
        '
        'tb_File_print
        '
        Me.tb_File_print.Caption = "&Print Preview..."
        Me.tb_File_print.Delimiter = False
        Me.tb_File_print.Id = 2
        Me.tb_File_print.Image = My.Resources.Resources.aft16_Print
        Me.tb_File_print.ImageOptions.Image = CType(My.Resources.Resources.aft16_Print, System.Drawing.Image)
        Me.tb_File_print.Name = "tb_File_print"
        Me.tb_File_print.Text = "&Print Preview..."
        Me.tb_File_print.UserData = Nothing
        '
        'tb_File_PrintNFPA
        '
        Me.tb_File_PrintNFPA.Caption = "Print NFPA Report..."
        Me.tb_File_PrintNFPA.Delimiter = False
        Me.tb_File_PrintNFPA.Id = 213
        Me.tb_File_PrintNFPA.Image = Nothing
        Me.tb_File_PrintNFPA.Name = "tb_File_PrintNFPA"
        Me.tb_File_PrintNFPA.Text = "Print NFPA Report..."
        Me.tb_File_PrintNFPA.UserData = Nothing
        '
        'tb_File_startBatchRun
        '
        Me.tb_File_startBatchRun.Caption = "Start Ba&tch Run..."
        Me.tb_File_startBatchRun.Delimiter = False
        Me.tb_File_startBatchRun.Id = 2
        Me.tb_File_startBatchRun.Image = Nothing
        Me.tb_File_startBatchRun.Name = "tb_File_startBatchRun"
        Me.tb_File_startBatchRun.Text = "Start Ba&tch Run..."
        Me.tb_File_startBatchRun.UserData = Nothing
        '
        'tb_File_SaveListPipesAndJcts
        '
        Me.tb_File_SaveListPipesAndJcts.Caption = "Save List of Pipe && Junction Names and Numbers..."
        Me.tb_File_SaveListPipesAndJcts.Delimiter = False
        Me.tb_File_SaveListPipesAndJcts.Id = 303
        Me.tb_File_SaveListPipesAndJcts.Image = Nothing
        Me.tb_File_SaveListPipesAndJcts.Name = "tb_File_SaveListPipesAndJcts"
        Me.tb_File_SaveListPipesAndJcts.Text = "Save List of Pipe && Junction Names and Numbers..."
        Me.tb_File_SaveListPipesAndJcts.UserData = Nothing
        '
        'tb_File_ExportPicture
        '
        Me.tb_File_ExportPicture.Caption = "Export As Pi&cture..."
        Me.tb_File_ExportPicture.Delimiter = False
        Me.tb_File_ExportPicture.Id = 2
        Me.tb_File_ExportPicture.Image = Nothing
        Me.tb_File_ExportPicture.Name = "tb_File_ExportPicture"
        Me.tb_File_ExportPicture.Text = "Export As Pi&cture..."
        Me.tb_File_ExportPicture.UserData = Nothing
        '
        'tb_File_LoadBackground
        '
        Me.tb_File_LoadBackground.Caption = "Background Picture"
        Me.tb_File_LoadBackground.Delimiter = False
        Me.tb_File_LoadBackground.Id = 276
        Me.tb_File_LoadBackground.Image = Nothing
        Me.tb_File_LoadBackground.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_LoadBackgroundPicture),
                                                                                                       New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_LoadBackgroundPictureSettings)})
        Me.tb_File_LoadBackground.Name = "tb_File_LoadBackground"
        Me.tb_File_LoadBackground.Text = "Background Picture"
        Me.tb_File_LoadBackground.UserData = Nothing
        '
        'tb_File_LoadBackgroundPicture
        '
        Me.tb_File_LoadBackgroundPicture.Caption = "&Load Background Picture..."
        Me.tb_File_LoadBackgroundPicture.Delimiter = False
        Me.tb_File_LoadBackgroundPicture.Id = 2
        Me.tb_File_LoadBackgroundPicture.Image = Nothing
        Me.tb_File_LoadBackgroundPicture.Name = "tb_File_LoadBackgroundPicture"
        Me.tb_File_LoadBackgroundPicture.Text = "&Load Background Picture..."
        Me.tb_File_LoadBackgroundPicture.UserData = Nothing
        '
        'tb_File_LoadBackgroundPictureSettings
        '
        Me.tb_File_LoadBackgroundPictureSettings.Caption = "Background Picture Settings..."
        Me.tb_File_LoadBackgroundPictureSettings.Delimiter = False
        Me.tb_File_LoadBackgroundPictureSettings.Id = 277
        Me.tb_File_LoadBackgroundPictureSettings.Image = Nothing
        Me.tb_File_LoadBackgroundPictureSettings.Name = "tb_File_LoadBackgroundPictureSettings"
        Me.tb_File_LoadBackgroundPictureSettings.Text = "Background Picture Settings..."
        Me.tb_File_LoadBackgroundPictureSettings.UserData = Nothing
        '
        'tb_File_ImportModel
        '
        Me.tb_File_ImportModel.Caption = "Import Piping Layout From"
        Me.tb_File_ImportModel.Delimiter = False
        Me.tb_File_ImportModel.Id = 6
        Me.tb_File_ImportModel.Image = Nothing
        Me.tb_File_ImportModel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Import_PCF),
                                                                                                    New DevExpress.XtraBars.LinkPersistInfo(Me.tb_file_import_CNF),
                                                                                                    New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Import_GIS),
                                                                                                    New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_Import_EPANet)})
        Me.tb_File_ImportModel.Name = "tb_File_ImportModel"
        Me.tb_File_ImportModel.Text = "Import Piping Layout From"
        Me.tb_File_ImportModel.UserData = Nothing
        '
        'tb_File_Import_PCF
        '
        Me.tb_File_Import_PCF.Caption = "Piping Component File (.pcf)..."
        Me.tb_File_Import_PCF.Delimiter = False
        Me.tb_File_Import_PCF.Id = 233
        Me.tb_File_Import_PCF.Image = Nothing
        Me.tb_File_Import_PCF.Name = "tb_File_Import_PCF"
        Me.tb_File_Import_PCF.Text = "Piping Component File (.pcf)..."
        Me.tb_File_Import_PCF.UserData = Nothing
        '
        'tb_file_import_CNF
        '
        Me.tb_file_import_CNF.Caption = "CAESAR II Neutral File (.cii)..."
        Me.tb_file_import_CNF.Delimiter = False
        Me.tb_file_import_CNF.Id = 234
        Me.tb_file_import_CNF.Image = Nothing
        Me.tb_file_import_CNF.Name = "tb_file_import_CNF"
        Me.tb_file_import_CNF.Text = "CAESAR II Neutral File (.cii)..."
        Me.tb_file_import_CNF.UserData = Nothing
        '
        'tb_File_Import_GIS
        '
        Me.tb_File_Import_GIS.Caption = "GIS Shapefile (.shp)..."
        Me.tb_File_Import_GIS.Delimiter = False
        Me.tb_File_Import_GIS.Id = 198
        Me.tb_File_Import_GIS.Image = Nothing
        Me.tb_File_Import_GIS.Name = "tb_File_Import_GIS"
        Me.tb_File_Import_GIS.Text = "GIS Shapefile (.shp)..."
        Me.tb_File_Import_GIS.UserData = Nothing
        '
        'tb_File_Import_EPANet
        '
        Me.tb_File_Import_EPANet.Caption = "EPANET File (.inp)..."
        Me.tb_File_Import_EPANet.Delimiter = False
        Me.tb_File_Import_EPANet.Id = 232
        Me.tb_File_Import_EPANet.Image = Nothing
        Me.tb_File_Import_EPANet.Name = "tb_File_Import_EPANet"
        Me.tb_File_Import_EPANet.Text = "EPANET File (.inp)..."
        Me.tb_File_Import_EPANet.UserData = Nothing
        '
        'tb_File_ExportModel
        '
        Me.tb_File_ExportModel.Caption = "Export Piping Layout To"
        Me.tb_File_ExportModel.Delimiter = False
        Me.tb_File_ExportModel.Id = 7
        Me.tb_File_ExportModel.Image = Nothing
        Me.tb_File_ExportModel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_ExportEPANet)})
        Me.tb_File_ExportModel.Name = "tb_File_ExportModel"
        Me.tb_File_ExportModel.Text = "Export Piping Layout To"
        Me.tb_File_ExportModel.UserData = Nothing
        '
        'tb_File_ExportEPANet
        '
        Me.tb_File_ExportEPANet.Caption = "EPANET File (.inp)..."
        Me.tb_File_ExportEPANet.Delimiter = False
        Me.tb_File_ExportEPANet.Id = 237
        Me.tb_File_ExportEPANet.Image = Nothing
        Me.tb_File_ExportEPANet.Name = "tb_File_ExportEPANet"
        Me.tb_File_ExportEPANet.Text = "EPANET File (.inp)..."
        Me.tb_File_ExportEPANet.UserData = Nothing
        '
        'ts_sm_Smart_Plant
        '
        Me.ts_sm_Smart_Plant.Caption = "SmartPlant"
        Me.ts_sm_Smart_Plant.Delimiter = False
        Me.ts_sm_Smart_Plant.Id = 23
        Me.ts_sm_Smart_Plant.Image = Nothing
        Me.ts_sm_Smart_Plant.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_TB_File_ImportSPPID),
                                                                                                  New DevExpress.XtraBars.LinkPersistInfo(Me.tb_TB_File_ExportSPPID)})
        Me.ts_sm_Smart_Plant.Name = "ts_sm_Smart_Plant"
        Me.ts_sm_Smart_Plant.Text = "SmartPlant"
        Me.ts_sm_Smart_Plant.UserData = Nothing
        '
        'tb_TB_File_ImportSPPID
        '
        Me.tb_TB_File_ImportSPPID.Caption = "&Import SmartPlant..."
        Me.tb_TB_File_ImportSPPID.Delimiter = False
        Me.tb_TB_File_ImportSPPID.Id = 2
        Me.tb_TB_File_ImportSPPID.Image = Nothing
        Me.tb_TB_File_ImportSPPID.Name = "tb_TB_File_ImportSPPID"
        Me.tb_TB_File_ImportSPPID.Text = "&Import SmartPlant..."
        Me.tb_TB_File_ImportSPPID.UserData = Nothing
        '
        'tb_TB_File_ExportSPPID
        '
        Me.tb_TB_File_ExportSPPID.Caption = "&Export to SmartPlant..."
        Me.tb_TB_File_ExportSPPID.Delimiter = False
        Me.tb_TB_File_ExportSPPID.Id = 2
        Me.tb_TB_File_ExportSPPID.Image = Nothing
        Me.tb_TB_File_ExportSPPID.Name = "tb_TB_File_ExportSPPID"
        Me.tb_TB_File_ExportSPPID.Text = "&Export to SmartPlant..."
        Me.tb_TB_File_ExportSPPID.UserData = Nothing
        '
        'tb_File_password
        '
        Me.tb_File_password.Caption = "Password"
        Me.tb_File_password.Delimiter = False
        Me.tb_File_password.Id = 293
        Me.tb_File_password.Image = Nothing
        Me.tb_File_password.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_addPassword),
                                                                                                 New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_removePassword),
                                                                                                 New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_changePassword),
                                                                                                 New DevExpress.XtraBars.LinkPersistInfo(Me.tb_File_passwordReadOnlySettings)})
        Me.tb_File_password.Name = "tb_File_password"
        Me.tb_File_password.Text = "Password"
        Me.tb_File_password.UserData = Nothing
        '
        'tb_File_addPassword
        '
        Me.tb_File_addPassword.Caption = "Add Password..."
        Me.tb_File_addPassword.Delimiter = False
        Me.tb_File_addPassword.Id = 294
        Me.tb_File_addPassword.Image = Nothing
        Me.tb_File_addPassword.Name = "tb_File_addPassword"
        Me.tb_File_addPassword.Text = "Add Password..."
        Me.tb_File_addPassword.UserData = Nothing
        '
        'tb_File_removePassword
        '
        Me.tb_File_removePassword.Caption = "Remove Password..."
        Me.tb_File_removePassword.Delimiter = False
        Me.tb_File_removePassword.Id = 295
        Me.tb_File_removePassword.Image = Nothing
        Me.tb_File_removePassword.Name = "tb_File_removePassword"
        Me.tb_File_removePassword.Text = "Remove Password..."
        Me.tb_File_removePassword.UserData = Nothing
        '
        'tb_File_changePassword
        '
        Me.tb_File_changePassword.Caption = "Change Password..."
        Me.tb_File_changePassword.Delimiter = False
        Me.tb_File_changePassword.Id = 296
        Me.tb_File_changePassword.Image = Nothing
        Me.tb_File_changePassword.Name = "tb_File_changePassword"
        Me.tb_File_changePassword.Text = "Change Password..."
        Me.tb_File_changePassword.UserData = Nothing
        '
        'tb_File_passwordReadOnlySettings
        '
        Me.tb_File_passwordReadOnlySettings.Caption = "Read-Only Settings..."
        Me.tb_File_passwordReadOnlySettings.Delimiter = False
        Me.tb_File_passwordReadOnlySettings.Id = 297
        Me.tb_File_passwordReadOnlySettings.Image = Nothing
        Me.tb_File_passwordReadOnlySettings.Name = "tb_File_passwordReadOnlySettings"
        Me.tb_File_passwordReadOnlySettings.Text = "Read-Only Settings..."
        Me.tb_File_passwordReadOnlySettings.UserData = Nothing
        '
        'tb_File_Previous1
        '
        Me.tb_File_Previous1.Delimiter = False
        Me.tb_File_Previous1.Id = 2
        Me.tb_File_Previous1.Image = Nothing
        Me.tb_File_Previous1.Name = "tb_File_Previous1"
        Me.tb_File_Previous1.Text = ""
        Me.tb_File_Previous1.UserData = Nothing
        '
        'tb_File_Previous2
        '
        Me.tb_File_Previous2.Delimiter = False
        Me.tb_File_Previous2.Id = 2
        Me.tb_File_Previous2.Image = Nothing
        Me.tb_File_Previous2.Name = "tb_File_Previous2"
        Me.tb_File_Previous2.Text = ""
        Me.tb_File_Previous2.UserData = Nothing
        '
        'tb_File_Previous3
        '
        Me.tb_File_Previous3.Delimiter = False
        Me.tb_File_Previous3.Id = 2
        Me.tb_File_Previous3.Image = Nothing
        Me.tb_File_Previous3.Name = "tb_File_Previous3"
        Me.tb_File_Previous3.Text = ""
        Me.tb_File_Previous3.UserData = Nothing
        '
        'tb_File_Previous4
        '
        Me.tb_File_Previous4.Delimiter = False
        Me.tb_File_Previous4.Id = 2
        Me.tb_File_Previous4.Image = Nothing
        Me.tb_File_Previous4.Name = "tb_File_Previous4"
        Me.tb_File_Previous4.Text = ""
        Me.tb_File_Previous4.UserData = Nothing
        '
        'tb_File_exit
        '
        Me.tb_File_exit.Caption = "E&xit"
        Me.tb_File_exit.Delimiter = False
        Me.tb_File_exit.Id = 2
        Me.tb_File_exit.Image = Nothing
        Me.tb_File_exit.Name = "tb_File_exit"
        Me.tb_File_exit.Text = "E&xit"
        Me.tb_File_exit.UserData = Nothing
        '
        'ts_Edit
        '
        Me.ts_Edit.Caption = "&Edit"
        Me.ts_Edit.Delimiter = False
        Me.ts_Edit.Id = 24
        Me.ts_Edit.Image = Nothing
        Me.ts_Edit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tb_Workspace_Undo, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tb_Workspace_Redo, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Cut, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Copy),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_CopyData),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_CopyGraphics),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Paste),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Delete),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Duplicate),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_DuplicateSpecial),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_CreateAnnotation),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectAll, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectLastSelection),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectSpecial),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Flow_Path),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_SelectShortestPath),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectLinkedPipes),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_CustomIcon, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.TS_SM_SpecialConditions),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Groups),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Renumber),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_edit_MorphGlobal, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_edit_MorphCtrlVlv),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.TB_Edit_JoinSelectedPipes, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_SplitPipeIntermediateElev),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GlobalPipeEdit, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Global_Junction),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_SameAsParent, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_TransferResultsToInitial, True),
                                                                                        New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_clear, True)})
        Me.ts_Edit.Name = "ts_Edit"
        Me.ts_Edit.Text = "&Edit"
        Me.ts_Edit.UserData = Nothing
        '
        'tb_Workspace_Undo
        '
        Me.tb_Workspace_Undo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tb_Workspace_Undo.Caption = "&Undo"
        Me.tb_Workspace_Undo.Delimiter = False
        Me.tb_Workspace_Undo.DropDownControl = Me.ts_Undo
        Me.tb_Workspace_Undo.Id = 22
        Me.tb_Workspace_Undo.Image = My.Resources.Resources.aft16_Undo
        Me.tb_Workspace_Undo.ImageOptions.Image = CType(My.Resources.Resources.aft16_Undo, System.Drawing.Image)
        Me.tb_Workspace_Undo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z))
        Me.tb_Workspace_Undo.Name = "tb_Workspace_Undo"
        Me.tb_Workspace_Undo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tb_Workspace_Undo.Text = "&Undo"
        Me.tb_Workspace_Undo.UserData = Nothing
        '
        'ts_Undo
        '
        Me.ts_Undo.Manager = Me.BarManager1
        Me.ts_Undo.Name = "ts_Undo"
        '
        'tb_Workspace_Redo
        '
        Me.tb_Workspace_Redo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tb_Workspace_Redo.Caption = "Redo"
        Me.tb_Workspace_Redo.Delimiter = False
        Me.tb_Workspace_Redo.DropDownControl = Me.ts_Redo
        Me.tb_Workspace_Redo.Id = 131
        Me.tb_Workspace_Redo.Image = My.Resources.Resources.aft16_Redo
        Me.tb_Workspace_Redo.ImageOptions.Image = CType(My.Resources.Resources.aft16_Redo, System.Drawing.Image)
        Me.tb_Workspace_Redo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y))
        Me.tb_Workspace_Redo.Name = "tb_Workspace_Redo"
        Me.tb_Workspace_Redo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tb_Workspace_Redo.Text = "Redo"
    End Sub

#End Region

End Class
