' Stand-in for the online licence client: the record of one licensed feature.
''' <summary>A licence feature: its name, code, the licence field that holds its version, and state.</summary>
Public Class Feature

    Public Sub New(ByVal name As String, ByVal code As String, ByVal aaVersion As String, ByVal version As Single)
        Me.Name = name
        Me.Code = code
        Me.AAVersion = aaVersion
        Me.Version = version
    End Sub

    Public Property Name As String
    Public Property Code As String
    ''' <summary>The name of the licence field that holds this feature's licensed version.</summary>
    Public Property AAVersion As String
    Public Property Version As Single
    ''' <summary>The date up to which the feature is licensed regardless of version.</summary>
    Public Property DateOverride As Date
    ''' <summary>The usage transaction of the feature while it runs; 0 when none.</summary>
    Public Property TXNID As UInteger

End Class
