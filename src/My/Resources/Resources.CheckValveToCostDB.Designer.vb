Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_CW_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_CW_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_SpringInputs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_SpringInputs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Theta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Theta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Torque() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Torque", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Custom_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Custom_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW_Angle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW_Angle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_CW_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_CW_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_SpringInputs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_SpringInputs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Theta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Theta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Torque() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Torque", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Horizontal_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Horizontal_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW_Angle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW_Angle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_CW_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_CW_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Inertia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Inertia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Refs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Refs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_SpringInputs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_SpringInputs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Theta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Theta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Torque() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Torque", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Swing_Vertical_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Swing_Vertical_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Alpha() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Alpha", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Force() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Force", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Custom_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Custom_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal_Force() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal_Force", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Horizontal_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Horizontal_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical_Area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical_Area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical_Force() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical_Force", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical_Length() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical_Length", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical_Spring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical_Spring", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_ForceBalance_Translating_Vertical_Weight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_ForceBalance_Translating_Vertical_Weight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValve_UserSpec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValve_UserSpec", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CheckValveThorley() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckValveThorley", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chevrondown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chevrondown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chevronup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chevronup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clone_with_Children() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Clone_with_Children", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clone_Without_Children() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Clone_Without_Children", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cog() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cog", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Compressor_Map_Option_Icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compressor_Map_Option_Icon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_AddLoss() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_AddLoss", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_AddLossCost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_AddLossCost", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_AddLossType() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_AddLossType", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_ControlValve() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_ControlValve", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_CostItem() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_CostItem", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_CVConstraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_CVConstraints", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_DependentDesign() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_DependentDesign", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_Flange() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_Flange", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_FlangeCost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_FlangeCost", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_FlangeType() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_FlangeType", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_JctConstraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_JctConstraints", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_JctCost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_JctCost", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_Junction() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_Junction", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_JunctionType() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_JunctionType", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_LinkBasis() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_LinkBasis", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_LinkedPipe() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_LinkedPipe", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_LinkError() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_LinkError", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_Pipe() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_Pipe", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_PipeConstraints() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_PipeConstraints", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_PipeCost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_PipeCost", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_PipeRangeSet() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_PipeRangeSet", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property COSTDB_Pump() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("COSTDB_Pump", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
