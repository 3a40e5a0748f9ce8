''' <summary>
''' Pairs a name with a string value, both set by the constructor.
''' </summary>
Class CNFProperty
    Friend Name As String
    Friend Value As String
    Sub New(ByVal sName As String, ByVal sValue As String)
        Me.Name = sName
        Me.Value = sValue

    End Sub
End Class
