Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_graph4Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_graph4Q", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_graphMC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_graphMC", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_graphMCDeadhead() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_graphMCDeadhead", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_graphPAT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_graphPAT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipImpeller() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipImpeller", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipImpellerDiameter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipImpellerDiameter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipImpellerRatio() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipImpellerRatio", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipReverseFlowNo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipReverseFlowNo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipReverseFlowYes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipReverseFlowYes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipReverseRotation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipReverseRotation", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipSubmerged() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipSubmerged", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipSubmergedHead() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipSubmergedHead", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipSubmergedPressure() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipSubmergedPressure", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipSubmergedSurface() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipSubmergedSurface", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_tipValve() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_tipValve", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transNone() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transNone", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transStartup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transStartup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transTime() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transTime", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transTimeFlow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transTimeFlow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transTimeSetpoint() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transTimeSetpoint", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pmpfrm_transTrip() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pmpfrm_transTrip", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property point() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("point", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Positive_Displacement__60x60___Blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Positive_Displacement__60x60___Blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Positive_Displacement__60x60___green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Positive_Displacement__60x60___green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Positive_Displacement__60x60_Transparent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Positive_Displacement__60x60_Transparent", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Positive_Displacement_60x60_orange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Positive_Displacement_60x60_orange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Promote() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Promote", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PSIM_Banner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PSIM_Banner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PSIM_SplashScreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PSIM_SplashScreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property PSIM2ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PSIM2ico", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property PSIM2ico1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PSIM2ico1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PSIM2png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PSIM2png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PSM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PSM", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pump_Extract_1_HighP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pump_Extract_1_HighP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pump_Extract_1_LowP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pump_Extract_1_LowP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pump_Extract_2_HighP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pump_Extract_2_HighP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pump_Extract_2_LowP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pump_Extract_2_LowP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pump_Extract_2_MedP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pump_Extract_2_MedP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PumpAsTurbine_60x60__Orange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PumpAsTurbine_60x60__Orange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property purple_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("purple_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property quicklayer_icon2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("quicklayer_icon2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property red_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("red_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort__LiftCheckType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort__LiftCheckType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_AngleValveType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_AngleValveType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_AngleValveType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_AngleValveType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_AngleValveType3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_AngleValveType3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_BallValve() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_BallValve", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_GateValveType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_GateValveType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_GateValveType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_GateValveType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_GlobeValveType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_GlobeValveType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_GlobeValveType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_GlobeValveType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_LiftCheckType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_LiftCheckType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_PlugType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_PlugType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Redport_PlugType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Redport_PlugType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_PlugType3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_PlugType3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RedPort_StopCheckType6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedPort_StopCheckType6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property refresh16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refresh16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RenumberJunction() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RenumberJunction", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RenumberPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RenumberPipe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Replace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Replace", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Run16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Run16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Run16Undefined() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Run16Undefined", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ScenarioComparisonInspectionExample() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScenarioComparisonInspectionExample", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Section_pipes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Section_pipes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Shortcut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Shortcut", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_CandSets() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_CandSets", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Cost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Cost", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_CostDBs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_CostDBs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Defined() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Defined", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_DesignCases() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_DesignCases", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_DesignReq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_DesignReq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_LockAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_LockAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Locked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Locked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Method() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Method", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Objective() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Objective", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_ShowStatus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_ShowStatus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Size() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Size", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_SizeCost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_SizeCost", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Undefined() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Undefined", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_16x16_Unlocked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_16x16_Unlocked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_18x18_UnlockAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_18x18_UnlockAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_19x19_Cancel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_19x19_Cancel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_19x19_CancelHover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_19x19_CancelHover", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_CostOnly() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_CostOnly", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_CostOnly_PipeFluidWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_CostOnly_PipeFluidWeight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_CostOnly_PipeWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_CostOnly_PipeWeight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_CostOnly_SArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_CostOnly_SArea", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_CostOnly_Volume() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_CostOnly_Volume", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_NoSizing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_NoSizing", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_NoSizing_PipeFluidWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_NoSizing_PipeFluidWeight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_NoSizing_PipeWeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_NoSizing_PipeWeight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_NoSizing_SArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_NoSizing_SArea", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_NoSizing_Volume() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_NoSizing_Volume", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sizing_60x60_SizingOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sizing_60x60_SizingOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
