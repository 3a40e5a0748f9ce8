Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Friend Module Resources

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20340() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20340", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20350() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20350", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20360() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20360", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20370() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20370", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20380() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20380", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20410() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20410", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20440() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20440", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20460() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20460", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z20465() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z20465", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z21010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z21010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z21040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z21040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z21050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z21050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z21060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z21060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2180", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2200", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z22010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z22010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z23010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z23010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z23020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z23020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z23030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z23030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z23040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z23040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z24010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z24010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z25010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z25010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z2510() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z2510", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z26010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z26010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z27010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z27010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z27110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z27110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z27120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z27120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z28060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z28060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z29070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z29070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3050", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3070", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3130", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z3140() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z3140", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z4010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z4010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z4020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z4020", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z4030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z4030", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5080", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5130", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z5140() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z5140", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6210() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6210", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6220() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6220", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6230() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6230", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6240() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6240", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6250() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6250", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6260() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6260", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6270() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6270", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z6280() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z6280", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7040", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7060", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7130", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7140() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7140", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7150() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7150", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7170() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7170", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7180", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z7190() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z7190", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z8010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z8010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z8110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z8110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z8120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z8120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9150() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9150", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9170() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9170", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9210() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9210", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9250() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9250", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9260() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9260", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9270() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9270", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9280() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9280", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9290() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9290", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9300() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9300", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property z9310() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("z9310", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
