Partial Module SolveMod
    ''' <summary>
    ''' Logs the pending error (Err) with the caller's location code and shows it to the user.
    ''' </summary>
    Private Sub ShowErrMessage(ByVal LocationCode As Integer)
        Dim Text As String = "Error " & Err.Number & " (" & LocationCode & "): " & Err.Description
        Outputlog(Text)
        ShowMessage(Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
End Module
