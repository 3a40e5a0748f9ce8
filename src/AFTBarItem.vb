''' <summary>
''' Contract for a bar entry: caption, enabled, visible and delimiter flags, plus one attached
''' object.
''' </summary>
Public Interface AFTBarItem
    Property UserData() As Object
    Property Text() As String
    Property Enabled() As Boolean
    Property Visible() As Boolean
    Property Delimiter() As Boolean
End Interface
