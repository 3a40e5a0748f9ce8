Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources

        Friend ReadOnly Property Tee_Wye_Base() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Wye_Base", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TeeWye_Chevron() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TeeWye_Chevron", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Analysis_CostSettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Analysis_CostSettings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Analysis_OutputControl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Analysis_OutputControl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Analysis_SolutionControl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Analysis_SolutionControl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Analysis_SystemProperties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Analysis_SystemProperties", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Analysis_TransientControl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Analysis_TransientControl", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_Bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_Bottom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_Center() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_Center", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_Middle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_Middle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_BOTH_Top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_BOTH_Top", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Bottom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Center() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Center", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Middle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Middle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_JUNCTIONS_Top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_JUNCTIONS_Top", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Bottom", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Center() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Center", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Middle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Middle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_ALIGN_PIPES_Top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_ALIGN_PIPES_Top", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Arrange_Isometric() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Arrange_Isometric", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Arrange_lock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Arrange_lock", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_NUDGE_DOWN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_NUDGE_DOWN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_NUDGE_LEFT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_NUDGE_LEFT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_NUDGE_RIGHT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_NUDGE_RIGHT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_NUDGE_UP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_NUDGE_UP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Arrange_Orthogonal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Arrange_Orthogonal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_SEGMENTPIPE_ADD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_SEGMENTPIPE_ADD", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_SEGMENTPIPE_ADDREMOVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_SEGMENTPIPE_ADDREMOVE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_SEGMENTPIPE_MANAGER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_SEGMENTPIPE_MANAGER", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ARRANGE_SEGMENTPIPE_REMOVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ARRANGE_SEGMENTPIPE_REMOVE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_ColorLinkedPipesO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_ColorLinkedPipesO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Database_EnergyCost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Database_EnergyCost", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Database_SuggestPump() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Database_SuggestPump", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Edit_SelectLinkedPipes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Edit_SelectLinkedPipes", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Edit_SelectSpecial() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Edit_SelectSpecial", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_File_PrintPreViewSpecial() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_File_PrintPreViewSpecial", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_File_printsetup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_File_printsetup", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_GR_GraphFormatting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_GR_GraphFormatting", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Help_Contents() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Help_Contents", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Help_OptAssistant() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Help_OptAssistant", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_LinkSelectedPipesO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_LinkSelectedPipesO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_NudgeDownNudge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_NudgeDownNudge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_NudgeLeftNudge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_NudgeLeftNudge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_NudgeRightNudge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_NudgeRightNudge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_NudgeUpNudge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_NudgeUpNudge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_ColorLinks() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_ColorLinks", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_ControlValveParameters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_ControlValveParameters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_GeneralJunctionParameters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_GeneralJunctionParameters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_Linking() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_Linking", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_PipeParameters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_PipeParameters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_PumpParameters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_PumpParameters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Optimization_Summary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Optimization_Summary", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_OptimizationAssistantO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_OptimizationAssistantO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_OptimizationSummaryO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_OptimizationSummaryO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Options_GraphFormat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Options_GraphFormat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Options_ParameterandUnitPreferences() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Options_ParameterandUnitPreferences", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Options_WorkspacePreferences() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Options_WorkspacePreferences", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Output_GenerateOptimizedScenario() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Output_GenerateOptimizedScenario", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Output_SuggestPump() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Output_SuggestPump", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_P_AddRemoveSegment() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_P_AddRemoveSegment", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_P_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_P_Delete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_P_Duplicate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_P_Duplicate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_P_ScenarioManager() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_P_ScenarioManager", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_P_SelectSpecial() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_P_SelectSpecial", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_SelectLinkedPipesO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_SelectLinkedPipesO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_tabH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_tabH", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_tabReset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_tabReset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_VIEW_BOOKMARK_DELETE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_VIEW_BOOKMARK_DELETE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_VIEW_BOOKMARK_NEXT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_VIEW_BOOKMARK_NEXT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_VIEW_BOOKMARK_PREVIOUS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_VIEW_BOOKMARK_PREVIOUS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_VIEW_BOOKMARK_SET() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_VIEW_BOOKMARK_SET", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_View_CostAppManager() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_View_CostAppManager", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_View_CostSummary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_View_CostSummary", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_View_GenerateDisconnectScenario() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_View_GenerateDisconnectScenario", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_View_PrintFormatOutput() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_View_PrintFormatOutput", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_VR_ZoomIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_VR_ZoomIn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Window_GraphResults() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Window_GraphResults", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Window_ModelData() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Window_ModelData", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Window_Output() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Window_Output", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Window_VisualReport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Window_VisualReport", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Window_Workspace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Window_Workspace", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Workspace_AddRemoveSegment() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Workspace_AddRemoveSegment", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Workspace_SelectFlowPath() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Workspace_SelectFlowPath", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Workspace_ZoomIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Workspace_ZoomIn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_tb_Workspace_ZoomOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tb_Workspace_ZoomOut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ti_TB_ZOOM100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ZOOM100", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
