' Multiline, auto-resizing GoText carrying an extra string Tag.
Imports Northwoods.Go

Friend Class GoAFTText : Inherits GoText
    Friend Property Tag As String
    Public Sub New()
        MyBase.New()
        Me.AutoResizes = True
        Me.Multiline = True
    End Sub
End Class
