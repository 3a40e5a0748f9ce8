''' <summary>
''' Tool strip renderer painting with the AFTColorTableSystem color table.
''' </summary>
Public Class AFTToolstripRendererSystem
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableSystem)
    End Sub
End Class
