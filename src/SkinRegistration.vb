' Constructing this component registers the assembly containing DevExpress.UserSkins.AFT with
' DevExpress's default skin manager.
Imports DevExpress.Skins

Friend Class SkinRegistration
Inherits System.ComponentModel.Component

    Friend Sub New()
        SkinManager.Default.RegisterAssembly(GetType(DevExpress.UserSkins.AFT).Assembly)

    End Sub

End Class
