Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x14060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x14060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x15080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x15080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x16090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x16090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17220() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17220", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17230() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17230", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17240() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17240", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x17250() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x17250", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x18010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x18010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x18020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x18020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x19010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x19010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x19020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x19020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x20090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x20090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x21060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x21060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x22070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x22070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2220() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2220", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2230() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2230", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x23010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x23010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x23020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x23020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x23030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x23030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x24060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x24060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x2510() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x2510", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x25100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x25100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x26010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x26010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x27010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x27020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x27030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x27040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property x27050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
