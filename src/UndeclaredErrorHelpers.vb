''' <summary>
''' Error and log helpers that the program's code calls by name but that were declared nowhere.
''' Each writes to the application log through CommonFiles.Outputlog; the ones whose names say
''' they show or display an error also tell the user through the program's ShowMessage.
''' </summary>
Friend Module UndeclaredErrorHelpers

    ''' <summary>Logs an error number and description, with the line it happened on when known.</summary>
    Friend Sub ProgramErr(ByVal Number As Integer, ByVal Description As String, Optional ByVal LineNumber As Integer = 0, Optional ByVal Source As Object = Nothing)
        Outputlog("Error " & Number & ": " & Description & If(LineNumber <> 0, " (line " & LineNumber & ")", ""))
    End Sub

    ''' <summary>Logs the given texts (a leading Boolean flag is left out of the line).</summary>
    Friend Sub WriteToLogFile(ByVal First As Object, Optional ByVal Second As String = "", Optional ByVal Third As String = "")
        Dim Text As String = If(TypeOf First Is Boolean, "", CStr(First))
        For Each Part As String In {Second, Third}
            If Part <> "" Then Text = If(Text = "", Part, Text & " - " & Part)
        Next
        Outputlog(Text)
    End Sub

    ''' <summary>Logs the error in E (or in Err) with the place it happened.</summary>
    Friend Sub ErrorMessage(ByVal Where As String, Optional ByVal E As ErrObject = Nothing)
        If E Is Nothing Then E = Err()
        Outputlog("Error " & E.Number & " in " & Where & ": " & E.Description)
    End Sub

    ''' <summary>Logs the error in E and shows it to the user.</summary>
    Friend Sub DisplayGeneralError(ByVal Where As String, ByVal E As ErrObject)
        ErrorMessage(Where, E)
        ShowMessage("Error " & E.Number & " in " & Where & ": " & E.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>Logs the error in Err and shows it to the user.</summary>
    Friend Sub ShowError(ByVal Where As String)
        DisplayGeneralError(Where, Err())
    End Sub

    ''' <summary>Logs the error in Err and shows it to the user.</summary>
    Friend Sub HandleTheError(ByVal Where As String)
        DisplayGeneralError(Where, Err())
    End Sub

    ''' <summary>Tells the user an unexpected error happened in the named procedure, and logs it.</summary>
    Friend Sub UnexpectedErrorMsg(ByVal Where As String)
        DisplayGeneralError(Where, Err())
    End Sub

    ''' <summary>Logs the given parts (module, procedure, index, Err ...) as one line.</summary>
    Friend Sub LogError(ByVal ParamArray Parts() As Object)
        Dim Text As String = "Error"
        For Each Part As Object In Parts
            If TypeOf Part Is ErrObject Then
                Text &= " " & CType(Part, ErrObject).Number & ": " & CType(Part, ErrObject).Description
            Else
                Text &= " " & CStr(Part)
            End If
        Next
        Outputlog(Text)
    End Sub

    ''' <summary>Writes a line to the debug output.</summary>
    Friend Sub WriteDebug(ByVal Text As String)
        System.Diagnostics.Debug.WriteLine(Text)
    End Sub

    ''' <summary>Logs the message and shows it the way the MsgBox call it stands in for would.</summary>
    Friend Sub WrtieAFTErrorToLogIfActive(ByVal Message As String, Optional ByVal Style As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As String = "")
        Outputlog(Message)
        MsgBox(Message, Style, Title)
    End Sub

    ''' <summary>Logs an error with the procedure of the given stack frame.</summary>
    Friend Sub WriteToErrorLogFile(ByVal Description As String, ByVal Number As Integer, Optional ByVal Frame As System.Diagnostics.StackFrame = Nothing)
        Dim Where As String = ""
        If Frame IsNot Nothing AndAlso Frame.GetMethod() IsNot Nothing Then Where = " in " & Frame.GetMethod().Name
        Outputlog("Error " & Number & Where & ": " & Description)
    End Sub

    ''' <summary>Shows a warning to the user and logs it.</summary>
    Friend Sub WarningBox(ByVal Message As String)
        Outputlog(Message)
        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

End Module
