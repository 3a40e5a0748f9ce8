''' <summary>
''' When loaded, this user control passes itself to CommonControls.SetFonts.
''' </summary>
Friend Class OptionsDispToolbars_UC
    Private Sub OptionsDispToolbars_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
    End Sub
End Class
