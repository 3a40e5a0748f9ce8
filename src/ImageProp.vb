Class ImageProp
    'Collection of rotations the icon must not use
    Friend Property BadRotations As New List(Of Integer) 'Collection

    'Text to draw along with it:
    Friend Property Text As String

    'Location on icon to draw:
    Friend Property Point As PointF

    'Font:
    Friend Property Font As Font

    Sub New(ByVal sRotations As String, ByVal sText As String)
        'Split the string.
        BadRotations.Clear()
        Dim parts() As String
        'Split
        If sRotations.Trim = "" Then
        Else
            parts = sRotations.Split(",")
            For Each s In parts
                Try
                    ' Entries that are not numbers are skipped.
                    BadRotations.Add(CInt(s))
                Catch ex As Exception
                End Try
            Next
        End If

        'Text to draw along with it:
        Try
            ' A blank label leaves Text and Font as Nothing.
            If sText.Trim = "" Then
            Else
                parts = sText.Split(",")
                Text = parts(0)
                Point = New PointF(CSng(parts(1)), CSng(parts(2)))
                ' The font text stores its commas as "~" so the comma split leaves it whole.
                ' Restore them before parsing.
                Font = CommonControls.FontFromString(parts(3).Replace("~", ","))
            End If
        Catch ex As Exception
            ' Fewer than four fields or a bad number ends here, replacing any field already set.
            Text = "xxx"
            Point = New PointF(0, 0)
            Font = New Font(FORMMDI.Font, FontStyle.Regular)
        End Try
    End Sub
End Class

Class IconAutoRotation
    Sub New(ByVal iIndex As Integer, ByVal iRotation As Integer)
        Index = iIndex
        Rotation = iRotation
    End Sub
    Friend Property Index As Integer
    Friend Property Rotation As Integer
End Class
