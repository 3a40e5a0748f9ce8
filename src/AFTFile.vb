''' <summary>
''' Файл AFT
''' </summary>
Friend Class AFTFile

    ''' <summary>
    ''' Number and name are assigned only after the whole file is read, so after a failed load they
    ''' stay 0 and Nothing.
    ''' </summary>
    Private mNumber As Integer
    Friend ReadOnly Property Number As Integer
        Get
            Return Me.mNumber
        End Get
    End Property
    Private mName As String
    Friend ReadOnly Property Name As String
        Get
            Return Me.mName
        End Get
    End Property

    Private mCurrentLine As Integer
    Friend Property CurrentLine As Integer
        Get
            Return Me.mCurrentLine
        End Get
        Set(value As Integer)
            ' Values above the line count are clamped to the last index, so with 5 lines, 8
            ' becomes 4; a value equal to the count is stored as is and makes EOF true.
            If value > Me.Lines.Length Then
                Me.mCurrentLine = Lines.Length - 1
            Else
                Me.mCurrentLine = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Строки файла
    ''' </summary>
    Private mLines As String()
    Friend ReadOnly Property Lines As String()
        Get
            Return Me.mLines
        End Get
    End Property
    ''' <summary>
    ''' Словарь заголовков (в верхнем регистре), где ключ - это заголовок (String), значение - номер его строки (Integer)
    ''' </summary>
    Friend Headers As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' On any failure, including a duplicate header, the exception message goes to errorMsg and no
    ''' exception leaves the constructor; Lines then stays Nothing.
    ''' </summary>
    Public Sub New(filenum As Integer, path As String, ByRef errorMsg As String)
        Dim SR As IO.StreamReader = Nothing
        Try
            ' With Unicode enabled, the file is opened as UTF-16 only if it starts with the UTF-16
            ' byte order mark; a shorter file or any differing byte falls back to the system
            ' default encoding.
            If GeneralPref.FilesInUnicode Then
                Dim fileBytes = IO.File.ReadAllBytes(path)
                Dim preamble = System.Text.Encoding.Unicode.GetPreamble()
                Dim isFileAscii As Boolean = False
                If fileBytes.Length < preamble.Length Then
                    isFileAscii = True
                Else
                    For i As Integer = 0 To preamble.Length - 1
                        If preamble(i) <> fileBytes(i) Then
                            isFileAscii = True
                        End If
                    Next i
                End If
                If isFileAscii Then
                    SR = New IO.StreamReader(path, System.Text.Encoding.Default)
                Else
                    SR = New IO.StreamReader(path, System.Text.Encoding.Unicode)
                End If
            Else
                SR = New IO.StreamReader(path, System.Text.Encoding.Default)
            End If
            Dim list As New List(Of String)
            ' The non-Nothing seed lets the loop run once; it stops when ReadLine returns Nothing
            ' at end of stream.
            Dim currentLineText As String = " "
            Dim lineIndex As Integer = 0
            While CObj(currentLineText) IsNot Nothing
                currentLineText = SR.ReadLine
                If CObj(currentLineText) IsNot Nothing Then
                    list.Add(currentLineText.ToString)
                    ' Each line starting with "[" is indexed by its upper-cased, trimmed text; a
                    ' repeated header makes Add throw, which aborts the load.
                    If currentLineText.StartsWith("[") Then
                        ' Count - 1 is the index of the line just added.
                        Me.Headers.Add(ToUpperAFT(currentLineText).Trim, list.Count - 1)
                    End If
                End If
            End While
            SR.Close()
            Me.mLines = list.ToArray
            Me.mName = path
            Me.mCurrentLine = 0
            Me.mNumber = filenum
        Catch ex As Exception
            If SR IsNot Nothing Then SR.Close()
            errorMsg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Прочитать строку и передвинуть указатель
    ''' </summary>
    ''' <returns>Строка файла</returns>
    Public Function Readline() As String
        ' The caller must check EOF first, because reading at an index equal to the line count
        ' throws.
        Dim line As String = Me.mLines(Me.mCurrentLine)
        Me.mCurrentLine += 1
        Return line
    End Function
    Friend ReadOnly Property EOF As Boolean
        Get
            If Me.CurrentLine < Me.Lines.Length Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Найти вхождение и вернуть его номер строки
    ''' </summary>
    ''' <param name="s">Искомый текст</param>
    ''' <param name="part">Если True, ищется только начало строки</param>
    ''' <returns>номер строки (или -1, если строка не найдена)</returns>
    Friend Function Find(s As String, part As Boolean) As Integer
        If part Then
            ' Prefix mode returns the first matching key in dictionary enumeration order, and the
            ' search text is not trimmed here.
            For Each k As String In Me.Headers.Keys
                If ToUpperAFT(k).StartsWith(ToUpperAFT(s)) Then
                    ' The pointer lands on the header line itself, so the next Readline returns
                    ' the header.
                    Me.mCurrentLine = Me.Headers(k)
                    Return Me.mCurrentLine
                End If
            Next
            Return -1
        Else
            ' Exact mode upper-cases and trims the search text the same way keys were built, so
            ' "[abc] " matches the key "[ABC]".
            If Me.Headers.ContainsKey(ToUpperAFT(s).Trim) Then
                Me.mCurrentLine = Me.Headers(ToUpperAFT(s).Trim)
                Return Me.mCurrentLine
            Else
                Return -1
            End If
        End If
    End Function
    Public Sub Close()
        ' After this, any member that reads Lines can no longer be used.
        Me.mLines = Nothing
    End Sub
End Class
