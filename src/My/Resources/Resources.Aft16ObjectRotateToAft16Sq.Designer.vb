Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_object_rotate_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_object_rotate_right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Objects_Align_To_Grid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Objects_Align_To_Grid", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_page_excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_page_excel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_page_white_excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_page_white_excel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Paste() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Paste", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_pin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_pin", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_PipeNotSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_PipeNotSelect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_PipeSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_PipeSelect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Pivot_Table_Report() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Pivot_Table_Report", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Pivot_Table_Report_Clear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Pivot_Table_Report_Clear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Play", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_plus_dia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_plus_dia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_plusgreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_plusgreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_plusgreensmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_plusgreensmall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_plusgreensmallup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_plusgreensmallup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_point() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_point", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Print_Options() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Print_Options", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_PrintGraph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_PrintGraph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_Properties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_Properties", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_pump_apply() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_pump_apply", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_range() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_range", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Redo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Redo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_renumber() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_renumber", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_reverse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_reverse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_RotateIconsLeft() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_RotateIconsLeft", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_RotateIconsRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_RotateIconsRight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_RotateSelectionLeft() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_RotateSelectionLeft", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_RotateSelectionRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_RotateSelectionRight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Ruler() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Ruler", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Save_As() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Save_As", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Save_Tick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Save_Tick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Search_Previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Search_Previous", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_SelectGraphData() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_SelectGraphData", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_settingstoolbars() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_settingstoolbars", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_shape_group() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_shape_group", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_showAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_showAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_showSelected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_showSelected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Sign_Red() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Sign_Red", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Size_To_Grid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Size_To_Grid", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFT16_SizingGrip() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFT16_SizingGrip", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Slide_Duplicate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Slide_Duplicate", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_snap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_snap", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Sort_A_to_Z() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Sort_A_to_Z", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblackedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblackedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblackeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblackeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblackMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblackMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblackX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblackX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblackXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblackXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblueedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblueedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblueeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblueeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblueMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblueMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblueX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblueX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqblueXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqblueXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrownedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrownedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrowneditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrowneditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrownMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrownMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrownX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrownX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqbrownXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqbrownXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblueedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblueedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblueeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblueeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblueMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblueMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblueX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblueX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkblueXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkblueXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgrayedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgrayedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgrayeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgrayeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgrayMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgrayMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgrayX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgrayX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqdarkgrayXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqdarkgrayXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrangedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrangedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrangeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrangeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrangeMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrangeMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrangeX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrangeX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqDarkOrangeXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqDarkOrangeXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreeneditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreeneditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenOOD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenOOD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqGreenXOOD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqGreenXOOD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgrayedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgrayedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgrayeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgrayeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgrayMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgrayMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgrayX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgrayX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgrayXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgrayXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreenedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreenedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreeneditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreeneditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreenMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreenMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreenX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreenX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqlightgreenXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqlightgreenXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqnew() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqnew", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
