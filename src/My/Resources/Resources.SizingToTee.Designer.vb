Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_SizingOn_PipeFluidWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_SizingOn_PipeFluidWeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_SizingOn_PipeWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_SizingOn_PipeWeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_SizingOn_SArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_SizingOn_SArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_SizingOn_Volume() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_SizingOn_Volume", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Candidates_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Candidates_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Candidates_und() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Candidates_und", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_ChevronDown_Bold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_ChevronDown_Bold", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_ChevronDown_Simple() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_ChevronDown_Simple", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_chevronUp_Bold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_chevronUp_Bold", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_chevronUp_Simple() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_chevronUp_Simple", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostDbs_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostDbs_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostDbs_und() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostDbs_und", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostOnly_Config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostOnly_Config", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostOnly_Config_PipeFluidWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostOnly_Config_PipeFluidWeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostOnly_Config_PipeWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostOnly_Config_PipeWeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostOnly_Config_SArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostOnly_Config_SArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_CostOnly_Config_Volume() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_CostOnly_Config_Volume", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_DesignCases_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_DesignCases_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_DesignRequirements_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_DesignRequirements_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Method_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Method_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_NoSizing_Config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_NoSizing_Config", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Objective_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Objective_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Objective_und() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Objective_und", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_SizeCost_def() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_SizeCost_def", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_SizingOn_Config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_SizingOn_Config", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_Summary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_Summary", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SlurryMode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlurryMode", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SlurryModeAdv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlurryModeAdv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Small_Dot_Grey_fwdw_09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Small_Dot_Grey_fwdw_09", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SS_Pulsation_Chart_Resolved() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SS_Pulsation_Chart_Resolved", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SS_Pulsation_Chart_Resolved_Impulse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SS_Pulsation_Chart_Resolved_Impulse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SS_Pulsation_Chart_Unresolved() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SS_Pulsation_Chart_Unresolved", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SS_Pulsation_Chart_Unresolved_Impulse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SS_Pulsation_Chart_Unresolved_Impulse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_CheckValve() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_CheckValve", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_CheckValve_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_CheckValve_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_CheckValve_Highlight_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_CheckValve_Highlight_New", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_CheckValve_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_CheckValve_New", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_DetailView_NoConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_DetailView_NoConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_DetailView_WithConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_DetailView_WithConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_DetailView_WithConnectorPipe_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_DetailView_WithConnectorPipe_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_DetailView_WithConnectorPipe_Highlight_Horizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_DetailView_WithConnectorPipe_Highlight_Horizontal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_DetailView_WithConnectorPipe_Highlight_Vertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_DetailView_WithConnectorPipe_Highlight_Vertical", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_InitialLiquidHeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_InitialLiquidHeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_InitialLiquidHeight_Diagram_KnownPossible() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_InitialLiquidHeight_Diagram_KnownPossible", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_InitialLiquidHeight_Diagram_KnownZero() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_InitialLiquidHeight_Diagram_KnownZero", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_InitialLiquidHeight_Diagram_Unknwon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_InitialLiquidHeight_Diagram_Unknwon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_LeaderLine_SurfacePressure() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_LeaderLine_SurfacePressure", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_LowerHalf_ConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_LowerHalf_ConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_LowerHalf_NoConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_LowerHalf_NoConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_NoConnector_Mask_ConstantArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_NoConnector_Mask_ConstantArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_NoConnector_Mask_VariableArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_NoConnector_Mask_VariableArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_Orifice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_Orifice", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_Orifice_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_Orifice_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_ConstantArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_ConstantArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_ConstantArea_DippingTube() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_ConstantArea_DippingTube", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_ConstantArea_DippingTube_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_ConstantArea_DippingTube_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_VariableArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_VariableArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_VariableArea_DippingTube() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_VariableArea_DippingTube", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SurgeTank_UpperHalf_VariableArea_DippingTube_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SurgeTank_UpperHalf_VariableArea_DippingTube_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property swing_check_valve() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("swing_check_valve", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Constraint() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Constraint", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Constraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Constraints", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Cost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Cost", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_CostConstraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_CostConstraints", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_DesignAlert() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_DesignAlert", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_FillingDraining() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_FillingDraining", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Fitting() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Fitting", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Heat() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Heat", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Notes() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Notes", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Optimize() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Optimize", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_OptimizeConstraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_OptimizeConstraints", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Optional() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Optional", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_Transient() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_Transient", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TabIcon_VariableSpeed() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TabIcon_VariableSpeed", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tabs1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabs1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tabs2h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabs2h", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tabs2v() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabs2v", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tabs4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabs4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TakeoffFlow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TakeoffFlow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tb_CollapseTree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_CollapseTree", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tb_ExpandAllTree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_ExpandAllTree", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tb_ExpandTree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_ExpandTree", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property teal_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("teal_folder_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_A() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_A", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_A_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_A_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Alpha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Alpha", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Alpha_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Alpha_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Angle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Angle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_AreaChange_Base() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_AreaChange_Base", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_AreaChange_Flip_Base() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_AreaChange_Flip_Base", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_B", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_B_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_B_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Background() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Background", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_C() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_C", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_C_Highlight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_C_Highlight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Curve_Text() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Curve_Text", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Round_Base() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Round_Base", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tee_Sharp_Base() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tee_Sharp_Base", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
