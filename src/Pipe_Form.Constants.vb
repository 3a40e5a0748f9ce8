Partial Friend Class Pipe_Form

    ' Text put in a box that is cleared.
    Private Const cEmptyString As String = ""

End Class
