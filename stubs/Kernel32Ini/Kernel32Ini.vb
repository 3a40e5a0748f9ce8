' Stand-in for the Windows INI functions of kernel32, GetPrivateProfileStringA and
' WritePrivateProfileStringA, which can't be had here (see README.md). Same parameter forms as the
' program's former Declare lines; it reads and writes the INI file named for real: [section] lines,
' key=value lines below them, names without case, values trimmed.
Imports System.IO
Imports System.Text

Public Module Kernel32Ini

    ''' <summary>
    ''' Puts the value of the key in the section of the file into lpReturnedString, or lpDefault when
    ''' the file, the section or the key is missing, cut to nSize - 1 characters; returns its length.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim Value As String = If(lpDefault, "").TrimEnd()
        Dim Lines As List(Of String) = ReadLines(lpFileName)
        Dim At As Integer = FindKey(Lines, FindSection(Lines, lpAppName), lpKeyName)
        If At >= 0 Then Value = Lines(At).Substring(Lines(At).IndexOf("="c) + 1).Trim()
        If Value.Length > nSize - 1 Then Value = Value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(Value)
        Return Value.Length
    End Function

    ''' <summary>
    ''' Sets the key in the section of the file to lpString, adding the section, the key or the file
    ''' where missing. lpString Nothing removes the key, lpKeyName Nothing the whole section. Returns 0
    ''' when the file can't be written, else 1.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim NewLine As String = Environment.NewLine
            If File.Exists(lpFileName) AndAlso File.ReadAllText(lpFileName).Contains(vbCrLf) Then NewLine = vbCrLf
            Dim Lines As List(Of String) = ReadLines(lpFileName)
            Dim SectionAt As Integer = FindSection(Lines, lpApplicationName)
            If lpKeyName Is Nothing Then
                If SectionAt >= 0 Then Lines.RemoveRange(SectionAt, SectionEnd(Lines, SectionAt) - SectionAt)
            Else
                Dim At As Integer = FindKey(Lines, SectionAt, lpKeyName)
                If lpString Is Nothing Then
                    If At >= 0 Then Lines.RemoveAt(At)
                ElseIf At >= 0 Then
                    Lines(At) = lpKeyName & "=" & lpString
                ElseIf SectionAt >= 0 Then
                    ' After the section's last line that isn't blank.
                    Dim EndAt As Integer = SectionEnd(Lines, SectionAt)
                    Do While EndAt > SectionAt + 1 AndAlso Lines(EndAt - 1).Trim() = ""
                        EndAt -= 1
                    Loop
                    Lines.Insert(EndAt, lpKeyName & "=" & lpString)
                Else
                    Lines.Add("[" & lpApplicationName & "]")
                    Lines.Add(lpKeyName & "=" & lpString)
                End If
            End If
            File.WriteAllText(lpFileName, String.Join(NewLine, Lines) & NewLine)
            Return 1
        Catch Ex As Exception When TypeOf Ex Is IOException OrElse TypeOf Ex Is UnauthorizedAccessException OrElse TypeOf Ex Is ArgumentException OrElse TypeOf Ex Is NotSupportedException
            Return 0
        End Try
    End Function

    ''' <summary>The file's lines; none when it is missing or can't be read.</summary>
    Private Function ReadLines(ByVal FileName As String) As List(Of String)
        Try
            If File.Exists(FileName) Then Return File.ReadAllLines(FileName).ToList()
        Catch Ex As Exception When TypeOf Ex Is IOException OrElse TypeOf Ex Is UnauthorizedAccessException
        End Try
        Return New List(Of String)
    End Function

    Private Function SectionName(ByVal Line As String) As String
        Line = Line.Trim()
        If Line.StartsWith("[") AndAlso Line.Contains("]") Then Return Line.Substring(1, Line.IndexOf("]"c) - 1).Trim()
        Return Nothing
    End Function

    ''' <summary>The line of the section's heading, or -1.</summary>
    Private Function FindSection(ByVal Lines As List(Of String), ByVal Section As String) As Integer
        If Section Is Nothing Then Return -1
        For I As Integer = 0 To Lines.Count - 1
            If String.Equals(SectionName(Lines(I)), Section.Trim(), StringComparison.OrdinalIgnoreCase) Then Return I
        Next
        Return -1
    End Function

    ''' <summary>The line after the section's last line: the next heading or the end.</summary>
    Private Function SectionEnd(ByVal Lines As List(Of String), ByVal SectionAt As Integer) As Integer
        Dim I As Integer = SectionAt + 1
        Do While I < Lines.Count AndAlso SectionName(Lines(I)) Is Nothing
            I += 1
        Loop
        Return I
    End Function

    ''' <summary>The line of the key within the section at SectionAt, or -1.</summary>
    Private Function FindKey(ByVal Lines As List(Of String), ByVal SectionAt As Integer, ByVal Key As String) As Integer
        If SectionAt < 0 OrElse Key Is Nothing Then Return -1
        For I As Integer = SectionAt + 1 To SectionEnd(Lines, SectionAt) - 1
            Dim Eq As Integer = Lines(I).IndexOf("="c)
            If Eq >= 0 AndAlso String.Equals(Lines(I).Substring(0, Eq).Trim(), Key.Trim(), StringComparison.OrdinalIgnoreCase) Then Return I
        Next
        Return -1
    End Function

End Module
