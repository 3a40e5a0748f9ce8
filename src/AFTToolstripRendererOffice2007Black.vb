''' <summary>
''' Toolstrip renderer using AFTColorTableBlack, the same table as Office2010Black.
''' </summary>
Public Class AFTToolstripRendererOffice2007Black
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New AFTColorTableBlack)
    End Sub
End Class
