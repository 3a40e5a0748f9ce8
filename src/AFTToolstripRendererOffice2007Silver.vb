''' <summary>
''' Toolstrip renderer using AFTColorTableSilver, the same table as Office2010Silver.
''' </summary>
Public Class AFTToolstripRendererOffice2007Silver
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableSilver)
    End Sub
End Class
