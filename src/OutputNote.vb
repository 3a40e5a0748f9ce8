''' <summary>
''' Holds one note tied to an output grid cell: scenario, object type, grid tag, parameter ID and
''' instance, along with its text and display settings. BuildData writes the fields as one
''' comma-separated line. Carriage returns, line feeds and commas inside the text become the control
''' characters with codes 20, 21 and 22, commas in the font string become code 22, and the back
''' color is stored as an OLE color number. ParseData splits on commas, reverses these swaps for
''' fields 7 and 11, and returns 0 on success. It returns -1 when any field is missing or fails to
''' convert.
''' </summary>
Friend Class OutputNote
    Friend Property NoteUniqueID As Integer
    Friend Property NoteScenario As String
    Friend Property NoteObjectType As Integer
    Friend Property NoteGridTag As String
    Friend Property NoteTag As Integer
    Friend Property NoteParameterID As Integer
    Friend Property NoteParameterIDInstance As Integer
    Friend Property NoteText As String
    Friend Property NoteBackColor As Color
    Friend Property NoteWidth As Integer
    Friend Property NoteHeight As Integer
    Friend Property NoteFont As Font
    Friend Property NoteAlignment As HorizontalAlignment

    Private comma As String

    Friend Sub New()
        NoteScenario = ""
        NoteBackColor = SystemColors.Info
        NoteAlignment = HorizontalAlignment.Left
        comma = ","

        NoteFont = FORMMDI.Font

    End Sub
    Friend Sub New(ByVal CopyFrom As OutputNote)
        NoteScenario = ""
        NoteBackColor = SystemColors.Info
        NoteAlignment = HorizontalAlignment.Left
        comma = ","

        CopyMeFrom(CopyFrom)
    End Sub
    Public Overrides Function ToString() As String
        Dim s As String = ""
        s &= "NoteUniqueID: " & CStr(NoteUniqueID) & vbNewLine
        s &= "NoteScenario: " & NoteScenario & vbNewLine
        s &= "NoteObjectType: " & CStr(NoteObjectType) & vbNewLine
        s &= "NoteGridTag: " & NoteGridTag & vbNewLine
        s &= "NoteTag: " & CStr(NoteTag) & vbNewLine
        s &= "NoteParameterID: " & CStr(NoteParameterID) & vbNewLine
        s &= "NoteParameterIDInstance: " & CStr(NoteParameterIDInstance) & vbNewLine
        s &= "NoteText: " & NoteText & vbNewLine
        s &= "NoteBackColor: " & NoteBackColor.ToString & vbNewLine
        s &= "NoteWidth: " & CStr(NoteWidth) & vbNewLine
        s &= "NoteHeight: " & NoteHeight.ToString & vbNewLine
        s &= "NoteFont: " & FontToString(NoteFont) & vbNewLine
        s &= "NoteAlignment: " & NoteAlignment.ToString & vbNewLine
        Return s
    End Function

    Friend Sub CopyMeFrom(ByVal CopyFrom As OutputNote)
    End Sub

    Friend Function BuildData() As String
        Dim s As String = ""
        s &= CStr(NoteUniqueID)
        s &= comma & NoteScenario
        s &= comma & CStr(NoteObjectType)
        s &= comma & NoteGridTag
        s &= comma & CStr(NoteTag)
        s &= comma & CStr(NoteParameterID)
        s &= comma & CStr(NoteParameterIDInstance)

        s &= comma & NoteText.Replace(vbCr, Chr(20)).Replace(vbLf, Chr(21)).Replace(",", Chr(22))
        s &= comma & CStr(ColorTranslator.ToOle(NoteBackColor))
        s &= comma & CStr(NoteWidth)
        s &= comma & CStr(NoteHeight)
        s &= comma & FontToString(NoteFont).Replace(comma, Chr(22))
        s &= comma & CStr(CInt(NoteAlignment))
        Return s
    End Function

    Friend Function ParseData(ByRef DataString As String) As Integer
        Dim V() As String = DataString.Split(","c)
        Try
            NoteUniqueID = CInt(V(0))
            NoteScenario = CStr(V(1))
            NoteObjectType = CInt(V(2))
            NoteGridTag = CStr(V(3))
            NoteTag = CInt(V(4))
            NoteParameterID = CInt(V(5))
            NoteParameterIDInstance = CInt(V(6))

            NoteText = V(7).Replace(Chr(20), vbCr).Replace(Chr(21), vbLf).Replace(Chr(22), ","c)

            NoteBackColor = ColorTranslator.FromOle(CInt(V(8)))
            NoteWidth = CInt(V(9))
            NoteHeight = CInt(V(10))
            'font 11
            'alignment 12
            NoteFont = FontFromString(V(11).Replace(Chr(22), ","))
            NoteAlignment = CType(CInt(V(12)), HorizontalAlignment)
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Class
