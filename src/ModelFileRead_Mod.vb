Imports ParametricDataDotNetStandard

Module ModelFileRead_Mod
    ''' <summary>
    ''' One shared table holds a single section at a time, and each LoadHeadingData or Put... call
    ''' replaces it. Slot 0 of FileDataName holds the count as text, and entries run from slot 1.
    ''' </summary>
    Private FileDataName() As String
    Private FileDataLine() As String
    ''' <summary>
    ''' Removed from every field by the Get...Data readers before the text is returned or converted.
    ''' </summary>
    Private Const UTF8_BYTEORDERMARK As String = "ï»¿"
    ''' <summary>
    ''' Keyed by the file number the caller chose. The indexer throws KeyNotFoundException for a
    ''' number that was never opened.
    ''' </summary>
    Friend AFTFiles As New SortedList(Of Integer, AFTFile)
    '------------------------------------------------------------------------------------------
    Friend Sub ReadNumberOfItemsLong(ByRef FileNum As Integer, ByRef DescriptionText As String,
                                ByRef NumberOfItemsLong As Integer, ByRef ErrFlag As Integer)
        'the DescriptionText is the name of a variable that is to be returned.
        'Typically this variable appears in a file as "DescriptionText = SomeValue"
        'it has to be followed by an equals sign and then another string for this Sub
        'to find the value.
        Dim TextLine As String, TestText As String
        Dim nEqual As Integer

        ErrFlag = 0
        ' Exactly one line is consumed whether or not it matches, so the name must be on the very
        ' next line. The name compare is exact and case-sensitive, unlike GetInputLine.
        TextLine = LineInput(FileNum)
        nEqual = TextLine.IndexOf("=")
        If nEqual = -1 Then
            ErrFlag = 1
            Exit Sub
        End If
        TestText = TextLine.Substring(0, nEqual).Trim
        If TestText <> DescriptionText Then
            ErrFlag = 1
            Exit Sub
        End If
        TextLine = TextLine.Substring(nEqual + 1).Trim
        ' CInt rounds .5 to even. Non-numeric text is caught here and reported as ErrFlag 1.
        Try
            NumberOfItemsLong = CInt(TextLine)
        Catch ex As Exception
            ErrFlag = 1
        End Try
    End Sub
    '--------------------------------------------------------------------------
    Private Sub EraseInputDataArrays()
        FileDataName = Nothing
        FileDataLine = Nothing
    End Sub
    '-------------------------------------------------------------- 
    Friend Sub FindHeading(ByRef FileNum As Integer, ByRef Heading As String,
                                ByRef ErrFlag As Integer, Optional ByRef AllowPartialMatch As Boolean = False,
                                Optional ByRef IsEncryptFile As Boolean = False)
        'AllowPartialMatch:   allows the heading to be at the start of a line, followed by
        'other stuff, rather than just a direct match with the heading
        Dim HeadFound As Integer = 0
        Dim LookFor As String, TestLine As String
        Dim ZStart As Integer, FullSearch As Boolean = False

        If String.IsNullOrWhiteSpace(Heading) Then
            ErrFlag = 3 'no heading specified 
            Exit Sub
        End If
        LookFor = ToUpperAFT(Heading)

        'we will do a search on the file.  If we don't find what we 
        'are looking for we will start to look in the beginning
        ZStart = Seek(FileNum)
        If EOF(FileNum) Then
            ZStart = 1
            FullSearch = True
        End If
        ErrFlag = 0
        Do Until ErrFlag Or HeadFound
            Seek(FileNum, ZStart)
            Do Until EOF(FileNum)
                If IsEncryptFile Then
                    TestLine = GetEncryptLine(FileNum, 1, ErrFlag)
                Else
                    TestLine = LineInput(FileNum)
                End If


                ' An exact match compares the whole trimmed line. A partial match accepts the
                ' heading anywhere in the line, not only at its start, so a longer heading or a
                ' data line containing it can match first. On success the file is left on the line
                ' after the heading.
                If ToUpperAFT(TestLine.Trim) = LookFor Then
                    HeadFound = True
                    Exit Do
                Else
                    If AllowPartialMatch Then
                        If Not ToUpperAFT(TestLine).IndexOf(LookFor) < 0 Then
                            HeadFound = True
                            Exit Do
                        End If
                    End If
                End If
            Loop
            If Not HeadFound Then
                If ZStart > 1 And Not FullSearch Then
                    'rewind and try again
                    ZStart = 1
                Else
                    ErrFlag = 1 'couldn't find the heading.
                    Exit Sub
                End If
            End If
        Loop
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Function GetBinaryLine(ByRef FileNum As Integer, ByRef ErrFlag As Integer) As String
        Dim LineOut As String
        Dim DByte As String, BytesToRead As Integer

        ' The handler is armed only when EXE_Mode is set; otherwise read errors reach the caller.
        If EXE_Mode Then On Error GoTo ErrHandler
        ErrFlag = 0
        If Loc(FileNum) >= LOF(FileNum) Then
            ErrFlag = 2  'end of file
            Exit Function
        End If
        'the first byte indicates how many bytes are to be read in
        DByte = InputString(FileNum, 1)

        BytesToRead = AFTtoAsc(DByte)
        DByte = InputString(FileNum, 1)
        If AFTtoAsc(DByte) <> 0 Then
            ErrFlag = 1
        End If
        LineOut = InputString(FileNum, BytesToRead)
        'If we read in double quotes as the first and last character of the string we will discard them.
        'This could be only if the data is tightly packed such that there are no units or no comman separators
        If LineOut.Length > 0 AndAlso AFTtoAsc(LineOut.Substring(0, 1)) = 34 AndAlso AFTtoAsc(LineOut.Substring(LineOut.Length - 1)) = 34 Then
            'if a double-quote marks we delete them.
            BytesToRead = LineOut.Length
            ' Example: the 5 bytes "abc" with quotes become abc, while a stored pair of quotes
            ' alone is kept as two quote characters.
            If BytesToRead > 2 Then 'just in case we have assigned a zero length string.  We don't want to ignore a zero length string
                LineOut = LineOut.Substring(1, BytesToRead - 2)
            End If
        End If
        Return LineOut
ErrHandler:
        ErrFlag = 1
        Exit Function
    End Function
    '-----------------------------------------------------------------------------------------
    Friend Function GetEncryptLine(ByRef FileNum As Integer, ByRef KeyID As Integer, ByRef ErrFlag As Integer) As String
        Dim LineOut As String, LineIn As String
        If EXE_Mode Then On Error GoTo ErrHandler
        ErrFlag = 0
        ' At end of file this returns Nothing with ErrFlag 2.
        If EOF(FileNum) Then
            ErrFlag = 2  'end of file
            Exit Function
        End If
        LineIn = LineInput(FileNum)
        ' Each line is decrypted on its own with the key for KeyID. A heading search and a section
        ' load on the same file must therefore both pass IsEncryptFile.
        LineOut = Crypt("D", GetKey(KeyID), LineIn)
        Return LineOut
ErrHandler:
        ErrFlag = 1
        Exit Function
    End Function
    '-----------------------------------------------------------------------------------------
    Friend Sub GetInputLine(ByRef VarName As String, ByRef LineNum As Integer,
                       ByRef DataLine As String, ByRef ErrLocation As String)
        'looks for VarName in list of available data names and sets LineNum to the array index.
        'If not found will return LineNum = 0
        Dim MaxLine As Integer, LineNum2 As Integer, i As Integer

        MaxLine = CLong(FileDataName(0), False)
        ' The search starts just after the LineNum passed in and wraps round to 1 once, so feeding
        ' back the returned LineNum steps through repeated names in order. With the name at slots
        ' 2 and 7, LineNum 2 returns 7, and LineNum 7 wraps and returns 2.
        LineNum2 = LineNum + 1
        If LineNum2 > MaxLine Then LineNum2 = 1
        LineNum = 0
        Do
            For i = LineNum2 To MaxLine
                ' Stored names went through ToUpperAFT when loaded, and VarName goes through it
                ' here, so both sides are compared in that form.
                If FileDataName(i) = ToUpperAFT(VarName) Then
                    LineNum = i
                    Exit For
                End If
            Next
            If LineNum = 0 And LineNum2 > 1 Then
                LineNum2 = 1
            Else
                Exit Do
            End If
        Loop
        ' When the name is not found DataLine is left as it was, so callers must test LineNum
        ' rather than the returned text.
        If LineNum = 0 Then
            ErrLocation = "Can't find variable name " & VarName
        Else
            DataLine = If(String.IsNullOrEmpty(FileDataLine(LineNum)), "", FileDataLine(LineNum).Trim)
        End If
    End Sub
    '------------------------------------------------------------------------------------------
    Friend Sub GetIntArray(ByRef DataLine As String, ByRef Strt As Integer, ByRef NumVals As Integer,
                           ByRef ArrName() As Integer, ByRef ErrFlag As Integer, ByRef ErrLocation As String, Optional ByRef AllowNullFields As Boolean = False)
        'Get an array of integers from a line of data.  Stops reading after the end of the line is reached
        'If NumVals is positive only NumVals values will be assigned, starting at Strt.  All other values in ArrName
        'should be set to zero before sending this subroutine.
        'If NumVals is negative then all data on the LIne will be assigned.  Need to make sure that ArrName is correctly
        'dimensioned before this is sent.
        Dim EndVal As Integer, IPos As Integer, i As Integer, WholeString As String
        Dim PriorLoc As String

        ErrFlag = 0
        ' ErrLocation comes in as a label for the data being read. It is built into the message on
        ' failure and set to "" on success.
        PriorLoc = ErrLocation
        IPos = 1
        i = Strt
        ' With NumVals > 0, exactly NumVals fields must be present, filling Strt to Strt + NumVals
        ' - 1, and extra fields on the line are ignored. Otherwise the fill runs to
        ' UBound(ArrName). A NumVals of 0 also fills to UBound, but a short line is then reported
        ' as an error.
        If NumVals > 0 Then
            EndVal = Strt + NumVals - 1
        Else
            EndVal = UBound(ArrName)
        End If
        For i = Strt To EndVal
            GetStringData(DataLine, IPos, sepTypeEnum.SepTypeComma, WholeString, ErrFlag, True)
            ' With AllowNullFields, an empty field such as the middle of "4,,6" leaves ArrName(i)
            ' unchanged and reading goes on. Without it, the empty field counts as the end of the
            ' line, so with NumVals < 0 only 1 value is read.
            If AllowNullFields And ErrFlag = -1 Then
                ErrFlag = 0
            Else
                If ErrFlag Then
                    If NumVals < 0 Then 'then an error means we are at the end of the line
                        ErrLocation = ""
                        ErrFlag = 0
                        ' Worked example with Strt 1, the line "4,5,6" and UBound 10: the fourth
                        ' call finds no field, so NumVals comes back as 3.
                        NumVals = i - Strt
                        Exit Sub
                    Else  'it is a real error because we were expecting more data on the line
                        ErrFlag = 1
                        ErrLocation = "Not enough data for " & PriorLoc
                        Exit Sub
                    End If
                End If
                ArrName(i) = CInteger(WholeString, False)
            End If
        Next
        If NumVals < 0 Then 'make sure we drop out with the correct number of values in the array
            NumVals = EndVal - Strt + 1
        End If
        ErrLocation = ""
    End Sub
    ''---------------------------------------------------------------------------------------------------
    Friend Sub PutLinesStored(ByRef NumLines As Integer, ByRef PutDataName() As String, ByRef PutDataLine() As String)
        'will add lines to the existing set of lines (Use ReturnLinesStored first, add the new Data and then put the new set back.
        Dim i As Integer

        If EXE_Mode Then On Error GoTo ErrHandler
        ReDimInputDataArrays(0)
        If NumLines > 25 Then ReDimInputDataArrays(NumLines)
        ' PutDataName and PutDataLine are read from index 1, matching the table. Names pass
        ' through ToUpperAFT and values are stored as given.
        For i = 1 To NumLines
            FileDataName(i) = ToUpperAFT(PutDataName(i))
            FileDataLine(i) = PutDataLine(i)
        Next
        FileDataName(0) = ToSTR(NumLines)
        Exit Sub
ErrHandler:
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub ReturnLinesStored(ByRef ReturnDataName As List(Of String), ByRef ReturnDataLine As List(Of String))
        Dim MaxLine As Integer, i As Integer
        If EXE_Mode Then On Error GoTo ErrHandler
        'returns file data lines read in by subroutine LoadHeadingData.  The subroutine
        'GetInputLine allows lines to be read from this saved line data
        MaxLine = CInteger(FileDataName(0))
        ' Appends to the lists without clearing them first. Names come back in their stored
        ' ToUpperAFT form.
        For i = 1 To MaxLine
            ReturnDataName.Add(FileDataName(i))
            ReturnDataLine.Add(FileDataLine(i))
        Next
        Exit Sub
ErrHandler:
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub ReturnLinesStoredAsLists(ByRef ReturnDataName As List(Of String), ByRef ReturnDataLine As List(Of String))
        Dim MaxLine As Integer, i As Integer
        If EXE_Mode Then On Error GoTo ErrHandler
        'returns file data lines read in by subroutine LoadHeadingData.  The subroutine
        'GetInputLine allows lines to be read from this saved line data.  It returns lists of data rather than
        'applying to arrays of data.
        MaxLine = CInteger(FileDataName(0))
        For i = 1 To MaxLine
            ReturnDataName.Add(FileDataName(i))
            ReturnDataLine.Add(FileDataLine(i))
        Next
        Exit Sub
ErrHandler:
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub PutLinesStoredAsLists(ByRef NumLines As Integer, ByRef PutDataName As List(Of String), ByRef PutDataLine As List(Of String))
        'will add lines to the existing set of lines (Use ReturnLinesStored first, add the new Data and then put the new set back.
        Dim i As Integer

        If EXE_Mode Then On Error GoTo ErrHandler
        ReDimInputDataArrays(0)
        If NumLines > 25 Then ReDimInputDataArrays(NumLines)
        For i = 1 To NumLines
            ' The lists are 0-based, so list item i - 1 lands in slot i.
            FileDataName(i) = ToUpperAFT(PutDataName(i - 1))
            FileDataLine(i) = PutDataLine(i - 1)
        Next
        FileDataName(0) = ToSTR(NumLines)
        Exit Sub
ErrHandler:
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub ReturnLinesStoredAsDictionary(ByRef ReturnData As Dictionary(Of String, String))
        'returns file data lines read in by subroutine LoadHeadingData as a Dictionary of strings.  The key is the variable name and the 
        'Value is the Line attached to that variable name.  Only the first line for each variable name is returned.
        Dim MaxLine As Integer, i As Integer
        If EXE_Mode Then On Error GoTo ErrHandler
        MaxLine = CInteger(FileDataName(0))
        For i = 1 To MaxLine
            ' The first line for a name wins, and keys already in ReturnData are kept, not
            ' overwritten.
            If Not ReturnData.ContainsKey(FileDataName(i)) Then
                ReturnData.Add(FileDataName(i), FileDataLine(i))
            End If
        Next
        Exit Sub
ErrHandler:
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub PutLinesStoredAsDictionary(ByRef NumLines As Integer, ByRef PutData As Dictionary(Of String, String))
        'will add lines to the existing set of lines (Use ReturnLinesStoredAsDictionary first, add the new Data and then put the new set back.
        'Variable/Line information is stored in the "PutData" Dictionary of strings
        Dim i As Integer

        If EXE_Mode Then On Error GoTo ErrHandler
        ReDimInputDataArrays(0)
        If NumLines > 25 Then ReDimInputDataArrays(NumLines)
        i = 1
        For Each KVP As KeyValuePair(Of String, String) In PutData
            FileDataName(i) = ToUpperAFT(KVP.Key)
            FileDataLine(i) = KVP.Value
            i += 1
        Next
        ' The stored count is NumLines as passed, not PutData.Count, so the two must agree for
        ' GetInputLine to see exactly these entries.
        FileDataName(0) = ToSTR(NumLines)
        Exit Sub
ErrHandler:
    End Sub
    '------------------------------------------------------------------
    Friend Sub GetLongArray(ByRef DataLine As String, ByRef Strt As Integer, ByRef NumVals As Integer,
                            ByRef ArrName() As Long, ByRef ErrFlag As Integer, ByRef ErrLocation As String)
        'Get an array of long integers from a line of data
        'If NumVals is positive only NumVals values will be assigned, starting at Strt.  All other values in ArrName
        'should be set to zero before sending this subroutine.
        'If NumVals is negative then all data on the Line will be assigned.  Need to make sure that ArrName is correctly
        'dimensioned before this is sent.
        Dim EndVal As Integer, IPos As Integer, i As Integer, WholeString As String
        Dim PriorLoc As String
        ErrFlag = 0
        PriorLoc = ErrLocation
        IPos = 1
        i = Strt
        If NumVals > 0 Then
            EndVal = Strt + NumVals - 1
        Else
            EndVal = UBound(ArrName)
        End If
        For i = Strt To EndVal
            GetStringData(DataLine, IPos, sepTypeEnum.SepTypeComma, WholeString, ErrFlag)
            If ErrFlag Then
                If NumVals < 0 Then 'then an error means we are at the end of the line
                    ErrLocation = ""
                    ErrFlag = 0
                    NumVals = i - Strt
                    Exit Sub
                Else  'it is a real error because we were expecting more data on the line
                    ErrFlag = 1
                    ErrLocation = "Not enough data for " & PriorLoc
                    Exit Sub
                End If
            End If
            ' Non-numeric text throws InvalidCastException out of this Sub, and .5 rounds to even.
            ArrName(i) = CType(WholeString, Long)
        Next
        If NumVals < 0 Then 'make sure we drop out with the correct number of values in the array
            NumVals = EndVal - Strt + 1
        End If
        ErrLocation = ""
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Function GetNumLinesRead() As Integer
        'returns the real number of lines of data read bt subroutine LoadHeadingData.  Use
        'this subroutine to cycle through GetInputLine calls.
        Return CInteger(FileDataName(0), False)
    End Function
    '------------------------------------------------------------------
    Friend Sub GetSingleArray(ByRef DataLine As String, ByRef Strt As Integer, ByRef NumVals As Integer,
                              ByRef ArrName() As Single, ByRef ErrFlag As Integer, ByRef ErrLocation As String)
        'Get an array of single-precision real numbers from a line of data
        'If NumVals is positive only NumVals values will be assigned, starting at Strt.  All other values in ArrName
        'should be set to zero before sending this subroutine.
        'If NumVals is negative then all data on the LIne will be assigned.  Need to make sure that ArrName is correctly
        'dimensioned before this is sent.
        Dim EndVal As Integer, IPos As Integer, i As Integer, WholeString As String
        Dim PriorLoc As String
        ErrFlag = 0
        PriorLoc = ErrLocation
        IPos = 1
        i = Strt
        If NumVals > 0 Then
            EndVal = Strt + NumVals - 1
        Else
            EndVal = UBound(ArrName)
        End If
        For i = Strt To EndVal
            GetStringData(DataLine, IPos, sepTypeEnum.SepTypeComma, WholeString, ErrFlag)
            If ErrFlag Then
                If NumVals < 0 Then 'then an error means we are at the end of the line
                    ErrLocation = ""
                    ErrFlag = 0
                    NumVals = i - Strt
                    Exit Sub
                Else  'it is a real error because we were expecting more data on the line
                    ErrFlag = 1
                    ErrLocation = "Not enough data for " & PriorLoc
                    Exit Sub
                End If
            End If
            ArrName(i) = CSingle(WholeString, True, False)
        Next
        If NumVals < 0 Then 'make sure we drop out with the correct number of values in the array
            NumVals = EndVal - Strt + 1
        End If
        ErrLocation = ""
    End Sub
    ''------------------------------------------------------------------
    Friend Sub GetStringArray(ByRef DataLine As String, ByRef Strt As Integer, ByRef NumVals As Integer,
                              ByRef ArrName() As String, ByRef ErrFlag As Integer, ByRef ErrLocation As String)
        'Get an array of strings from a line of data
        'If NumVals is positive only NumVals values will be assigned, starting at Strt.  All other values in ArrName
        'should be set to zero before sending this subroutine.
        'If NumVals is negative then all data on the LIne will be assigned.  Need to make sure that ArrName is correctly
        'dimensioned before this is sent.
        Dim EndVal As Integer, IPos As Integer, i As Integer, WholeString As String
        Dim PriorLoc As String
        ErrFlag = 0
        PriorLoc = ErrLocation
        IPos = 1
        i = Strt
        If NumVals > 0 Then
            EndVal = Strt + NumVals - 1
        Else
            EndVal = UBound(ArrName)
        End If
        For i = Strt To EndVal
            GetStringData(DataLine, IPos, sepTypeEnum.SepTypeComma, WholeString, ErrFlag)
            If ErrFlag Then
                If NumVals < 0 Then 'then an error means we are at the end of the line
                    ErrLocation = ""
                    ErrFlag = 0
                    NumVals = i - Strt
                    Exit Sub
                Else  'it is a real error because we were expecting more data on the line
                    ErrFlag = 1
                    ErrLocation = "Not enough data for " & PriorLoc
                    Exit Sub
                End If
            End If

            ' Fields arrive trimmed, since GetStringData trims by default.
            ArrName(i) = WholeString
        Next
        If NumVals < 0 Then 'make sure we drop out with the correct number of values in the array
            NumVals = EndVal - Strt + 1
        End If
        ErrLocation = ""
    End Sub
    '------------------------------------------------------------------
    Friend Sub LoadHeadingData(ByRef FileNum As Integer, ByRef Heading As String,
                               ByRef NumDataLines As Integer, Optional ByRef AllowPartialMatch As Boolean = False,
                               Optional ByRef IsEncryptFile As Boolean = False)
        '"loads" data it finds for a given heading.  Each line of data is stored
        'in an array and can be read by subsequent calls to read data in that
        'heading (GetDataLine).  Returns
        'the number of datalines it finds until it either hits
        'an EOF, a beginning square bracket, or some other heading
        Dim Temp As String
        Dim iFound As Integer, EndHead As Integer, ErrFlag As Integer
        Dim textline As String
        NumDataLines = 0
        ' The previous section is thrown away before the search, so a heading that is not found
        ' leaves an empty table rather than the old lines.
        Call EraseInputDataArrays()
        Call ReDimInputDataArrays(NumDataLines)
        Call FindHeading(FileNum, Heading, ErrFlag, AllowPartialMatch, IsEncryptFile)
        If ErrFlag > 0 Then Exit Sub
        '***Now the modfile pointer should be pointing at the line right after the heading
        EndHead = Seek(FileNum)
        If EOF(FileNum) Then
            NumDataLines = 0
            EndHead = 0
        Else

            If IsEncryptFile Then
                textline = GetEncryptLine(FileNum, 1, ErrFlag)
            Else
                textline = LineInput(FileNum)
            End If
            ' The section ends only at a line whose very first character is "["; an indented
            ' bracket does not end it. For encrypted files the test is made on the decrypted text.
            Do Until Not String.IsNullOrEmpty(textline) AndAlso textline.Substring(0, 1) = "["
                ' Grows the table before slot NumDataLines + 1 would fall past the end. With 25
                ' lines stored and an upper bound of 25, the arrays grow to 50.
                If NumDataLines >= UBound(FileDataName) Then
                    Call ReDimInputDataArrays(NumDataLines)
                End If
                iFound = If(String.IsNullOrEmpty(textline), -1, textline.IndexOf("="))
                ' Lines with no "=" or with "=" as the first character are skipped and not
                ' counted, so blank lines use no slot.
                If iFound >= 1 Then
                    NumDataLines = NumDataLines + 1
                    FileDataName(NumDataLines) = ToUpperAFT(textline.Substring(0, iFound).Trim)
                    FileDataLine(NumDataLines) = textline.Substring(iFound + 1).Trim
                End If
                ' The position is taken before the next read. After the loop the file is put back
                ' at the start of the line that ended the section, normally the next "[" heading,
                ' so a later FindHeading or GetNextLine still sees that line. At end of file
                ' EndHead is 0 and no seek is made.
                EndHead = Seek(FileNum)
                If EOF(FileNum) Then
                    EndHead = 0
                    Exit Do
                End If
                If IsEncryptFile Then
                    textline = GetEncryptLine(FileNum, 1, ErrFlag)
                Else
                    textline = LineInput(FileNum)
                End If
            Loop
            ' Slot 0 holds the line count as text, and Str puts a leading space before a positive
            ' number. Data starts at slot 1.
            FileDataName(0) = Str(NumDataLines)
            If EndHead > 0 Then
                Seek(FileNum, EndHead)
            End If
        End If
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Sub ReadXYValues(ByVal DataLine As String, ByRef XValue As Single, ByRef YValue As Single, ByRef ErrLocation As String)
        'Gets two single values (x and y) from a single line of data.
        'subroutines should be rewritten to take advantage of this subroutine when applicable
        Dim ErrFlag As Integer, IPos As Integer

        IPos = 1
        Call GetSingleData(DataLine, IPos, sepTypeEnum.SepTypeComma, XValue, ErrFlag)
        If ErrFlag Then  'problem with the data.
        ElseIf Not ErrFlag Then
            ' XValue may already have been changed when reading Y fails. Both values are
            ' comma-separated, as in "1.5, 2.0".
            Call GetSingleData(DataLine, IPos, sepTypeEnum.SepTypeComma, YValue, ErrFlag)
            If ErrFlag = 0 Then
                ErrLocation = ""
                Exit Sub
            End If
        End If
        ErrLocation = "Can't determine x and y values for " & ErrLocation
    End Sub
    '-----------------------------------------------------------------------------------------
    Private Sub ReDimInputDataArrays(ByRef NumElements As Integer)
        Dim ZSize As Integer
        ' Calling with 0 makes a fresh, empty table with slots 0 to 25. Any larger count keeps the
        ' stored entries and grows both arrays to NumElements + 25, so 30 gives slots 0 to 55.
        ZSize = NumElements + 25
        If ZSize > 25 Then
            ReDim Preserve FileDataName(ZSize)
            ReDim Preserve FileDataLine(ZSize)
        Else
            ReDim FileDataName(ZSize)
            ReDim FileDataLine(ZSize)
        End If
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Sub SplitValueAndUnits(ByRef DataLine As String, ByRef Value As Single, ByRef Units As String, ByRef ErrLocation As String)
        'Gets two values from a datastring - typically a number followed by a units type.
        Dim ErrFlag As Integer, IPos As Integer

        IPos = 1
        GetSingleData(DataLine, IPos, sepTypeEnum.SepTypeComma, Value, ErrFlag)
        If ErrFlag Then  'problem with the data.
        ElseIf Not ErrFlag Then
            ' The units must follow a comma. "12.5,in" succeeds, but "12.5" alone fails because
            ' the units read starts past the end.
            GetStringData(DataLine, IPos, sepTypeEnum.SepTypeComma, Units, ErrFlag)
            If ErrFlag = 0 Then
                ErrLocation = ""
                Exit Sub
            End If
        End If
        ErrLocation = "Can't determine value and units for " & ErrLocation
    End Sub
    '------------------------------------------------------------------
    Friend Function GetNextLine(ByRef FileNum As Integer) As String

        'sends lines from the input file structure.
        Dim TempString As String
        'First check for EOF
        If EOF(FileNum) Then
            ' Callers compare against the sentinels "*$*EOF" and "*$*[" as exact strings. A
            ' heading line is consumed, so the reader is already past it on return.
            Return "*$*EOF"
        End If
        'Next see whether we are at a new heading group
        TempString = LineInput(FileNum)
        If Not String.IsNullOrEmpty(TempString) AndAlso TempString.Substring(0, 1) = "[" Then
            Return "*$*["
        End If

        Return TempString.Trim
    End Function
    '-----------------------------------------------------------------------------------------
    Friend Sub GetStringData(ByVal WholeLine As String, ByRef IPos As Integer,
                             ByVal SeparatorType As sepTypeEnum, ByRef ReturnString As String, ByRef ErrFlag As Integer, Optional ByRef TrimString As Boolean = True)
        'Given a character string, a starting position, and a separator character, 
        'we will locate either the end of the string
        'if it is the last separator or the next separator
        'The string between the separators is
        'returned as ReturnString.  This string is trimmed if TrimString is set.
        'On return the starting position for searching for the next separator is returned
        'as the first position after the first (if found) separator character.
        Dim ISep As Integer
        Dim SepChar As String, LngLine As Integer

        ' ErrFlag 1 means IPos is past the end of the line and there are no more fields. ErrFlag
        ' -1 means an empty field between two separators.
        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        ' IPos is 1-based. A value of 0 is read as 1 and is not range-checked, so an empty line
        ' with IPos 0 returns "" with ErrFlag 0, while IPos 1 on the same line gives ErrFlag 1.
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            Exit Sub
        End If

        ' Worked example on "3,,5". The first call gives "3" and IPos 3. The second finds the
        ' separator at 3 and returns "" with ErrFlag -1 and IPos 4. The third gives "5" and IPos
        ' 6, and a fourth gives ErrFlag 1. A trailing separator, as in "3,4,", therefore yields no
        ' empty last field; the next call just gets ErrFlag 1.
        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            'we did not find another separator so we take everything left of the end of line marker
            ReturnString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            'this line will put the current position to just after the end of the line
            'so that a 18th access of a 17 field string will try to read beyond the string length
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            ReturnString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            IPos = ISep + 1
        Else
            'what to do if the string is just a separator
            IPos = ISep + 1
            ReturnString = ""
            ErrFlag = -1
        End If
        ' Trimming happens after the split, so a field of only blanks, as in "3, ,5", comes back
        ' as "" with ErrFlag 0, not -1.
        If TrimString Then ReturnString = Trim(ReturnString)
    End Sub
    '-------------------------------- 
    Friend Sub GetLongData(WholeLine As String, ByRef IPos As Integer,
                               ByVal SeparatorType As sepTypeEnum, ByRef ReturnLong As Long, ByRef ErrFlag As Integer)

        'Returns long integer
        Dim ISep As Integer, TempString As String
        Dim SepChar As String, LngLine As Integer
        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            Exit Sub
        End If

        ' An empty field or one past the end leaves ReturnLong unchanged, so only ErrFlag tells
        ' the caller. CLng rounds .5 to even, so "2.5" gives 2 and "3.5" gives 4, and non-numeric
        ' text throws InvalidCastException.
        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            TempString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            ReturnLong = CLng(TempString)
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            TempString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            ReturnLong = CLng(TempString)
            IPos = ISep + 1
        Else
            IPos = ISep + 1 'what to do if the string is just a separator
            ErrFlag = -1
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Friend Sub GetSingleData(WholeLine As String, ByRef IPos As Integer,
                             ByVal SeparatorType As sepTypeEnum, ByRef ReturnSingle As Single, ByRef ErrFlag As Integer)
        'given a character string, a starting position, and a separator character, 
        'we will locate either the end of the string
        'if it is the last separator or the next separator
        'The string between the separators is
        'returned as a single.
        'On return the starting position for searching for the next separator is returned
        'as the first position after the first (if found) separator character.

        Dim ISep As Integer, TempString As String
        Dim SepChar As String, LngLine As Integer

        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            Exit Sub
        End If
        ' An empty field or one past the end leaves ReturnSingle unchanged; callers must check
        ' ErrFlag.
        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            TempString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            ReturnSingle = CSingle(TempString, True, False)
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            TempString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            ReturnSingle = CSingle(TempString, True, False)
            IPos = ISep + 1
        Else
            IPos = ISep + 1 'what to do if the string is just a separator
            ErrFlag = -1
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Friend Sub GetIntegerData(ByVal WholeLine As String, ByRef IPos As Integer,
                              ByVal SeparatorType As sepTypeEnum, ByRef ReturnInt As Integer, ByRef ErrFlag As Integer)
        'similar as above but returns an integer

        Dim ISep As Integer, TempString As String
        Dim SepChar As String, LngLine As Integer
        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            ' Past the end ReturnInt is set to 0, but an empty field leaves it unchanged.
            ReturnInt = 0
            Exit Sub
        End If

        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            TempString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            ReturnInt = CInteger(TempString, False)
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            TempString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            ReturnInt = CInteger(TempString, False)
            IPos = ISep + 1
        Else
            IPos = ISep + 1 'what to do if the string is just a separator
            ErrFlag = -1
        End If
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Sub GetDoubleData(ByVal WholeLine As String, ByRef IPos As Integer,
                             ByVal SeparatorType As sepTypeEnum, ByRef ReturnDouble As Double, ByRef ErrFlag As Integer)
        'similar as above but returns a double

        Dim ISep As Integer, TempString As String
        Dim SepChar As String, LngLine As Integer
        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            Exit Sub
        End If

        ' An empty field or one past the end leaves ReturnDouble unchanged; callers must check
        ' ErrFlag.
        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            TempString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            ReturnDouble = CDouble(TempString, True, False)
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            TempString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            ReturnDouble = CDouble(TempString, True, False)
            IPos = ISep + 1
        Else
            IPos = ISep + 1 'what to do if the string is just a separator
            ErrFlag = -1
        End If
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Sub GetBooleanData(ByVal WholeLine As String, ByRef IPos As Integer,
                              ByVal SeparatorType As sepTypeEnum, ByRef ReturnBoolean As Boolean, ByRef ErrFlag As Integer)
        'similar as above but returns a Boolean
        'This can have problems.  For type True the CBoolean function returns true if 
        'the value is a non-zero number.  So if the data line has "-1.0" then CBoolean
        'returns FALSE.
        Dim ISep As Integer, TempString As String
        Dim SepChar As String, LngLine As Integer
        ErrFlag = 0
        SepChar = GetSepTypeCharacter(SeparatorType)
        LngLine = Len(WholeLine)
        If IPos = 0 Then
            IPos = 1
        ElseIf IPos < 0 Or IPos > LngLine Then
            ErrFlag = 1
            Exit Sub
        End If

        ISep = InStr(IPos, WholeLine, SepChar)
        If ISep = 0 Then 'at the end of the line
            TempString = Right(WholeLine, LngLine - IPos + 1).Replace(UTF8_BYTEORDERMARK, "")
            ReturnBoolean = CBoolean(TempString)
            IPos = LngLine + 1
        ElseIf ISep > IPos Then
            TempString = Mid(WholeLine, IPos, ISep - IPos).Replace(UTF8_BYTEORDERMARK, "")
            ReturnBoolean = CBoolean(TempString)
            IPos = ISep + 1
        Else
            IPos = ISep + 1 'what to do if the string is just a separator
            ErrFlag = -1
        End If
    End Sub
    '----------------------------------------------------------
    Friend Sub ReadNumberOfItems(ByRef FileNum As Integer, ByRef DescriptionText As String,
                                 ByRef NumberOfItems As Integer, ByRef ErrFlag As Integer, Optional ByRef IsEncryptFile As Boolean = False)
        'the DescriptionText is the name of a variable that is to be returned.
        'Typically this variable appears in a file as "DescriptionText = SomeValue"
        'it has to be followed by an equals sign and then another string for this Sub
        'to find the value.
        Dim TextLine As String, TestText As String
        Dim nEqual As Integer

        ' Every failure ends with ErrFlag 1, including an encrypted read at end of file that
        ' returns Nothing. A line that does not match is still consumed.
        Try
            ErrFlag = 0
            If IsEncryptFile Then
                TextLine = GetEncryptLine(FileNum, 1, ErrFlag)
            Else
                TextLine = LineInput(FileNum)
            End If
            nEqual = TextLine.IndexOf("=")
            If nEqual = -1 Then
                ErrFlag = 1
                Exit Sub
            End If
            TestText = TextLine.Substring(0, nEqual).Trim
            If TestText <> DescriptionText Then
                ErrFlag = 1
                Exit Sub
            End If
            TextLine = TextLine.Substring(nEqual + 1).Trim
            NumberOfItems = CInteger(TextLine, False)
        Catch ex As Exception
            ErrFlag = 1
            Exit Sub
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------
    Friend Function GetStringAfterEqualSign(ByRef WholeLine As String) As String
        'assumes there is an equals sign and reads whatever is after it.  Whitespace is trimmed
        Dim iEqual As Integer
        'look for an equals sign in the string
        iEqual = WholeLine.IndexOf("=")
        ' Splits at the first "=", so "a = b = c" gives "b = c". No "=", or an "=" as the last
        ' character, gives "".
        If iEqual = -1 Or iEqual + 1 = WholeLine.Length Then
            Return ""
        Else
            Return WholeLine.Substring(iEqual + 1).Trim
        End If
    End Function
    Friend Function GetFieldPosition(ByRef DataLine As String, ByVal SepType As Integer, ByRef FieldNum As Integer, ByRef ErrFlag As Integer, Optional ByRef IPos As Integer = 1) As Integer
        'returns the number of characters into the string at which the field position is found
        'for a field that is preceded by commas, Set Septype = sepTypeEnum.SepTypeComma.  Otherwise sepTypeEnum.sepTypeSpace for Space delimited
        'CheckSonusString can be run on the DataLine first to ensure a clean string
        'begins checking at the character position IPos, Default is the start of the string.
        'IPos also gets updated with each field read, so that further fields can be read starting
        'with the next field after the last one read.
        Dim X As Integer, ReturnString As String
        ' Skips FieldNum - 1 fields: in "10,20,30" with FieldNum 3 this returns 7, and FieldNum 1
        ' returns IPos unchanged. ErrFlag reflects only the last skipped field.
        For X = 1 To FieldNum - 1
            GetStringData(DataLine, IPos, SepType, ReturnString, ErrFlag)
            'since we are only reading the data above we will ignore the results.
        Next X

        Return IPos
    End Function
    '-----------------------------------------------------------------------------------
    Friend Function GetFieldAtPosition(ByVal DataLine As String, ByVal IPos As Integer, ByVal SepChar As String) As Integer
        'returns the field number at a character position in the string.  The calling rountine sets the separator character and the
        'string.
        'returns a field number of at least 1, even if the position is less than the first separator in the string.
        Dim X As Integer, FieldNum As Integer : FieldNum = 1
        'easier way to do this is to simply count the number of separator characters up until IPos and ad 1 to it.
        If IPos >= DataLine.Length Then IPos = DataLine.Length - 1
        ' Counts separators among the first IPos characters, 0-based, and adds 1, so "a,b,c" with
        ' IPos 3 gives 2. An empty line gives 1.
        For X = 0 To IPos - 1 'this will still work if IPos = 1 is the start of the string as desired.
            If DataLine.Substring(X, 1) = SepChar Then FieldNum = FieldNum + 1
        Next
        Return FieldNum
    End Function

#Region "AFTFile code"
    ''' <summary>
    ''' Mimics VB's original LineInput function but works with the AFTFile class instead.
    ''' </summary>
    ''' <param name="filenum"></param>
    ''' <returns></returns>
    Public Function NewLineInput(filenum As Integer) As String
        Try
            ' Any failure, including an unopened FileNum, is logged and gives Nothing rather than
            ' an exception.
            Return AFTFiles(filenum).Readline
        Catch ex As Exception
            WriteLog(ex)
        End Try
        Return vbNullString
    End Function
    ''' <summary>
    ''' Mimics VB's original EOF function but works with the AFTFile class instead.
    ''' </summary>
    ''' <param name="filenum"></param>
    ''' <returns></returns>
    Public Function NewEOF(filenum As Integer) As Boolean
        Return AFTFiles(filenum).EOF
    End Function
    Friend Sub NEWReadNumberOfItemsLong(ByRef FileNum As Integer, ByRef DescriptionText As String,
                                ByRef NumberOfItemsLong As Integer, ByRef ErrFlag As Integer)
        'the DescriptionText is the name of a variable that is to be returned.
        'Typically this variable appears in a file as "DescriptionText = SomeValue"
        'it has to be followed by an equals sign and then another string for this Sub
        'to find the value.
        Dim TextLine As String, TestText As String
        Dim nEqual As Integer

        ErrFlag = 0
        TextLine = NewLineInput(FileNum)
        nEqual = If(TextLine Is Nothing, -1, TextLine.IndexOf("="))
        If nEqual = -1 Then
            ErrFlag = 1
            Exit Sub
        End If
        TestText = TextLine.Substring(0, nEqual).Trim
        If TestText <> DescriptionText Then
            ErrFlag = 1
            Exit Sub
        End If
        TextLine = TextLine.Substring(nEqual + 1).Trim
        NumberOfItemsLong = CInt(TextLine)
    End Sub
    Friend Sub NEWFindHeading(ByRef FileNum As Integer, ByRef Heading As String,
                                ByRef ErrFlag As Integer, Optional ByRef AllowPartialMatch As Boolean = False,
                                Optional ByRef IsEncryptFile As Boolean = False)
        'AllowPartialMatch:   allows the heading to be at the start of a line, followed by
        'other stuff, rather than just a direct match with the heading

        If String.IsNullOrWhiteSpace(Heading) Then
            ErrFlag = 3 'no heading specified 
            Exit Sub
        Else
            ''If not found ErrFlag returns a 1.  
            ''If found the file number is set at the next line and ErrFlag is 0
            ErrFlag = 0
            Try
                ' Find returning -1 means not found, and any other result counts as found. A file
                ' number that was never opened throws, which ends here as ErrFlag 1. The headings of an
                ' encrypted file are not in Headers, so its lines are decrypted as GetEncryptLine does
                ' and compared the way Find compares them.
                If IsEncryptFile Then
                    ErrFlag = -1
                    For i As Integer = 0 To AFTFiles(FileNum).Lines.Length - 1
                        Dim TestLine As String = ToUpperAFT(Crypt("D", GetKey(1), AFTFiles(FileNum).Lines(i))).Trim
                        If TestLine = ToUpperAFT(Heading).Trim OrElse (AllowPartialMatch AndAlso TestLine.StartsWith("[") AndAlso TestLine.StartsWith(ToUpperAFT(Heading))) Then
                            AFTFiles(FileNum).CurrentLine = i
                            ErrFlag = i
                            Exit For
                        End If
                    Next
                Else
                    ErrFlag = AFTFiles(FileNum).Find(ToUpperAFT(Heading), AllowPartialMatch)
                End If
                If ErrFlag = -1 Then
                    ErrFlag = 1
                Else
                    ErrFlag = 0
                    AFTFiles(FileNum).CurrentLine += 1
                End If
            Catch ex As Exception
                ErrFlag = 1
            End Try
        End If
    End Sub
    Friend Function NEWGetEncryptLine(ByRef FileNum As Integer, ByRef KeyID As Integer, ByRef ErrFlag As Integer) As String
        Dim LineOut As String, LineIn As String
        If EXE_Mode Then On Error GoTo ErrHandler
        ErrFlag = 0
        If NewEOF(FileNum) Then
            ErrFlag = 2  'end of file
            Exit Function
        End If
        LineIn = NewLineInput(FileNum)
        LineOut = Crypt("D", GetKey(KeyID), LineIn)
        Return LineOut
ErrHandler:
        ErrFlag = 1
        Exit Function
    End Function
    ''' <summary>
    ''' Finds a heading and loads the data on that heading from the lines
    ''' immediately below the heading.  If partial matches are allowed the search will stop
    ''' with the first entry that's found.  This can include sub-headings and other lines containing
    ''' the heading as part of the line.  Otherwise only complete matches will be found.
    ''' By default, partial matches are not considered since the search goes through the entire file.
    ''' However, if partial matches are allowed based on the entry in this file
    ''' this should be used.
    ''' </summary>
    ''' <param name="FileNum"></param>
    ''' <param name="Heading"></param>
    ''' <param name="NumDataLines"></param>
    ''' <param name="AllowPartialMatch"></param>
    ''' <param name="IsEncryptFile"></param>
    ''' <param name="WasHeadingFound"></param>
    Friend Sub NEWLoadHeadingData(ByRef FileNum As Integer, ByRef Heading As String,
                               ByRef NumDataLines As Integer, Optional ByRef AllowPartialMatch As Boolean = False,
                               Optional ByRef IsEncryptFile As Boolean = False, Optional ByRef WasHeadingFound As Boolean = True)
        '"loads" data it finds for a given heading.  Each line of data is stored
        'in an array and can be read by subsequent calls to read data in that
        'heading (GetDataLine).  Returns
        'the number of datalines it finds until it either hits
        'an EOF, a beginning square bracket, or some other heading
        Dim Temp As String
        Dim iFound As Integer, EndHead As Integer, ErrFlag As Integer
        Dim textline As String
        NumDataLines = 0
        Call EraseInputDataArrays()
        Call ReDimInputDataArrays(NumDataLines)
        ' A heading that is not found leaves an empty table, NumDataLines 0 and WasHeadingFound
        ' False.
        Call NEWFindHeading(FileNum, Heading, ErrFlag, AllowPartialMatch, IsEncryptFile)
        If ErrFlag > 0 Then
            WasHeadingFound = False 'throws a negative message back. 
            Exit Sub
        End If
        WasHeadingFound = True
        '***Now the modfile pointer should be pointing at the line right after the heading
        EndHead = AFTFiles(FileNum).CurrentLine
        If IsEncryptFile Then
            textline = NEWGetEncryptLine(FileNum, 1, ErrFlag)
        Else
            textline = NewLineInput(FileNum)
        End If
        Do Until Not String.IsNullOrEmpty(textline) AndAlso textline.Substring(0, 1) = "["
            If NumDataLines >= UBound(FileDataName) Then
                Call ReDimInputDataArrays(NumDataLines)
            End If
            iFound = If(String.IsNullOrEmpty(textline), -1, textline.IndexOf("="))
            If iFound >= 1 Then
                NumDataLines = NumDataLines + 1
                FileDataName(NumDataLines) = ToUpperAFT(textline.Substring(0, iFound).Trim)
                FileDataLine(NumDataLines) = textline.Substring(iFound + 1).Trim
            End If
            'This is the current line pointer and after checking for partial matches shows the current line as being after
            'the match when a partial line is matched.
            EndHead = AFTFiles(FileNum).CurrentLine
            If NewEOF(FileNum) Then
                Exit Do
            End If
            If IsEncryptFile Then
                textline = NEWGetEncryptLine(FileNum, 1, ErrFlag)
            Else
                textline = NewLineInput(FileNum)
            End If
        Loop
        FileDataName(0) = Str(NumDataLines)
        If EndHead > 0 Then
            AFTFiles(FileNum).CurrentLine = EndHead
        End If
    End Sub
    Friend Function NEWGetNextLine(ByRef FileNum As Integer) As String

        'sends lines from the input file structure.
        Dim TempString As String
        'First check for EOF
        If NewEOF(FileNum) Then
            Return "*$*EOF"
        End If
        'Next see whether we are at a new heading group
        TempString = NewLineInput(FileNum)
        If TempString IsNot Nothing AndAlso TempString.Length > 0 AndAlso TempString.Substring(0, 1) = "[" Then
            Return "*$*["
        End If

        Return TempString.Trim
    End Function
    Friend Sub NEWReadNumberOfItems(ByRef FileNum As Integer, ByRef DescriptionText As String,
                                 ByRef NumberOfItems As Integer, ByRef ErrFlag As Integer, Optional ByRef IsEncryptFile As Boolean = False)
        'the DescriptionText is the name of a variable that is to be returned.
        'Typically this variable appears in a file as "DescriptionText = SomeValue"
        'it has to be followed by an equals sign and then another string for this Sub
        'to find the value.
        Dim TextLine As String, TestText As String
        Dim nEqual As Integer

        Try
            ErrFlag = 0
            If IsEncryptFile Then
                TextLine = NEWGetEncryptLine(FileNum, 1, ErrFlag)
            Else
                TextLine = NewLineInput(FileNum)
            End If
            nEqual = TextLine.IndexOf("=")
            If nEqual = -1 Then
                ErrFlag = 1
                Exit Sub
            End If
            TestText = TextLine.Substring(0, nEqual).Trim
            If TestText <> DescriptionText Then
                ErrFlag = 1
                Exit Sub
            End If
            TextLine = TextLine.Substring(nEqual + 1).Trim
            NumberOfItems = CInteger(TextLine, False)
        Catch ex As Exception
            WriteLog(ex)
            ErrFlag = 1
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Mimics VB's original FreeFile function but works with the AFTFile class instead.
    ''' </summary>
    ''' <returns></returns>
    Public Function newFreeFile() As Integer
        ' Returns the count of registered files, so it gives 2 after 0 and 1 are opened. That
        ' number is free only while the keys run 0, 1, 2 without gaps, and NewFileClose leaves
        ' entries in place, so closed numbers still count.
        Return AFTFiles.Count
    End Function
    ''' <summary>
    ''' Mimics VB's original FileOpen function but works with the AFTFile class instead.
    ''' </summary>
    ''' <param name="FileNum"></param>
    ''' <param name="ProjectPathName"></param>
    Public Function NewFileOpen(FileNum As Integer, ProjectPathName As String, Optional m As Object = Nothing, Optional n As Object = Nothing, Optional o As Object = Nothing, Optional p As Object = Nothing) As String
        Dim TempFile As AFTFile = Nothing
        Try
            Dim WarnMessage As String = ""
            TempFile = New AFTFile(FileNum, ProjectPathName, WarnMessage)
            ' An existing entry under FileNum is replaced by the new reader.
            If AFTFiles.ContainsKey(FileNum) Then
                AFTFiles(FileNum) = TempFile
            Else
                AFTFiles.Add(FileNum, TempFile)
            End If

            ' An empty result means the file opened without warnings. On failure the exception
            ' message is returned and AFTFiles is not changed.
            Return WarnMessage
        Catch ex As Exception
            WriteLog(ex)
            Return ex.Message
        End Try
    End Function
    Public Function NewFileOK(FileNum As Integer, Optional m As Object = Nothing, Optional n As Object = Nothing, Optional o As Object = Nothing, Optional p As Object = Nothing) As Boolean
        Try
            ' True only when an entry exists and its Number matches FileNum. A missing key throws
            ' and gives False, and a mismatch falls through to the default False.
            If FileNum = AFTFiles(FileNum).Number Then Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function NewFileClose(FileNum As Integer, Optional m As Object = Nothing, Optional n As Object = Nothing, Optional o As Object = Nothing, Optional p As Object = Nothing) As Boolean
        Try
            ' The entry stays in AFTFiles after Close.
            AFTFiles(FileNum).Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
End Module
