Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqNPSPR_N() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqNPSPR_N", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqPOWER_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqPOWER_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqPOWER_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqPOWER_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqPR_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqPR_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqPR_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqPR_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqPV_T() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqPV_T", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqQR_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqQR_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqQR_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqQR_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqRHO_S() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqRHO_S", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqRHO_T() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqRHO_T", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqU_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqU_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqU_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqU_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_CV_H() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_CV_H", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_CV_P() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_CV_P", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DH_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DH_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DH_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DH_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DH_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DH_R", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DH_V() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DH_V", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DP_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DP_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DP_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DP_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DP_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DP_R", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_DP_V() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_DP_V", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_EFF_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_EFF_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_EFF_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_EFF_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_NPSH_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_NPSH_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_NPSH_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_NPSH_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_NPSP_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_NPSP_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_NPSP_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_NPSP_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_PR_M() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_PR_M", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eqXY_PR_Q() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eqXY_PR_Q", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property external_link() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("external_link", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property external_link_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("external_link_white", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_AC_CONTR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_AC_CONTR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_AC_CONTRTOPIPE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_AC_CONTRTOPIPE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_AC_EXPAN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_AC_EXPAN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_AC_EXPANTOPIPE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_AC_EXPANTOPIPE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_BENDS_MITRE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_BENDS_MITRE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_BENDS_SMOOTH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_BENDS_SMOOTH", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_BENDS_STANDARD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_BENDS_STANDARD", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_CHKVALVE_LIFT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_CHKVALVE_LIFT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_CHKVALVE_STOPCHK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_CHKVALVE_STOPCHK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_CHKVALVE_SWING() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_CHKVALVE_SWING", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_CHKVALVE_TILTINGDISC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_CHKVALVE_TILTINGDISC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_ENTRANCE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_ENTRANCE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_EXIT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_EXIT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_ORIFICE_LONG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_ORIFICE_LONG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_ORIFICE_SHORT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_ORIFICE_SHORT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_BRANCHTEE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_BRANCHTEE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_FLOMETER_DALLTUBE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_FLOMETER_DALLTUBE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_FLOMETER_NOZZLE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_FLOMETER_NOZZLE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_FLOMETER_ORIFICE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_FLOMETER_ORIFICE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_FLOMETER_VENTURI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_FLOMETER_VENTURI", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_HONEYCOMB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_HONEYCOMB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_SCREEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_SCREEN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_OTHER_THRUTEE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_OTHER_THRUTEE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_ANGLE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_ANGLE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_BALL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_BALL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_BUTTERFLY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_BUTTERFLY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_CYLINDRICAL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_CYLINDRICAL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_GATE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_GATE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_GLOBE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_GLOBE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_PLUG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_PLUG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_POPPET() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_POPPET", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fADDLOSS_VALVE_THREEWAY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fADDLOSS_VALVE_THREEWAY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fan_Blade_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fan_Blade_5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FastForwardRun() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FastForwardRun", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FastForwardRunUndefined() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FastForwardRunUndefined", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property fathom_256x256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("fathom_256x256", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fathom_256x256_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fathom_256x256_png", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteClosed_LiquidLevelFromDatum_PipeDepth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteClosed_LiquidLevelFromDatum_PipeDepth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteClosed_LiquidLevelFromDatum_PipeElevation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteClosed_LiquidLevelFromDatum_PipeElevation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteClosed_LiquidLevelFromTankBottom_PipeDepth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteClosed_LiquidLevelFromTankBottom_PipeDepth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteClosed_LiquidLevelFromTankBottom_PipeElevation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteClosed_LiquidLevelFromTankBottom_PipeElevation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteClosed_VariableArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteClosed_VariableArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteOpen_LiquidLevelFromDatum_PipeDepth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteOpen_LiquidLevelFromDatum_PipeDepth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteOpen_LiquidLevelFromDatum_PipeElevation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteOpen_LiquidLevelFromDatum_PipeElevation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteOpen_LiquidLevelFromTankBottom_Pipe_Depth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteOpen_LiquidLevelFromTankBottom_Pipe_Depth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteOpen_LiquidLevelFromTankBottom_PipeElevation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteOpen_LiquidLevelFromTankBottom_PipeElevation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FiniteOpen_VariableArea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FiniteOpen_VariableArea", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FormGrip() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormGrip", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorHorizontalArrow_HighlightHorizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorHorizontalArrow_HighlightHorizontal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorHorizontalArrow_HighlightOutline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorHorizontalArrow_HighlightOutline", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorHorizontalArrow_HighlightVertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorHorizontalArrow_HighlightVertical", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorHorizontalConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorHorizontalConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorHorizontalTank() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorHorizontalTank", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorSimpleTank() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorSimpleTank", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVariableConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVariableConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVariableTank() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVariableTank", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalArrow_HighlightHorizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalArrow_HighlightHorizontal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalArrow_HighlightOutline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalArrow_HighlightOutline", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalArrow_HighlightVertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalArrow_HighlightVertical", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalArrows() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalArrows", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalConnectorPipe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalConnectorPipe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalTank() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalTank", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GasAccumulatorVerticalTankHeight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GasAccumulatorVerticalTankHeight", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Gears_Meshed_Gold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gears_Meshed_Gold", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GraphAnnotation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GraphAnnotation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
