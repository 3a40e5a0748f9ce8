''' <summary>
''' Toolstrip renderer that paints with the AFTColorTableOffce2003Olive color table.
''' </summary>
Public Class AFTToolstripRendererOffice2003Olive
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableOffce2003Olive)
    End Sub
End Class
