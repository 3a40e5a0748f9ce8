Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9220() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9220", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9230() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9230", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9240() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9240", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9250() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9250", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9260() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9260", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9270() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9270", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9280() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9280", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9290() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9290", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9300() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9300", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9310() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9310", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x9320() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9320", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property xstream_256x256() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("xstream_256x256", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xstream_256x256_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xstream_256x256_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xStreamSettle_NoTransientNoSettling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xStreamSettle_NoTransientNoSettling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xStreamSettle_NoTransientSettling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xStreamSettle_NoTransientSettling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xStreamSettle_TransientNoSettling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xStreamSettle_TransientNoSettling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xStreamSettle_TransientSettling() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xStreamSettle_TransientSettling", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yellow_folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yellow_folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z10010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z10010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z10050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z10050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z10070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z10070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z10080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z10080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z10090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z10090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11180", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11190() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11190", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z1120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z1120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z11200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z11200", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z12080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z12080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z13080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z13080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z14010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z14010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z14040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z14040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z14060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z14060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z14070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z14070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z14080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z14080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z15100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z15100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z16010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z16010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z16060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z16060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z16080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z16080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z16090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z16090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z16100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z16100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17130", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17240() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17240", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17250() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17250", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z17260() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z17260", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z18010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z18010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z19010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z19010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z19020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z19020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z19030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z19030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z19040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z19040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20210() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20210", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20220() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20220", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20230() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20230", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20240() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20240", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20250() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20250", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20260() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20260", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20270() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20270", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20280() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20280", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20290() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20290", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20300() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20300", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20310() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20310", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
