Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources

        Friend ReadOnly Property x27060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x27070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x27080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x27090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x27100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x27100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x28010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x28010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3220() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3220", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3230() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3230", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3240() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3240", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3250() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3250", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3260() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3260", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3270() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3270", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3280() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3280", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3290() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3290", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3300() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3300", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3310() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3310", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3320() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3320", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3330() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3330", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3340() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3340", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3350() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3350", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x3360() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x3360", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x4210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x4210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x5090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x5090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x6150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x6150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x7070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x7070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8080() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8080", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8090() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8090", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8110() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8110", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8120() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8120", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8130() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8130", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8140() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8140", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8150() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8150", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8160() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8160", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8170() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8170", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8180() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8180", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8190() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8190", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8200() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8200", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x8210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x8210", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9010() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9010", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9020() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9020", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9030() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9030", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9040() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9040", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9050() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9050", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9060() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9060", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property x9070() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("x9070", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
