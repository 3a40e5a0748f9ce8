''' <summary>
''' Toolstrip renderer that paints with the RENVEVIAColorTableSystem color table.
''' </summary>
Public Class AFTToolstripRendererSystem
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New RENVEVIAColorTableSystem)
    End Sub
End Class
