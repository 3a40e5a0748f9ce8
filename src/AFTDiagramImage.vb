' Go diagram image holding a reference to its parent junction view; painting defers unchanged to
' GoImage.
Imports Northwoods.Go

Friend Class AFTDiagramImage : Inherits GoImage
    Private mParent As AFTView_Junction
    Public Sub New(ByVal Parent As AFTView_Junction)
        MyBase.New()
        mParent = Parent
    End Sub
    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView)
        MyBase.Paint(g, view)
    End Sub
End Class
