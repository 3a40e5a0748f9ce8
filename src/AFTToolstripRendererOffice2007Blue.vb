''' <summary>
''' Toolstrip renderer that paints with the AFTColorTableOffice2007Blue color table.
''' </summary>
Public Class AFTToolstripRendererOffice2007Blue
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableOffice2007Blue)
    End Sub
End Class
