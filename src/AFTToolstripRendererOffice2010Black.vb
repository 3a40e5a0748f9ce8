''' <summary>
''' Toolstrip renderer using AFTColorTableBlack, the same table as Office2007Black.
''' </summary>
Public Class AFTToolstripRendererOffice2010Black
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableBlack)
    End Sub
End Class
