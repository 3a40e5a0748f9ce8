''' <summary>
''' One property line of a PCF component, split into its keyword and the rest of the line.
''' </summary>
Class PCFProperty
    Friend Name As String
    Friend Value As String
    ''' <summary>
    ''' Stores both strings as given; Value is kept as text.
    ''' </summary>
    Sub New(ByVal sName As String, ByVal sValue As String)
        Me.Name = sName
        Me.Value = sValue
    End Sub
End Class
