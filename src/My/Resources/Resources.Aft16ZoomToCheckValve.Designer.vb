Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Friend Partial Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Zoom_In() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Zoom_In", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Zoom_Out() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Zoom_Out", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft32_color_gradient() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft32_color_gradient", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft32_GenericJct() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft32_GenericJct", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft32_GenericPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft32_GenericPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft32_TapeReel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft32_TapeReel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft32_wmpVideoIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft32_wmpVideoIcon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AFTMimerixLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AFTMimerixLogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property alert_triangle_red() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("alert_triangle_red", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property application_side_tree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("application_side_tree", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Arrow_256x256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_256x256", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Arrow_256x256_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_256x256_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ArrowDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowDown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Beaker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Beaker", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Mitre45_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Mitre45_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Mitre90_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Mitre90_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Smooth45_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Smooth45_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Smooth90_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Smooth90_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Standard45_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Standard45_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bend_Standard90_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bend_Standard90_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property blue_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blue_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property brown_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("brown_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Capture() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Capture", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caution_128x128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caution_128x128", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caution_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caution_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Caution_32x321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Caution_32x321", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_4Component1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_4Component1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_CompressorMap1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_CompressorMap1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_CounterweightValve1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_CounterweightValve1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_CounterweightValve2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_CounterweightValve2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_CustomIcons1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_CustomIcons1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_DesignAlerts1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_DesignAlerts1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_DesignAlerts2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_DesignAlerts2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_FreeformIso1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_FreeformIso1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_FreeformIso2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_FreeformIso2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_GraphParams1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_GraphParams1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_GraphParams2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_GraphParams2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_Layers1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_Layers1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_Layers2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_Layers2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_NewAnnotations1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_NewAnnotations1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_PFAImprovements1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_PFAImprovements1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_PFAImprovements2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_PFAImprovements2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_PrintOpts1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_PrintOpts1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_PrintOpts2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_PrintOpts2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_RecipComp1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_RecipComp1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_RecipComp2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_RecipComp2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_SoundPower1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_SoundPower1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_SoundPower11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_SoundPower11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_SoundPower2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_SoundPower2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_SoundPower21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_SoundPower21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_TransientCheckpoints1_IMP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_TransientCheckpoints1_IMP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_TransientCheckpoints1_XTR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_TransientCheckpoints1_XTR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_TransientCheckpoints2_IMP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_TransientCheckpoints2_IMP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_TransientCheckpoints2_XTR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_TransientCheckpoints2_XTR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_ValveWindow1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_ValveWindow1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_ValveWindow1_ARW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_ValveWindow1_ARW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_ValveWindow2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_ValveWindow2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB6NewFeatures_ValveWindow2_ARW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB6NewFeatures_ValveWindow2_ARW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Control_Valve_Sizing_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Control_Valve_Sizing_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Control_Valve_Sizing_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Control_Valve_Sizing_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Design_Alert_Layers_Workspace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Design_Alert_Layers_Workspace", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_End_Transient_Run_Impulse_xStream() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_End_Transient_Run_Impulse_xStream", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Enhanced_HX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Enhanced_HX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Fathom_Arrow_Thermal_Link() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Fathom_Arrow_Thermal_Link", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Force_vs_Frequency_Graph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Force_vs_Frequency_Graph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Global_Junction_Morph_Window() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Global_Junction_Morph_Window", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Graph_Annotation_Used_Workspace_xStream() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Graph_Annotation_Used_Workspace_xStream", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Graph_Annotation_Workspace_Arrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Graph_Annotation_Workspace_Arrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Graph_Annotation_Workspace_Fathom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Graph_Annotation_Workspace_Fathom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Graph_Annotation_Workspace_Impulse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Graph_Annotation_Workspace_Impulse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Improved_Reciprocating_Pump_Modeling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Improved_Reciprocating_Pump_Modeling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Inline_Discharge_Coefficient() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Inline_Discharge_Coefficient", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Parametric_Study() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Parametric_Study", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_PCF_Import_Edit_Pipe_Connections() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_PCF_Import_Edit_Pipe_Connections", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_PCF_Import_Link_Materials() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_PCF_Import_Link_Materials", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_PFA_Workflow_Improvements_Impulse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_PFA_Workflow_Improvements_Impulse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_PFA_Workflow_Improvements_xStream() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_PFA_Workflow_Improvements_xStream", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Pipe_Filling_Draining() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Pipe_Filling_Draining", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Scenario_Comparison_Layer_Appearance_Workspace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Scenario_Comparison_Layer_Appearance_Workspace", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CB7_Sectioning_Panel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CB7_Sectioning_Panel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Centrifugal_60x60__blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Centrifugal_60x60__blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Centrifugal_60x60__Green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Centrifugal_60x60__Green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Centrifugal_60x60__Orange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Centrifugal_60x60__Orange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Centrifugal_60x60_Transparent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Centrifugal_60x60_Transparent", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property checkexclamation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checkexclamation", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property checktick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checktick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_Estimate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_Estimate", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Alpha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Alpha", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW_Angle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW_Angle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
