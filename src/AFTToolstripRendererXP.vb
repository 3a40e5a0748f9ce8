''' <summary>
''' Toolstrip renderer that paints with the RENVEVIAColorTableXP color table.
''' </summary>
Public Class AFTToolstripRendererXP
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New RENVEVIAColorTableXP)
    End Sub
End Class
