''' <summary>
''' Toolstrip renderer that paints with the AFTColorTableOffice2003Blue color table.
''' </summary>
Public Class AFTToolstripRendererOffice2003Blue
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableOffice2003Blue)
    End Sub
End Class
