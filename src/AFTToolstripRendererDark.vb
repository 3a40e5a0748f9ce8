''' <summary>
''' Toolstrip renderer that paints with the AFTColorTableDark color table.
''' </summary>
Public Class AFTToolstripRendererDark
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableDark)
    End Sub
End Class
