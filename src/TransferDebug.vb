''' <summary>
''' Provides one routine that takes a string and branches on the global EXE_Mode flag.
''' </summary>
Module TransferDebug
    Public Sub DebugWriteline(s As String)
        If (GlobalDeclarations.EXE_Mode) Then
        Else
        End If
    End Sub
End Module
