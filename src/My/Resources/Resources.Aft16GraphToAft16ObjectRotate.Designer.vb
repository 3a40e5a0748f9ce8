Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_CopyData() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_CopyData", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Label() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Label", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Legend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Legend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_NextStep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_NextStep", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Pause() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Pause", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Play", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_PreviousStep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_PreviousStep", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Record() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Record", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_SelectGraphData() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_SelectGraphData", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_ShowData() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_ShowData", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_ShowJctOverlay() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_ShowJctOverlay", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_ShowPointMarkers() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_ShowPointMarkers", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Graph_Stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Graph_Stop", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphadd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphadd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphCascade() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphCascade", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphCloseItems() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphCloseItems", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphDeleteItems() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphDeleteItems", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphfolder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphfolder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphfolderActions() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphfolderActions", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphfoldermulti() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphfoldermulti", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphfolderX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphfolderX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphLayoutKeep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphLayoutKeep", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphlayoutreset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphlayoutreset", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphLoadTab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphLoadTab", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphLoadTabNew() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphLoadTabNew", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphoverwrite() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphoverwrite", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphTile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphTile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GraphTileX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GraphTileX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_graphupdate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_graphupdate", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GreenCheck_fwdw_06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GreenCheck_fwdw_06", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GridImageCheckFalse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GridImageCheckFalse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GridImageCheckTrue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GridImageCheckTrue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GridImageRadioFalse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GridImageRadioFalse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GridImageRadioTrue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GridImageRadioTrue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Group() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Group", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GuideBlue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GuideBlue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GuideGreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GuideGreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_GuideViolet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_GuideViolet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_hammer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_hammer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_hand() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_hand", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_handclosed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_handclosed", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_help_dialog() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_help_dialog", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_help_link() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_help_link", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Highlight_Box() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Highlight_Box", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Highlighter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Highlighter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Import_Excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Import_Excel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_indent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_indent", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_indentout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_indentout", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Internet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Internet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Internet_Link() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Internet_Link", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_jctnotSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_jctnotSelect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_jctSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_jctSelect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Label_Rename() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Label_Rename", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_LabelText() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_LabelText", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_legend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_legend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_LegendChecks() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_LegendChecks", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_LibraryMgr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_LibraryMgr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_lightbulb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_lightbulb", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_lightning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_lightning", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_load() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_load", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_load2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_load2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_LoadScenario() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_LoadScenario", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_loadtab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_loadtab", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_lock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_lock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_magifier_zoom_out() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_magifier_zoom_out", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_magnifier_zoom_in() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_magnifier_zoom_in", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_magnifyingGlass() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_magnifyingGlass", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_MIME_Excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_MIME_Excel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_minus_dia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_minus_dia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_mm_Play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_mm_Play", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_mm_Play_Green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_mm_Play_Green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_mm_Play_Green_Forbidden() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_mm_Play_Green_Forbidden", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Move() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Move", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_MoveEmpty() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_MoveEmpty", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_MultiDA_yellowTriangle3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_MultiDA_yellowTriangle3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_news() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_news", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_nodeinsert() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_nodeinsert", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_NoteAdd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_NoteAdd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Notebook_Blue_Details() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Notebook_Blue_Details", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Notebook_Blue_Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Notebook_Blue_Edit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Notebook_BlueGear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Notebook_BlueGear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_NoteCopy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_NoteCopy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_NoteDelete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_NoteDelete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_NoteEdit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_NoteEdit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_1_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_1_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_2_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_2_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_3a_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_3a_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_3b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_3b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_3b_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_3b_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_4_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_4_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Number_5_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Number_5_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align_Bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align_Bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align_Center() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align_Center", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align_Middle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align_Middle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align_Right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Object_Align_Top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Object_Align_Top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_object_rotate_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_object_rotate_left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
