''' <summary>
''' Toolstrip renderer that paints with the AFTColorTableOffice2010Blue color table.
''' </summary>
Public Class AFTToolstripRendererOffice2010Blue
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableOffice2010Blue)
    End Sub
End Class
