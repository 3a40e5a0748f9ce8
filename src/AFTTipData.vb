''' <summary>
''' Holds one tip's content: a title, a short description and a list of expandable sections, each
''' with a hint, image and description. The list is empty at construction.
''' </summary>
Public Class AFTTipData
    Public Property Title As String
    Public Property ShortDescription As String
    Public Property Expands As List(Of AFTTipExpandData)

    Public Sub New()
        Me.Expands = New List(Of AFTTipExpandData)
    End Sub

    Public Class AFTTipExpandData
        Public Property Hint As String
        Public Property Image As Image
        Public Property Description As String
    End Class
End Class
