''' <summary>
''' Holds a named point whose X, Y and Z come from the constructor, while MovedX, MovedY, MovedZ and
''' pointCartesian stay zero until other code assigns them.
''' </summary>
Class CNFPoint
    Friend Property PointName As String
    Friend Property X As Single
    Friend Property Y As Single
    Friend Property Z As Single
    Friend Property MovedX As Single
    Friend Property MovedY As Single
    Friend Property MovedZ As Single
    Friend Property pointCartesian As Drawing.PointF
    Sub New(ByVal sPointName As String, ByVal xVal As Single, ByVal yVal As Single, ByVal zVal As Single)
        PointName = sPointName
        X = xVal
        Y = yVal
        Z = zVal
    End Sub
End Class
