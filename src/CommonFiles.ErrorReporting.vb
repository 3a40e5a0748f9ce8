Partial Module CommonFiles

    ''' <summary>
    ''' What an error handler does after HandleError: leave, run the failed step again, or go on.
    ''' </summary>
    Friend Enum ErrorAction
        Abort = 0
        TryAgain = 1
        Ignore = 2
        IgnoreAndLogException = 3
    End Enum

    ''' <summary>
    ''' Text describing the error in Err, for messages built by the error handlers.
    ''' </summary>
    Friend ReadOnly Property MsgString_ERROR As String
        Get
            Return "Error " & Err.Number & ": " & Err.Description
        End Get
    End Property

    ''' <summary>
    ''' Writes one line to the application log.
    ''' </summary>
    Friend Sub Outputlog(ByVal Text As String)
        Try
            My.Application.Log.WriteEntry(Now.ToString & " " & Text, TraceEventType.Information)
            My.Application.Log.DefaultFileLogWriter.Flush()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Logs the error in Err with the name of the procedure it happened in.
    ''' </summary>
    Friend Sub PrintErrorMessage(ByVal ProcedureName As String)
        Outputlog("Error in " & ProcedureName & ": " & MsgString_ERROR)
    End Sub

    ''' <summary>
    ''' Logs an error caught in a procedure of the given module.
    ''' </summary>
    Friend Sub HandleError(ByVal ProcedureName As String, ByVal ModuleName As String, ByVal Description As String, ByVal Number As Integer)
        Outputlog("Error " & Number & " in " & ModuleName & "." & ProcedureName & ": " & Description)
    End Sub

    ''' <summary>
    ''' Logs an error and, when ShowUser is set, lets the user choose to abort, try again or
    ''' ignore it. Without ShowUser the error is only logged and ignored.
    ''' </summary>
    Friend Function HandleError(ByVal ShowUser As Boolean, ByVal ProcedureName As String, ByVal Number As Integer, ByVal Description As String,
                                Optional ByVal ModuleName As String = "") As ErrorAction
        Dim where As String = If(ModuleName = "", ProcedureName, ModuleName & "." & ProcedureName)
        Outputlog("Error " & Number & " in " & where & ": " & Description)
        If Not ShowUser Then Return ErrorAction.IgnoreAndLogException
        Select Case MessageBox.Show("Error " & Number & " in " & where & ":" & vbCrLf & Description, AFTAppName, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error)
            Case DialogResult.Abort
                Return ErrorAction.Abort
            Case DialogResult.Retry
                Return ErrorAction.TryAgain
            Case Else
                Return ErrorAction.Ignore
        End Select
    End Function

    ''' <summary>
    ''' Tells the user about the error in Err and logs it.
    ''' </summary>
    Friend Sub ShowErrorMessage()
        Dim msg As String = MsgString_ERROR
        Outputlog(msg)
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Shows an error text to the user.
    ''' </summary>
    Friend Sub RENVEVIAMsgBox(ByVal Text As String)
        ShowMessage(Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Module
