''' <summary>
''' Toolstrip renderer using AFTColorTableSilver, the same table as Office2007Silver.
''' </summary>
Public Class AFTToolstripRendererOffice2010Silver
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableSilver)
    End Sub
End Class
