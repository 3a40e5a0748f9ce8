''' <summary>
''' Holds one printable entry: its text, whether it is selected, two visibility flags and an
''' optional tab page that defaults to Nothing. The constructor copies each argument straight into
''' its matching property.
''' </summary>
Friend Class PrintInfo
#Region " Variables"
    Friend Property Text As String
    Friend Property Selected As Boolean
    Friend Property ShowBasedOnTab As Boolean
    Friend Property Show As Boolean
    Friend Property TabPage As RENVEVIATabPage
#End Region

#Region " Methods"
    Sub New(ByVal bText As String, ByVal bShowBasedOnTab As Boolean, ByVal bShow As Boolean, ByVal bSelected As Boolean, Optional ByVal cTabPage As RENVEVIATabPage = Nothing)
        Text = bText
        ShowBasedOnTab = bShowBasedOnTab
        Show = bShow
        Selected = bSelected
        TabPage = cTabPage
    End Sub
#End Region
End Class
