Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ti_TB_ZOOM100alt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_TB_ZOOM100alt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ti_tbTabReset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tbTabReset", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ti_tbTabV() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tbTabV", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ti_tbTabV2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ti_tbTabV2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_Common_1004_save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_Common_1004_save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_Common_saveAs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_Common_saveAs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_MenuEdit_1103_miCopy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_MenuEdit_1103_miCopy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_MenuEdit_1104_miPaste() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_MenuEdit_1104_miPaste", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_MenuEdit_1105_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_MenuEdit_1105_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_MenuEdit_1116_clear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_MenuEdit_1116_clear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_MenuFile_1001_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_MenuFile_1001_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_PopupBand_1105_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_PopupBand_1105_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_SMArr_Segments_1671_PipeSegmentRemoveAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_SMArr_Segments_1671_PipeSegmentRemoveAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tl_Workspace_1105_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tl_Workspace_1105_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property toolboxAnnotation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolboxAnnotation", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property toolboxDrawpipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolboxDrawpipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property toolboxSelect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolboxSelect", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property toolboxZoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolboxZoom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property transient() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("transient", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeBranch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeBranch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeCustom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeCustom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeExhaustive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeExhaustive", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeParent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeParent", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeSelected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeSelected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TreeSibling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TreeSibling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Undefined_Cropped() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Undefined_Cropped", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations00() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations00", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations02", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations03", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations04", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations05() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations05", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations06", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations07() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations07", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_PressureIllustrations08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_PressureIllustrations08", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_ValveType_Exit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_ValveType_Exit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_ValveType_InlineExit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_ValveType_InlineExit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ValveRelief_Impulse_ValveType_Internal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ValveRelief_Impulse_ValveType_Internal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_Bingham_Eqn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_Bingham_Eqn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_Bingham_Graph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_Bingham_Graph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_HerschelBulkley_Eqn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_HerschelBulkley_Eqn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_HerschelBulkley_Graph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_HerschelBulkley_Graph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_PowerLaw_Eqn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_PowerLaw_Eqn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ViscosityModel_PowerLaw_Graph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViscosityModel_PowerLaw_Graph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WeirJctWeirTypes00() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WeirJctWeirTypes00", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WeirJctWeirTypes01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WeirJctWeirTypes01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WeirJctWeirTypes02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WeirJctWeirTypes02", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x10080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x10080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x11210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x11210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x12010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x12010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x12020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x12020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x12030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x12030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x12040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x12040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x12050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x12050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1220() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1220", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1230() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1230", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x1240() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x1240", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x13010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x13010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x13020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x13020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x13030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x13030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x13040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x13040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x13050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x13050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
