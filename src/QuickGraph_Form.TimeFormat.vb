Partial Class QuickGraph_Form

    ''' <summary>
    ''' Reads a time shown in one of the clock formats (TimeFormatIndex 1 to 3, written by
    ''' Common_Mod.TimeDisplay as "[Ny ][Nd ][h:][m:]s") and returns it in Units. For example
    ''' "1d 02:00:30" in hours gives 26.008. Text that is not a time gives 0.
    ''' </summary>
    Private Function ConvertTimeFormat(ByVal FormatIndex As Integer, ByVal TimeText As String, ByVal Units As String) As Single
        Dim Seconds As Double = 0
        Try
            For Each Part As String In TimeText.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If Part.EndsWith("y") Then
                    Seconds += CDbl(Part.TrimEnd("y"c)) * 365 * OneDay
                ElseIf Part.EndsWith("d") Then
                    Seconds += CDbl(Part.TrimEnd("d"c)) * OneDay
                Else
                    ' The clock part counts from the right: seconds, minutes, then hours.
                    Dim Fields() As String = Part.Split(":"c)
                    Dim Scale As Double = 1
                    For i As Integer = Fields.Length - 1 To 0 Step -1
                        If Fields(i) <> "" Then Seconds += CDbl(Fields(i)) * Scale
                        Scale *= 60
                    Next i
                End If
            Next Part
        Catch ex As Exception
            Return 0
        End Try
        Return CSng(Seconds * Convert_From_seconds(Units))
    End Function

End Class
