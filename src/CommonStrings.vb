Module CommonStrings

    ''' <summary>
    ''' With useUserOverride False and en-US fixed, ToUpperAFT and ToLowerAFT give the same result
    ''' whatever the user's regional settings, e.g. for the Turkish dotted i.
    ''' </summary>
    Dim CultureInfoObj As New System.Globalization.CultureInfo("en-US", False)

    ''' <summary>
    ''' Codes not listed return Nothing, so callers must allow for a null message.
    ''' </summary>
    Friend Function AwkError(ByVal ErrNum As Integer) As String
        Select Case ErrNum
            Case EnumAWKError.AWKERROR_CANNOT_OPEN_FILE
                Return "Cannot open file."
            Case EnumAWKError.AWKERROR_LINE_TOO_LONG
                Return "Line too long."
            Case EnumAWKError.AWKERROR_FIELD_TOO_LONG
                Return "Field too long."
            Case EnumAWKError.AWKERROR_FIELD_2BIG, EnumAWKError.AWKERROR_FIELD_NEGATIVE
                Return "Invalid field index."
            Case EnumAWKError.AWKERROR_SYNTAX_ERROR
                Return "Syntax error."
            Case EnumAWKError.AWKERROR_UNRECOGNISED_VARIABLE
                Return "Unrecognized variable."
            Case EnumAWKError.AWKERROR_UNBALANCED_BRACKETS
                Return "Unbalanced brackets."
            Case EnumAWKError.AWKERROR_DIV_BY_ZERO
                Return "Division by zero."
            Case EnumAWKError.AWKERROR_ARG_DOMAIN_ERROR
                Return "Argument domain error."
            Case EnumAWKError.AWKERROR_ARG_SINGULARITY
                Return "Argument has singularity."
            Case EnumAWKError.AWKERROR_OVERFLOW
                Return "Overflow."
            Case 13, 14, 15, 16
                Return "Unknown error."
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' 0 or a negative count gives "#,##0", and 3 gives "#,##0.000". The separators shown follow
    ''' the culture in effect at format time.
    ''' </summary>
    Friend Function BuildFormatString(ByVal NumDecPlaces As Integer) As String

        Dim LocalFormat As String
        Dim LCount As Integer

        LocalFormat = "#,##0"
        If NumDecPlaces > 0 Then
            LocalFormat = LocalFormat + "."
            For LCount = 1 To NumDecPlaces
                LocalFormat = LocalFormat + "0"
            Next LCount
        End If

        Return LocalFormat

    End Function

    ''' <summary>
    ''' UnitStyle and NumDecPlaces are by reference but not changed. Unless UnitStyle is ucnone, its
    ''' numeric value is used as a power-of-ten divisor: a style of value 3 turns 1234567 into
    ''' 1234.567, shown as "1,234.57" with NumDecPlaces 2 in an en-US culture. NumDecPlaces -1 uses
    ''' UseFormat exactly as given.
    ''' </summary>
    Friend Function FormatCostValue(ByVal CostValue As Single, ByRef UnitStyle As ComponentData.unitstyleEnum, ByRef NumDecPlaces As Integer, Optional ByRef UseFormat As String = "") As String

        Dim LocalFormat As String
        Dim LCount As Integer

        ' When EXE_Mode is set, a runtime error below is skipped and the next statement runs, so a
        ' partial result can come back; otherwise errors reach the caller. The same pattern recurs
        ' in most routines here.
        If EXE_Mode Then On Error Resume Next

        If UnitStyle <> ComponentData.unitstyleEnum.ucnone Then
            CostValue = CostValue / 10 ^ UnitStyle
        End If

        If NumDecPlaces = -1 Then
            LocalFormat = UseFormat
        Else
            LocalFormat = "#,##0"
            If NumDecPlaces > 0 Then
                LocalFormat = LocalFormat + "."
                For LCount = 1 To NumDecPlaces
                    LocalFormat = LocalFormat + "0"
                Next LCount
            End If
        End If

        Return Format(CostValue, LocalFormat)

    End Function

    ''' <summary>
    ''' LocalObj is late bound and needs Width and TextWidth in the same units as the margins. An
    ''' empty or whitespace-only input sets StringToFit to "" and leaves InAndRemainingLine as it
    ''' was.
    ''' </summary>
    Friend Sub BreakStringToFit(ByRef LocalObj As Object, ByRef InAndRemainingLine As String, ByRef StringToFit As String, Optional ByRef LeftMargin As Integer = 0, Optional ByRef RightMargin As Integer = 0)

        'Purpose: Given string InAndRemainingLine, returns StringToFit, the
        'part of the line that just fits within the width of LocalObj (less
        'the margins), and leaves the text remaining after StringToFit in
        'InAndRemainingLine.

        Dim LineWidth As Integer
        Dim NumChar As Integer
        Dim InAndPastLen As Integer
        Dim DoSearch As Boolean

        ' Find space to split from the beginning
        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrWhiteSpace(InAndRemainingLine) Then
            StringToFit = ""
            Exit Sub
        End If

        ' NumChar is a width in those units, not a character count.
        NumChar = LocalObj.Width - LeftMargin - RightMargin

        LineWidth = LocalObj.TextWidth(InAndRemainingLine)
        If LineWidth <= NumChar Then
            StringToFit = InAndRemainingLine
            InAndRemainingLine = ""
            Exit Sub
        End If

        ' As a starting point, assume that the probable length
        ' of the in-and-past string will be the right string's
        ' width to the average character width - and then a little
        ' extra to hopefully guarantee that it is too long (so the
        ' first test changes it to less.)
        InAndPastLen = Int(NumChar / LineWidth * InAndRemainingLine.Length) + 10
        ' Example: a width of 100 for text 250 wide and 50 characters long gives Int(100 / 250 *
        ' 50) + 10 = 30 characters as the first guess, capped at the text length.
        If InAndPastLen > InAndRemainingLine.Length Then InAndPastLen = InAndRemainingLine.Length

        'Make sure the text from the start through
        'the last character that fits isn't too long.
        DoSearch = False
        ' Each pass cuts the prefix back to its last space and tests the width; when it is too
        ' wide, one character is dropped so the next pass finds the space before. If no space is
        ' left in the prefix, the prefix is taken as is, so a word wider than the line is cut
        ' inside the word without a width test.
        Do
            If InAndPastLen >= 0 Then
                StringToFit = InAndRemainingLine.Substring(0, InAndPastLen)
                InAndPastLen = FindNthCharacterOccurrence(StringToFit, " ", -1)
            End If
            If InAndPastLen = -1 Then
                ' Entire line fits.
                InAndPastLen = StringToFit.Length
                DoSearch = True
            Else
                ' Test this length.
                StringToFit = StringToFit.Substring(0, InAndPastLen).Trim
                ' Make sure this fits by testing its width.
                LineWidth = LocalObj.TextWidth(StringToFit)
                If LineWidth <= NumChar Then
                    DoSearch = True
                Else
                    ' It doesn't fit. Remove another character.
                    InAndPastLen = InAndPastLen - 1
                End If
            End If
        Loop Until DoSearch

        ' The remainder starts at the cut, and trimming removes the space the break was made at.
        InAndRemainingLine = RightX(InAndRemainingLine, InAndPastLen)
        InAndRemainingLine = InAndRemainingLine.Trim

    End Sub

    Friend Function IsExactNumberFoundInStr(ByVal InString As String, ByVal CheckNum As String) As Boolean

        ' InString - string to search in
        ' CheckNum - string to search for
        Dim ExactNumFoundFlag As Boolean
        Dim FoundPos As Integer

        If EXE_Mode Then On Error Resume Next

        ExactNumFoundFlag = True

        If String.IsNullOrEmpty(InString) Or String.IsNullOrEmpty(CheckNum) Then
            Return False
        End If

        ' Find number
        FoundPos = InString.IndexOf(CheckNum)
        If FoundPos = -1 Then
            ExactNumFoundFlag = False
            Exit Function
        End If

        Do
        ' If found, check that if "precede" character exists, it is not a number
        If FoundPos > 0 Then
            If IsNumeric(InString.Substring(FoundPos - 1, 1)) Then
                ExactNumFoundFlag = False
            End If
        End If

        ' Check if "follow" character is in range or not a number if it is
        FoundPos = FoundPos + CheckNum.Length
        If FoundPos < InString.Length Then
            ' Check for number
            If IsNumeric(InString.Substring(FoundPos, 1)) Then
                ExactNumFoundFlag = False
            End If
        Else
            If FoundPos > InString.Length Then
                ExactNumFoundFlag = False
            End If
        End If

        If ExactNumFoundFlag Then Return True
        ExactNumFoundFlag = True
        FoundPos = InString.IndexOf(CheckNum, FoundPos - CheckNum.Length + 1)
        Loop While FoundPos <> -1
        Return False

    End Function

    ''' <summary>
    ''' The whole part ends at the first space, or at the first "-" when there is no space. A "-" at
    ''' position 0 is a sign, not a separator: "3/4" gives 0.75 and "-3/4" gives -0.75.
    ''' </summary>
    Friend Function ConvertFractionStr(ByVal LocalFraction As String) As Single

        Dim NumCharPos As Integer
        Dim NumSingle As Single
        Dim DemSingle As Single

        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(LocalFraction) Then Return 0.0!

        LocalFraction = LocalFraction.Trim

        ' Check for whole number from first char up to first space
        ConvertFractionStr = 0.0!
        NumCharPos = LocalFraction.IndexOf(" ")
        If NumCharPos = -1 Then
            NumCharPos = LocalFraction.IndexOf("-")
        End If

        Dim UseWholeStr As String
        Dim ValidNumFlag As Boolean
        Dim ThousandSepFlag As Boolean

        If NumCharPos >= 1 Then
            UseWholeStr = LocalFraction.Substring(0, NumCharPos)
            ValidNumFlag = False
            ThousandSepFlag = False
            ConvertFractionStr = CSingle(UseWholeStr, ValidNumFlag, ThousandSepFlag)
            LocalFraction = RightX(LocalFraction, NumCharPos + 1)
        End If

        ' Now that whole number has been removed, do main set up of vars, etc.
        NumCharPos = LocalFraction.IndexOf("/")
        If NumCharPos >= 1 Then
            ' Seperate on the division sign
            Dim UseSingleStr As String
            UseSingleStr = LocalFraction.Substring(0, NumCharPos)

            ValidNumFlag = False
            ThousandSepFlag = False
            NumSingle = CSingle(UseSingleStr, ValidNumFlag, ThousandSepFlag)
            UseSingleStr = RightX(LocalFraction, NumCharPos + 1)

            ValidNumFlag = False
            ThousandSepFlag = False
            DemSingle = CSingle(UseSingleStr, ValidNumFlag, ThousandSepFlag)
            ' Single division does not throw, so a zero denominator gives infinity (or NaN for
            ' 0/0) instead of an error.
            ConvertFractionStr += (NumSingle / DemSingle)
        Else
            ' No number divided by number in string, so just
            ' return number as is
            ValidNumFlag = False
            ThousandSepFlag = False
            ConvertFractionStr = CSingle(LocalFraction, ValidNumFlag, ThousandSepFlag)
        End If

    End Function

    ''' <summary>
    ''' Prints LeadingChars and the text around IPos with "^|^" marking the position. Debug.Print
    ''' output appears only in builds with DEBUG defined.
    ''' </summary>
    Friend Sub dbgPrintString(ByRef IPos As Integer, ByRef LocalString As String, Optional ByRef LOffset As Integer = 20, Optional ByRef ROffset As Integer = 60, Optional ByRef LeadingChars As String = "")

        Dim LocalLen As Integer
        Dim OutputString As String
        Dim OutputLen As Integer
        Dim StartLIndex As Integer

        LocalLen = If(String.IsNullOrEmpty(LocalString), 0, LocalString.Length)

        ' Create left side of string
        If LOffset < IPos Then
            StartLIndex = LOffset
        Else
            StartLIndex = IPos
        End If

        ' Create right side of string (if any)
        If ROffset + IPos > LocalLen Then
            OutputLen = LocalLen - IPos
        Else
            OutputLen = ROffset
        End If

        ' Check for error condition
        If IPos >= 0 And IPos <= LocalLen Then
            ' Valid position - create output string
            OutputString = LeadingChars
            If IPos >= StartLIndex And StartLIndex > 0 Then
                OutputString = OutputString + LocalString.Substring(IPos - StartLIndex, StartLIndex - 1)
            End If
            OutputString = OutputString + "^|^"
            If OutputLen > 0 Then OutputString = OutputString + LocalString.Substring(Math.Max(IPos - 1, 0), OutputLen)
        Else
            ' Error
            If String.IsNullOrEmpty(LocalString) Then
                OutputString = LeadingChars + "*** error: string is Null or Empty - pos = " + ToSTR(IPos)
            Else
                OutputString = LeadingChars + LocalString.Substring(IPos - StartLIndex, StartLIndex - 1) + " **** error: beyond of string - length =" + ToSTR(LocalLen) + " pos = " + ToSTR(IPos)
            End If

        End If
        ' Send or print output string
        Debug.Print(OutputString)

    End Sub

    ''' <summary>
    ''' Prints both strings at their current read positions, prefixed "S: " and "P: ", so the two
    ''' lines can be read one above the other.
    ''' </summary>
    Friend Sub dbgScenarioStringCompare(ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String)

        Const LOffset As Integer = 20
        Const ROffset As Integer = 60
        dbgPrintString(IPos, ScenarioString, LOffset, ROffset, "S: ")
        dbgPrintString(ParentPos, ParentString, LOffset, ROffset, "P: ")

    End Sub

    ''' <summary>
    ''' Returns the items joined by "|", each followed by the divider: ComboIndex 1 with
    ''' AlternateList 0 gives "Replace With|Add|". Combo indexes and AlternateList values with no
    ''' case give "". Item text comes from GetGEPipeGridComboListText, so GetGEPipeGridComboListEnum
    ''' can map a chosen item back.
    ''' </summary>
    Friend Function FillGEPipeGridComboLists(ByVal ComboIndex As Integer, Optional ByVal AlternateList As Integer = 0) As String

        ' Alternate List - specfies an alternate list to use  (ex. List currently depends on other values in a row)
        Dim Divider As String
        Dim ComboStr As String
        Divider = "|"

        ComboStr = ""
        ' Fill control with list
        Select Case ComboIndex
            Case 1
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select
            Case 2
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select
            Case 3
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select

            Case 4
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(3) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select

            Case 6
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select
            Case 8
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(9) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 9
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(10) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(11) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 10
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(9) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 15
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(10) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 11
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(10) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(11) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 12
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(10) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(11) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 13
                ComboStr = ComboStr + GetGEPipeGridComboListText(1) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(13) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(5) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(10) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(11) + Divider
                ComboStr = ComboStr + GetGEPipeGridComboListText(12) + Divider
            Case 14
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                End Select
            ' ComboIndex 5 has no AlternateList 1 list, so that combination returns "".
            Case 5
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEPipeGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEPipeGridComboListText(4) + Divider
                End Select
        End Select
        ' Return Value
        FillGEPipeGridComboLists = ComboStr
        Exit Function

    End Function

    ''' <summary>
    ''' Right-aligns InputVal in a field NumPlaces wide, or as wide as MaxValue's text when MaxValue
    ''' is non-zero: 7 with MaxValue 250 gives "  7". Values as long as the field or longer come
    ''' back unpadded and untruncated, and a minus sign counts toward the length.
    ''' </summary>
    Friend Function FormatIntValue(ByRef InputVal As Integer, ByRef NumPlaces As Integer, Optional ByRef MaxValue As Integer = 0) As String

        Dim CountVal As Integer
        Dim ResultString As String
        Dim FormattedString As String
        Dim NumCharToUse As Integer

        ResultString = ToSTR(InputVal)
        CountVal = If(String.IsNullOrEmpty(ResultString), 0, ResultString.Length)

        ' Find length for formating result
        If MaxValue = 0 Then
            NumCharToUse = NumPlaces
        Else
            NumCharToUse = ToSTR(MaxValue).Length
        End If

        If CountVal >= NumCharToUse Then
            ' No formatting necessary
            Return ResultString
        End If

        ' Pad on left with spaces
        FormattedString = "".PadLeft(NumCharToUse)
        ' Mid is 1-based: a width of 5 and "42" write from position 4, giving "   42".
        Mid(FormattedString, NumCharToUse - CountVal + 1) = ResultString

        ' Return result
        Return FormattedString

    End Function

    ''' <summary>
    ''' Indexes 6 to 8, and any index outside 0 to 13, return Nothing.
    ''' </summary>
    Friend Function GetGEPipeGridComboListText(ByVal TextIndex As Integer) As String

        ' NOTE:  These strings must match the strings in the form design which are used
        ' to select the strings in the Edit Box.  This makes deleting and adding text values in ComboListText 
        ' simpler.

        Select Case TextIndex
            Case 0
                Return "Replace With"
            Case 1
                Return "Replace All"
            Case 2
                Return "Add"
            Case 3
                Return "Update"
            Case 4
                Return "Remove"
            Case 5
                Return "Data Application"
            Case 9
                Return "Convection Data"
            Case 10
                Return "Conductivity Data"
            Case 11
                Return "Thickness"
            Case 12
                Return "HT Area Ratio"
            Case 13
                Return "--------------------"
        End Select
        Return Nothing

    End Function

    ''' <summary>
    ''' The last matching index wins, and text with no match returns 0, the same value as "Replace
    ''' With". An empty ComboText equals Nothing under VB string comparison, so it matches the
    ''' unassigned indexes 6 to 8 and returns 8.
    ''' </summary>
    Friend Function GetGEPipeGridComboListEnum(ByVal ComboText As String) As Integer

        Dim Index As Integer

        ' Find combo list enum based on sting
        ' Loop though enumerations starting with enum that represents first number to
        ' test
        For Index = 0 To 13
            If ComboText = GetGEPipeGridComboListText(Index) Then GetGEPipeGridComboListEnum = Index
        Next

    End Function

    ''' <summary>
    ''' ReplaceStringWithString trims the text first, so the result is trimmed even when StripString
    ''' is not found: " a-b " with "-" gives "ab".
    ''' </summary>
    Friend Function StripCharacter(ByVal TextString As String, ByRef StripString As String) As String
        Return ReplaceStringWithString(TextString, StripString, "", False)
    End Function

    ''' <summary>
    ''' With no argument or an empty one, ProjectName is used. The cut is at the last "." anywhere
    ''' in the string, so "a.b.c" gives "a.b", and a path whose folder name has a dot but whose file
    ''' name has none is cut inside the folder name. With no "." at all the string comes back
    ''' unchanged.
    ''' </summary>
    Friend Function FileNameWithoutExtension(Optional ByVal FileName As String = "") As String

        ' Fine last "." and return string before - treats it like file extension or
        ' sub version specification which follows project name.
        Dim LocalString As String
        Dim StringLen As Integer
        Dim ChrPos As Integer
        Dim LocalChar As String
        Dim LoopIndex As Integer

        If String.IsNullOrEmpty(FileName) Then
            LocalString = ProjectName
        Else
            LocalString = FileName
        End If

        StringLen = LocalString.Length
        LoopIndex = -1

        ' Find the "." searching from end of string
        For ChrPos = StringLen - 1 To 0 Step -1
            LocalChar = LocalString.Substring(ChrPos, 1)
            If LocalChar = "." Then
                LoopIndex = ChrPos
                Exit For
            End If
        Next

        ' Build result string - either everything before the
        ' last "." or the entire string
        If LoopIndex >= 0 Then LocalString = LocalString.Substring(0, LoopIndex)

        ' Return final result
        Return LocalString

    End Function

    ''' <summary>
    ''' StartPos is 0-based. "abc def" from 0 gives "abc", and from 3, where the space sits at
    ''' StartPos, gives "". With no space or line break, the rest of the string is returned.
    ''' </summary>
    Friend Function GetStringBeforeDelimiter(ByVal InString As String, Optional ByVal StartPos As Integer = 0) As String

        Dim DelimiterAt As Integer
        Dim SpaceFoundAt As Integer
        Dim NewlineFoundAt As Integer

        ' Function finds first delimiter (or end of line) after the optional given
        ' position string and returns values before this delimiter
        If String.IsNullOrEmpty(InString) Then Return ""

        ' Find first space/newline after StartPos
        SpaceFoundAt = InString.IndexOf(" ", StartPos)
        NewlineFoundAt = InString.IndexOf(vbCrLf, StartPos)

        If SpaceFoundAt >= 0 And NewlineFoundAt >= 0 Then
            ' Use the one (space or newline) that comes first
            DelimiterAt = Minimum(SpaceFoundAt, NewlineFoundAt)
        Else
            If NewlineFoundAt >= 0 Then
                DelimiterAt = NewlineFoundAt
            Else
                ' Only space was found or no space is found
                DelimiterAt = SpaceFoundAt
            End If
        End If

        ' Start delimiter not found - return end of string as delimiter
        If DelimiterAt < 0 Then DelimiterAt = InString.Length

        ' Next word delimiter not found
        If DelimiterAt - StartPos < 1 Then DelimiterAt = StartPos

        ' Return result
        Return InString.Substring(StartPos, DelimiterAt - StartPos)

    End Function

    ''' <summary>
    ''' Example: RPM 1750, impeller 10, units "in" and name "A" give "RPM= 1750 - Impeller= 10 in
    ''' (A)". Numbers go through ToSTR, so they follow the current culture's number format.
    ''' </summary>
    Friend Function BuildPumpConfigReferToText(ByRef LocalConfig As PumpConfig) As String

        ' Purpose: Return text string to label the options dialog which specifies
        ' what pump configuration the result is associated with
        ' Format = "RPM=       - Impeller=     "

        Dim ConfigText As String

        If EXE_Mode Then On Error Resume Next
        With LocalConfig
            ConfigText = "RPM= " + ToSTR(.RPM) +
                            " - Impeller= " + ToSTR(.ImpellerDia) + " " + .ImpellerDiaUnits
            ' Append config name - if one was used
            If Not String.IsNullOrEmpty(.ConfigName) Then ConfigText = ConfigText + " (" + .ConfigName + ")"

        End With

        Return ConfigText

    End Function

    ''' <summary>
    ''' Trimming happens before the replacements, so a trailing comma becomes a trailing space that
    ''' stays. Commas become spaces, so the result cannot split a comma-separated field. Additional
    ''' strings are replaced in list order, so an earlier replacement can create or remove a later
    ''' match.
    ''' </summary>
    Friend Function Clean_String(ByVal InString As String, Optional ByVal AdditionalStringsToRemove As List(Of String) = Nothing) As String

        ' Takes a input string, replaces invalid characters, trims string and returns it.
        ' Input:
        ' InString - The string to be cleaned up
        ' AdditionalStringsToRemove - This is a List of strings that should be replaced with " " if found in InString.
        '
        ' Returns
        ' The string InString, that has been cleaned up

        Dim ResultString As String
        Dim Item As String

        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrWhiteSpace(InString) Then Return ""

        ' List of strings to search for and replace with " ".
        ResultString = InString.Trim
        ResultString = ResultString.Replace(vbCr, " ")
        ResultString = ResultString.Replace(vbLf, " ")
        ResultString = ResultString.Replace(",", " ")

        ' Other strings in AdditionalStringsToRemove List
        If AdditionalStringsToRemove IsNot Nothing Then
            For Each Item In AdditionalStringsToRemove
                ResultString = ResultString.Replace(Item, " ")
            Next
        End If

        Return ResultString

    End Function

    Friend Function Non_vbCrLf_String(ByVal InString As String) As String
        ' Removes vbCrLf, vbCr, vbLf from string  (vbCrLf is a combinations of vbCr and vbLf)

        Dim ResultString As String

        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(InString) Then Return ""
        ResultString = InString
        ' CRLF pairs are replaced first, so each pair becomes one space rather than two.
        ResultString = ResultString.Replace(vbCrLf, " ")
        ResultString = ResultString.Replace(vbCr, " ")
        ResultString = ResultString.Replace(vbLf, " ")

        Return ResultString
    End Function

    Friend Sub SwapStrings(ByRef Item1 As String, ByRef Item2 As String)

        ' Swaps the strings Item1 and Item2, with Item1 ending up with Item2's
        ' string, and Item2 getting Item1's string.

        Dim StringStorage As String
        StringStorage = Item1
        Item1 = Item2
        Item2 = StringStorage

    End Sub

    ''' <summary>
    ''' Inverse of RemoveFluidComma with its default character: character code 21 becomes ",".
    ''' </summary>
    Friend Function AddFluidComma(ByVal OrigFluid As String, Optional ByRef TrimString As Boolean = True) As String

        ' Returns string with the substitute character replaced with "," - need to be able to distinguish
        ' commas added by user from commas to seperate list field items

        Dim NewString As String

        If String.IsNullOrEmpty(OrigFluid) Then Return ""

        ' Replace substitute character with the "," character
        NewString = OrigFluid.Replace(System.Convert.ToChar(21), ",")

        If TrimString Then
            Return NewString.Trim
        Else
            Return NewString
        End If

    End Function

    ''' <summary>
    ''' Inverse of RemoveNotesCRLF; OrigNotes must not be Nothing. Lone CR or LF characters replaced
    ''' on the way out come back as CRLF, so the round trip normalises line breaks.
    ''' </summary>
    Friend Function AddNotesCRLF(ByVal OrigNotes As String, Optional ByRef ReplaceChar As String = "", Optional ByRef TrimString As Boolean = True) As String

        ' Returns string with replacement of the substitute character
        ' with vbCrLF;  Add default ReplaceChar before checking
        If ReplaceChar = "" Then
            ' ReplaceChar is by reference, so a caller variable holding "" is also set to
            ' character code 21.
            ReplaceChar = System.Convert.ToChar(21)
        End If

        If TrimString Then
            Return OrigNotes.Replace(ReplaceChar, vbCrLf).Trim
        Else
            Return OrigNotes.Replace(ReplaceChar, vbCrLf)
        End If

    End Function

    Friend Function AddParen(ByVal InString As String, Optional ByVal AddSpaces As Boolean = False) As String
        If AddSpaces Then
            Return " (" + InString + ") "
        Else
            Return "(" + InString + ")"
        End If
    End Function

    Friend Function AddBrackets(ByRef InString As String, Optional ByRef AddSpaces As Boolean = False) As String
        If AddSpaces Then
            Return " [" + InString + "] "
        Else
            Return "[" + InString + "]"
        End If
    End Function

    ''' <summary>
    ''' IPos is a 0-based start. Returns True when only commas remain from IPos on, when the string
    ''' is empty, or when IPos is past the end: "1,2,,," from 4 gives True. A space counts as data.
    ''' </summary>
    Friend Function AreAllFieldsNull(ByRef TotalString As String, ByVal IPos As Integer) As Boolean

        ' Returns true if all fields in string (eg. variables strings,
        'counter fields, etc.) are empty - assumes fields are seperated
        ' by commas and the location after the position specifies contains data

        Dim NotAllNull As Boolean
        Dim ScanPos As Integer

        If EXE_Mode Then On Error Resume Next

        NotAllNull = False
        If String.IsNullOrEmpty(TotalString) Then Return True

        For ScanPos = IPos To TotalString.Length - 1
            If TotalString.Substring(ScanPos, 1) <> "," Then
                ' Non-null field found
                NotAllNull = True
                Exit For
            End If
        Next

        Return Not NotAllNull

    End Function

    ''' <summary>
    ''' Appends one field, a comma plus a value, to TotalString. Nothing is appended when both reads
    ''' failed in Add/Delete or when ActionType matches no branch. DataUsed is set only when a field
    ''' is written and otherwise keeps its incoming value, which the final test still reads.
    ''' OverallDataSource is only ever raised to scenario, never lowered.
    ''' </summary>
    Friend Sub CompareDataString(ByVal ActionType As Integer, ByRef TotalString As String, ByVal TempString As String, ByVal TempString2 As String,
                                 ByRef DataUsed As datasourceEnum, ByRef OverallDataSource As datasourceEnum, ByVal ErrFlag As Integer,
                                 ByVal ErrFlag2 As Integer, Optional ByVal CounterFieldFlag As Integer = 0)
        ' ActionType - 1 = Add Set, 2=Update, 3=Compare, 4=Delete
        ' ErrFlag - is returned as non-zero if error in reading string
        ' CounterFieldFlag - 1 = opposite sign

        ' DataUsed is returned as either datasourceScenario or datasourceParent based on TempString
        ' and TempString2.  (The string used is the one that is retained (in Update and Compare cases)
        ' or added (Add and Delete))

        Dim TotalStringBuilder As New System.Text.StringBuilder
        TotalStringBuilder.Append(TotalString)

        If EXE_Mode Then On Error Resume Next

        If ActionType = EnumAddS_Action Or ActionType = EnumDeleteS_Action Then
            ' *** add and delete Set

            If ErrFlag = 0 Then
                ' Update writes an unchanged counter as "-" plus its value, so in Add/Delete a
                ' scenario counter starting with "-" selects the parent's value instead.
                If CounterFieldFlag = 1 Then
                    ' If sign needs to be reversesd and change in value exists, use it
                    If TempString.Substring(0, 1) = "-" Then
                        TotalStringBuilder.Append("," + TempString2)
                        DataUsed = datasourceEnum.datasourceParent
                    Else
                        TotalStringBuilder.Append("," + TempString)
                        DataUsed = datasourceEnum.datasourceScenario
                    End If
                Else
                    ' We are using Scenario data
                    TotalStringBuilder.Append("," + TempString)
                    DataUsed = datasourceEnum.datasourceScenario
                End If
            Else
                ' Both flags must be positive to skip the field. A negative ErrFlag, as
                ' CompareVariableDataString passes, writes the parent value.
                If ErrFlag > 0 And ErrFlag2 > 0 Then
                    'No value exists for this data (Delete case) - just return
                Else
                    TotalStringBuilder.Append("," + TempString2)
                    DataUsed = datasourceEnum.datasourceParent
                End If
            End If

        ElseIf ActionType = EnumUpdateS_Action Or ActionType = EnumCompareS_Action Then
            ' Examples with CounterFieldFlag 0: "5" against "6" appends ",5" as scenario data, and
            ' "5" against "5" appends an empty field "," as parent data.
            If TempString <> TempString2 Then
                '*** Use scenario data
                TotalStringBuilder.Append("," + TempString)
                DataUsed = datasourceEnum.datasourceScenario
            Else
                ' Values the same - check for counter field values and set sign if this is not
                ' the counter field
                If CounterFieldFlag = 1 Then
                    ' If sign needs to be reversesd and change in value exists, use it
                    TotalStringBuilder.Append(",-" + TempString)
                    ' An unchanged counter "3" is written as ",-3".
                    DataUsed = datasourceEnum.datasourceParent
                Else
                    If CounterFieldFlag = 2 Then
                        ' If counter to be used based on 'value change in variable fields (ex. add or delete or reorder)
                        TotalStringBuilder.Append("," + TempString)
                        ' Flag 2 writes the value as scenario data even though it equals the
                        ' parent's.
                        DataUsed = datasourceEnum.datasourceScenario
                    Else
                        TotalStringBuilder.Append(",")
                        DataUsed = datasourceEnum.datasourceParent
                    End If
                End If
            End If
        End If

        If DataUsed = datasourceEnum.datasourceScenario Then OverallDataSource = datasourceEnum.datasourceScenario
        TotalString = TotalStringBuilder.ToString
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads ScenarioCount sets of NumVariables fields from ScenarioString at IPos, and ParentCount
    ''' sets of NumParentVariables fields from ParentString at ParentPos, then appends the chosen
    ''' values to TotalString. Both positions are by reference and move past the fields read,
    ''' including fields whose values are thrown away, so the next read on each string stays in step
    ''' with its layout.
    ''' </summary>
    Friend Sub CompareVariableDataString(ByVal ActionType As Integer, ByVal ObjType As Integer,
                                         ByVal SlotNumber As Integer, ByVal NumVariables As Integer,
                                         ByRef TotalString As String,
                                         ByVal ScenarioCount As Integer,
                                         ByRef IPos As Integer,
                                         ByVal ScenarioString As String,
                                         ByVal ParentCount As Integer,
                                         ByRef ParentPos As Integer,
                                         ByVal ParentString As String, ByVal SepType As Integer,
                                         ByRef OverallDataSource As datasourceEnum,
                                         ByRef ScenarioName As String,
                                         Optional ByVal CounterFieldFlag As Integer = 0,
                                         Optional ByVal SkipData As Boolean = False,
                                         Optional ByRef NumParentVariables As Integer = -999)

        ' ActionType - 1 = Add Set, 2=Update, 3=Compare, 4=Delete
        ' NumParentVariables - assumed to be equal to Num Variables if not supplied

        Dim ScenarioData As String
        Dim ParentData As String
        Dim DataUsed As datasourceEnum
        Dim Temp As datasourceEnum
        Dim ScenarioErr As Integer
        Dim ParentErr As Integer
        Dim VarLoop As Integer
        Dim SetLoop As Integer
        Dim TotalStringBuilder As New System.Text.StringBuilder
        TotalStringBuilder.Append(TotalString)

        If EXE_Mode Then On Error Resume Next
        ' The argument is by reference, so a caller variable holding a negative value is
        ' overwritten with NumVariables.
        If NumParentVariables < 0 Then NumParentVariables = NumVariables

        ' Check if supporting info or sets of data differ
        If (ScenarioCount <> ParentCount Or NumVariables <> NumParentVariables) And ScenarioCount >= 0 Then


            ' Differing set or field counts mean the fields cannot be paired. The scenario block
            ' is copied whole (unless SkipData), and the parent block is read only to move
            ' ParentPos.
            For SetLoop = 1 To ScenarioCount
                For VarLoop = 1 To NumVariables
                    GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioErr, True)
                    ' If Add Set only, set up Ent_Data value to point to the added item
                    ' which is at the end of the list of this type object
                    If Not SkipData Then TotalStringBuilder.Append("," + ScenarioData)
                Next VarLoop
            Next SetLoop

            For SetLoop = 1 To ParentCount
                For VarLoop = 1 To NumParentVariables
                    GetStringData(ParentString, ParentPos, SepType, ParentData, ParentErr, True)
                Next VarLoop
            Next SetLoop

            ' Check if scenario slot number changes
            If ActionType = EnumDeleteS_Action Then
                ' ObjType 2 updates PipeObj(0) and ObjType 1 updates AllJctTypeObj; other types
                ' update nothing.
                If ObjType = 2 Then
                    ' Check if slotnumner changes based on datasource
                    PipeObj(0).SetDataOrigin(SlotNumber, ScenarioName)
                ElseIf ObjType = 1 Then
                    AllJctTypeObj.SetDataOrigin(SlotNumber, ScenarioName)
                End If
            End If

            ' Any copied block marks the overall result as scenario data.
            OverallDataSource = datasourceEnum.datasourceScenario
            TotalString = TotalStringBuilder.ToString
            Exit Sub
        End If

        ' Check if support data is equal in this case, so continue checking values
        ' This means that ScenarioCount = ParentCount and NumVariables = NumParentVariables
        'or
        'ScenarioCount is < 0
        'If we are using the parent data only, then no need to check the scenario data for a match.
        If (ScenarioCount <> ParentCount Or NumVariables <> NumParentVariables) And ScenarioCount < 0 Then

            ' A negative ScenarioCount with differing counts writes the parent values.
            ' CompareDataString appends to TotalString itself here, so the builder filled at the
            ' start is not written back. Temp takes the overall source, which leaves
            ' OverallDataSource unchanged in this branch.
            For SetLoop = 1 To ParentCount
                For VarLoop = 1 To NumParentVariables
                    ScenarioData = ""
                    ' An error value of -1 sends the Add/Delete branch of CompareDataString to the
                    ' parent value. Update and Compare compare the empty string against the parent
                    ' value like any other value.
                    ScenarioErr = -1
                    GetStringData(ParentString, ParentPos, SepType, ParentData, ParentErr, True)
                    If Not SkipData Then CompareDataString(ActionType, TotalString, ScenarioData, ParentData, DataUsed, Temp, ScenarioErr, ParentErr, 0)
                Next VarLoop
            Next SetLoop

            ' Handle the case in the AddS mode when Scenario sets data, but updates
            ' sets get re-ordered, etc.  The Add action is the last action so these items
            ' should not be modified (or added)
            ' Check if slot numbers that came from scenario file should
            ' be deleted in the reading Parent file section
            If ScenarioCount > -9990 Then
                ' -9999 is the count SetCounterFieldInfo gives a "-0" counter, and it means the
                ' scenario string holds no sets here. Any other negative count -n still has n sets
                ' in the scenario string, read only to move IPos; for example, a counter of -3
                ' skips three sets.
                For SetLoop = 1 To Math.Abs(ScenarioCount)
                    For VarLoop = 1 To NumVariables
                        GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioErr, True)
                        ' we are just reading this data and doing nothing with it
                    Next VarLoop
                Next SetLoop
            End If
        Else ' *** non error case.  *** cases to handle
            'add set
            'on Update - set value to scenario value or parent flag depending on values
            '"Reorder - use parent flag & parent value
            '   - use parent's value and sign flag opposite of parent's original value 
            '       to prevent this item from being re-ordered and to prevent parent item from
            '       being deleted (since data could be needed for older or newer versions
            '       than the version being updated)  (for add set)
            '"delete - remove data from total string
            '   - when called - passes data from the parent's Set being deleted
            ' AddOption case
            ' Note that when the scenario data is used, you use the scenario counter
            ' (as opposed to using the increment parent counter or the minus to the parent counter) if
            ' the data was added from a previous comparison

            ' *** normal conditions
            For SetLoop = 1 To ParentCount
                ' Equal counts pair the fields one to one. Only CounterFieldFlag 2 is passed on;
                ' flag 1 is compared as plain data here.
                For VarLoop = 1 To NumVariables
                    ' Get scenario string
                    GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioErr, True)
                    ' Get parent string
                    GetStringData(ParentString, ParentPos, SepType, ParentData, ParentErr, True)
                    If Not SkipData Then
                        If CounterFieldFlag = 2 Then
                            CompareDataString(ActionType, TotalString, ScenarioData, ParentData, DataUsed, Temp, ScenarioErr, ParentErr, CounterFieldFlag)
                        Else
                            CompareDataString(ActionType, TotalString, ScenarioData, ParentData, DataUsed, Temp, ScenarioErr, ParentErr, 0)
                        End If
                    End If
                    ' Save the overall data #
                    If DataUsed = datasourceEnum.datasourceScenario Then OverallDataSource = datasourceEnum.datasourceScenario
                Next VarLoop
            Next SetLoop
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Each set block in both strings is a count field, then a units field when ReadUnits is set,
    ''' then count × NumItemsPerSet fields; the first item of every set is its key. IPos and
    ''' ParentPos are moved past the whole block. TotalString receives ",count", then the units
    ''' field, then the chosen sets, in that order.
    ''' </summary>
    Friend Sub CompareAddDeleteData(ByRef ActionType As Integer, ByRef ObjType As Integer, ByRef UseDelFlag As Boolean, ByRef ReadUnits As Boolean, ByRef NumItemsPerSet As Integer, ByRef TotalString As String, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, ByRef OverallDataSource As datasourceEnum, ByRef ScenarioName As String, Optional ByRef ScenarioDataVer As Integer = 9999, Optional ByRef ParentDataVer As Integer = 9999)


        ' Purpose: This routine reads the sets in both scenario and parent strings
        ' and looks for additions and deletions.  Add items
        ' to TotalString which indicate data is added or removed, or that an equivalent
        ' parent object is not added/deleted when compared to the other alternative.

        Dim NumSetsInSString As Integer
        Dim SUnitString As String
        Dim SetStrings(,) As String
        Dim NumSetsInPString As Integer
        Dim PUnitString As String
        Dim ParentSetStrings(,) As String
        Dim NumAllSets As Integer
        Dim CombinedSetStrings(,) As String
        Dim DeleteCounter As String
        Dim FieldPos As Integer
        Dim TempString As String
        Dim ScenarioData As String
        Dim ParentData As String
        Dim UnitString As String
        Dim CounterErr As Integer
        Dim ParentCounterErr As Integer
        Dim UnitsErr1 As Integer
        Dim UnitsErr2 As Integer
        Dim VarLoop As Integer
        Dim SetLoop As Integer
        Dim DataUsed As datasourceEnum

        ' Get number of sets in scenario string, get sets, then consume parent set
        ' and only keep those scenario items which are different.

        If ScenarioDataVer >= 2 Then
            ' Get scenario data (Scenario model sets may have been added/deleted
            ' since last compare)
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, CounterErr, True)
            ' An unreadable scenario counter is treated as zero sets, and a negative count is
            ' clamped to zero.
            If CounterErr = 0 Then
                NumSetsInSString = CInteger(ScenarioData, False)
                If NumSetsInSString < 0 Then
                    NumSetsInSString = 0
                End If
            Else
                NumSetsInSString = 0
            End If

            ' Get scenario units
            If ReadUnits Then
                GetStringData(ScenarioString, IPos, SepType, SUnitString, UnitsErr1, True)
            Else
                SUnitString = "None"
            End If

            ' The arrays are used from index 1, so row 0 and column 0 stay empty and the upper
            ' bounds equal the set and item counts.
            ReDim SetStrings(NumSetsInSString, NumItemsPerSet)
            For SetLoop = 1 To NumSetsInSString
                For VarLoop = 1 To NumItemsPerSet
                    GetStringData(ScenarioString, IPos, SepType, ScenarioData, CounterErr, True)
                    SetStrings(SetLoop, VarLoop) = ScenarioData.Trim
                Next VarLoop
            Next SetLoop
        Else
            ' Strings with a data version below 2 hold no set block. Nothing is read, and the side
            ' counts as zero sets with a readable counter and "None" units, so the early exit
            ' below cannot trigger for it.
            CounterErr = 0
            NumSetsInSString = 0
            SUnitString = "None"
            ReDim SetStrings(NumSetsInSString, NumItemsPerSet)
        End If

        ' Get Parent data
        If ParentDataVer >= 2 Then
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounterErr, True)
            If ParentCounterErr = 0 Then
                NumSetsInPString = CInteger(ParentData, False)
            Else
                NumSetsInPString = 0
            End If

            If ReadUnits Then
                GetStringData(ParentString, ParentPos, SepType, PUnitString, UnitsErr2, True)
            Else
                PUnitString = "None"
            End If
            ReDim ParentSetStrings(NumSetsInPString, NumItemsPerSet)

            For SetLoop = 1 To NumSetsInPString
                For VarLoop = 1 To NumItemsPerSet
                    GetStringData(ParentString, ParentPos, SepType, ParentData, ParentCounterErr, True)
                    ParentSetStrings(SetLoop, VarLoop) = ParentData.Trim
                Next VarLoop
            Next SetLoop
        Else
            ParentCounterErr = 0
            NumSetsInPString = 0
            PUnitString = "None"
            ReDim ParentSetStrings(NumSetsInPString, NumItemsPerSet)
        End If

        ' Test if there is data on this information
        If CounterErr <> 0 And ParentCounterErr <> 0 Then
            ' CounterErr and ParentCounterErr hold the status of the last read on each side, which
            ' is the counter itself when no sets followed. When both reads failed nothing is
            ' written, not even the count field.
            Exit Sub
        End If

        ' *** Compare the Scenario sets to the Parent sets ***

        ' Get total number of sets combined both sets
        NumAllSets = 0
        ' Each input set is copied into the combined list at most once, so the sum of both counts
        ' is the largest size ever needed.
        ReDim CombinedSetStrings(NumSetsInPString + NumSetsInSString, NumItemsPerSet)

        ' Add and Delete rebuild a full list from a stored difference: scenario sets come first,
        ' then the parent sets that the scenario neither replaces nor marks deleted. In this
        ' branch only the units comparison can raise OverallDataSource.
        If ActionType = EnumAddS_Action Or ActionType = EnumDeleteS_Action Then

            ' Add sets found in both sets and those in scenario only.

            ' *** Set general data ***
            ' Set Unit's string
            If ReadUnits Then
                CompareDataString(ActionType, UnitString, SUnitString, PUnitString, DataUsed, OverallDataSource, UnitsErr1, UnitsErr2, 0)
            End If

            ' Add scenario data
            For SetLoop = 1 To NumSetsInSString
                ' With UseDelFlag, scenario sets keyed "%DEL%..." are deletion markers and are
                ' never written out; without it every scenario set is written.
                If Not SetStrings(SetLoop, 1).StartsWith("%DEL%") Or Not UseDelFlag Then
                    NumAllSets = NumAllSets + 1
                    For VarLoop = 1 To NumItemsPerSet
                        CombinedSetStrings(NumAllSets, VarLoop) = SetStrings(SetLoop, VarLoop)
                    Next VarLoop
                End If
            Next SetLoop

            ' Add those items in the parent which are not in the scenario data
            For SetLoop = 1 To NumSetsInPString
                DeleteCounter = ParentSetStrings(SetLoop, 1)
                FieldPos = 0
                For VarLoop = 1 To NumSetsInSString
                    ' With UseDelFlag a parent set is dropped only when the scenario holds "%DEL%"
                    ' followed by its key; a plain scenario set with the same key does not stop
                    ' it. Without UseDelFlag a scenario set with the same key takes its place.
                    ' Example: scenario {3, %DEL%1} over parent {1, 2} yields sets 3 and 2.
                    If UseDelFlag Then
                        ' When deleted items are added to the Scenario,
                        ' they are given the flag of %DEL%
                        If SetStrings(VarLoop, 1).StartsWith("%DEL%") Then
                            If SetStrings(VarLoop, 1) = "%DEL%" + DeleteCounter Then
                                FieldPos = VarLoop
                                Exit For
                            End If
                        End If
                    Else
                        If SetStrings(VarLoop, 1) = DeleteCounter Then
                            FieldPos = VarLoop
                            Exit For
                        End If
                    End If
                Next VarLoop

                If FieldPos = 0 Then
                    NumAllSets = NumAllSets + 1
                    For VarLoop = 1 To NumItemsPerSet
                        CombinedSetStrings(NumAllSets, VarLoop) = ParentSetStrings(SetLoop, VarLoop)
                    Next VarLoop
                End If
            Next SetLoop

            ' If the scenario uses the "all from parent" indicator, use only that set
            If NumSetsInSString = 1 Then
                ' A lone scenario set keyed "%ALL%" replaces everything gathered above. Setting
                ' NumAllSets to 1 leaves the other rows in the array, but they are not written.
                If SetStrings(1, 1) = "%ALL%" Then
                    NumAllSets = 1
                    For VarLoop = 1 To NumItemsPerSet
                        CombinedSetStrings(NumAllSets, VarLoop) = SetStrings(1, VarLoop)
                    Next VarLoop
                End If
            End If
        Else

            ' *** Set general data ***
            ' Unit's string
            If ReadUnits Then
                ' Update and Compare go the other way and keep only what differs from the parent;
                ' equal units become an empty field.
                CompareDataString(ActionType, UnitString, SUnitString, PUnitString, DataUsed, OverallDataSource, UnitsErr1, UnitsErr2, 0)
            End If

            ' Example without UseDelFlag: parent {1, 2} and scenario {2, 3}, with set 2 unchanged,
            ' write count 1 followed by set 3 only.
            For SetLoop = 1 To NumSetsInSString
                ' Check if the scenario set is in the parent sets
                DeleteCounter = SetStrings(SetLoop, 1)
                FieldPos = 0
                For VarLoop = 1 To NumSetsInPString
                    ' Keys are compared as whole strings, trimmed when they were read.
                    If ParentSetStrings(VarLoop, 1) = DeleteCounter Then
                        FieldPos = VarLoop
                        Exit For
                    End If
                Next VarLoop

                If FieldPos = 0 Then
                    ' Add the Scenario set if not in the parent set data
                    NumAllSets = NumAllSets + 1
                    For VarLoop = 1 To NumItemsPerSet
                        CombinedSetStrings(NumAllSets, VarLoop) = SetStrings(SetLoop, VarLoop)
                    Next VarLoop
                    OverallDataSource = datasourceEnum.datasourceScenario
                ElseIf Not UseDelFlag Then
                    ' Check if any of the set values (excluding the key field)
                    ' changed.  If so, add the scenario version of the data
                    For VarLoop = 2 To NumItemsPerSet
                        ' Item 1 is the key already matched, so the scan starts at item 2; a
                        ' single differing item writes the whole scenario set.
                        If ParentSetStrings(FieldPos, VarLoop) <> SetStrings(SetLoop, VarLoop) Then
                            FieldPos = 0
                            Exit For
                        End If
                    Next VarLoop
                    If FieldPos = 0 Then
                        ' Add the Scenario set
                        NumAllSets = NumAllSets + 1
                        For VarLoop = 1 To NumItemsPerSet
                            CombinedSetStrings(NumAllSets, VarLoop) = SetStrings(SetLoop, VarLoop)
                        Next VarLoop
                        OverallDataSource = datasourceEnum.datasourceScenario
                    End If
                End If

            Next SetLoop

            ' With UseDelFlag a scenario set whose key exists in the parent is never written, even
            ' if its other items differ. Parent sets missing from the scenario are written with
            ' "%DEL%" before the key, the marker the Add branch reads as a deletion. Example:
            ' parent {1, 2} and scenario {2, 3} write set 3 and %DEL%1, count 2.
            If UseDelFlag Then
                ' Add items in parent set array which are not in scenario set array
                ' with the delete flag
                For SetLoop = 1 To NumSetsInPString
                    DeleteCounter = ParentSetStrings(SetLoop, 1)
                    FieldPos = 0
                    For VarLoop = 1 To NumSetsInSString
                        If SetStrings(VarLoop, 1) = DeleteCounter Then
                            FieldPos = VarLoop
                            Exit For
                        End If
                    Next VarLoop

                    ' Add the Parent set if parent set not found in scenario
                    If FieldPos = 0 Then
                        ' Add the Parent set 
                        NumAllSets = NumAllSets + 1
                        ' Add delete flag to first item in string
                        CombinedSetStrings(NumAllSets, 1) = "%DEL%" + ParentSetStrings(SetLoop, 1)
                        For VarLoop = 2 To NumItemsPerSet
                            CombinedSetStrings(NumAllSets, VarLoop) = ParentSetStrings(SetLoop, VarLoop)
                        Next VarLoop
                        OverallDataSource = datasourceEnum.datasourceScenario
                    End If
                Next SetLoop
            End If

            ' If the scenario uses the "all from parent" indicator and the parent
            ' does not, use only that set
            If NumSetsInSString = 1 Then
                ' TempString is "None" when the parent does not have exactly one set. The "%ALL%"
                ' rule is skipped only when the parent's single set is itself "%ALL%".
                If NumSetsInPString = 1 Then
                    TempString = ParentSetStrings(1, 1)
                Else
                    TempString = "None"
                End If

                If SetStrings(1, 1) = "%ALL%" And TempString <> "%ALL%" Then
                    NumAllSets = 1
                    For VarLoop = 1 To NumItemsPerSet
                        CombinedSetStrings(NumAllSets, VarLoop) = SetStrings(1, VarLoop)
                    Next VarLoop
                    OverallDataSource = datasourceEnum.datasourceScenario
                End If
            End If
        End If

        ' *** Write Set Information to TotalString ***
        ' Write the first two lines
        TotalString = TotalString + "," + ToSTR(NumAllSets)
        If ReadUnits Then
            ' UnitString comes from CompareDataString and already begins with its own comma.
            TotalString = TotalString + UnitString
        End If

        ' Write total set array to TotalString
        For SetLoop = 1 To NumAllSets
            For VarLoop = 1 To NumItemsPerSet
                TotalString = TotalString + "," + CombinedSetStrings(SetLoop, VarLoop)
            Next VarLoop
        Next SetLoop

    End Sub

    ''' <summary>
    ''' Positions are by value, so reading here never moves the caller's IPos or ParentPos. Returns
    ''' True on a count mismatch, on an empty ParentString, or at the first differing field pair;
    ''' the read error flags are not consulted.
    ''' </summary>
    Friend Function HasVariableStringDataChanged(ByVal NumVariables As Integer, ByVal ScenarioCount As Integer, ByVal IPos As Integer, ByVal ScenarioString As String, ByVal ParentNumber As Integer, ByVal ParentPos As Integer, ByVal ParentString As String, ByVal SepType As Integer) As Boolean

        Dim ScenarioData As String
        Dim ParentData As String
        Dim SubReadError As Integer
        Dim ParentError As Integer
        Dim SetLoop As Integer
        Dim VarLoop As Integer
        Dim ReturnFlag As Boolean

        If EXE_Mode Then On Error Resume Next

        ReturnFlag = False

        ' Compare supporting data if differents, return true to indicate difference
        If ScenarioCount <> ParentNumber Then
            ReturnFlag = True
            Return ReturnFlag
        End If

        ' Check if there is no parent string, something is broken
        If String.IsNullOrEmpty(ParentString) Then
            ReturnFlag = True
            Return ReturnFlag
        End If

        ' Test for number comparisons of VariableData
        For SetLoop = 1 To ParentNumber
            For VarLoop = 1 To NumVariables
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, SubReadError, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentError, True)
                ' Fields are compared as text, so "1.0" and "1" count as different.
                If ScenarioData <> ParentData Then
                    ReturnFlag = True
                    Exit For
                End If
            Next VarLoop
            If ReturnFlag Then Exit For
        Next SetLoop
        Return ReturnFlag

    End Function

    ''' <summary>
    ''' TempString is the scenario counter text, TempString2 is the parent's, and ErrFlag is the
    ''' read status of TempString. IPos and ParentPos are by value, so the look-ahead through
    ''' HasVariableStringDataChanged leaves the caller's positions alone. CompareDataString treats
    ''' flag 0 as a plain value, flag 1 as an unchanged counter written with a leading "-", and flag
    ''' 2 as changed data written as the scenario value.
    ''' </summary>
    Friend Sub SetCounterFieldInfo(ByVal ActionType As Integer, ByVal NumVariables As Integer, ByRef ScenarioCount As Integer, ByVal IPos As Integer, ByVal ScenarioString As String, ByRef ParentCount As Integer, ByVal ParentPos As Integer, ByVal ParentString As String, ByVal SepType As Integer, ByVal TempString As String, ByVal TempString2 As String, ByVal ErrFlag As Integer, ByRef CounterFieldFlag As Integer, Optional ByVal NumExtraSets As Integer = 0)
        ' Purpose:  Most Scenario Comparison objects (except for Pipes which have graph sets) which have counter
        ' fields reverse the sign of the counter value from the parent to the Scenario (and visa versa) in order
        ' to prevent a assign object (from the parent or Scenario perspective) from being deleted.
        ' This function is used to look for whether an error condition exists or not
        ' in terms of data - a string field which is missing or the data is changed.

        If EXE_Mode Then On Error Resume Next

        ' Get counter value
        If ErrFlag <> 0 Then
            ' An unreadable scenario counter takes the parent's count.
            ScenarioCount = CInteger(TempString2, False)
        Else
            ScenarioCount = CInteger(TempString, False)
        End If
        ParentCount = CInteger(TempString2, False)

        ' Get counter field check adjustment
        CounterFieldFlag = 1

        ' Update and Compare - check if data has changed or number of parent and scenario sets differ
        '       if so, add the scenario set, otherwise use the counter field for only processing
        '       the set.
        If ActionType = EnumUpdateS_Action Or ActionType = EnumCompareS_Action Then
            ' NumExtraSets is added to both counts only for this check; a count mismatch alone
            ' already counts as a change.
            If HasVariableStringDataChanged(NumVariables, ScenarioCount + NumExtraSets, IPos, ScenarioString, ParentCount + NumExtraSets, ParentPos, ParentString, SepType) Then
                CounterFieldFlag = 2
            Else
                ' Update with unchanged data keeps flag 1.
                If ActionType = EnumCompareS_Action Then
                    CounterFieldFlag = 0
                End If
            End If
        Else
            ' Counter field is "-0", set scenario counter to -9999 so the set is removed
            ' Counter field is < "-0", leaved Scenario counter as is
            ' Handle negative zero case
            If Not String.IsNullOrEmpty(TempString) AndAlso TempString.Length >= 2 Then
                ' As an integer, -0 equals 0, so the text is checked instead. Only the first two
                ' characters are tested, so "-05" matches too.
                If TempString.Substring(0, 2) = "-0" Then
                    ' CompareVariableDataString takes any count at or below -9990 to mean there
                    ' are no scenario sets to read.
                    ScenarioCount = -9999
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' FieldNumber is 1-based; 0 or less, or a field past the end, gives "". With comma separators,
    ''' field 2 of "a, b ,c" is "b" and field 4 of "a,b,c" is "".
    ''' </summary>
    Friend Function GetFieldFromReference(ByVal FieldNumber As Integer, ByVal CostRefersToName As String, ByVal SepType As sepTypeEnum) As String

        ' Function returns the string of the specified FieldNumber in the
        ' the CostRefersToName string.  If not found, it returns an empty string

        Dim ReturnString As String
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim LoopIndex As Integer
        Dim SepChr As String

        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(CostRefersToName) Then Return ""


        ' Find field by locating SepType character
        ReturnString = ""

        ' Initialize variables
        EndPos = 0

        ' Find beginning and end of specified field
        For LoopIndex = 1 To FieldNumber
            StartPos = EndPos
            If LoopIndex > 1 AndAlso StartPos + 1 >= CostRefersToName.Length Then
                ' Error: Couldn't find specified field in reference string - indicate error
                ' by reurning an empty string
                ReturnString = ""
                Return ReturnString
            End If
            SepChr = GetSepTypeCharacter(SepType)
            ' The search starts one past the previous separator, so adjacent separators give an
            ' empty field.
            EndPos = CostRefersToName.IndexOf(SepChr, StartPos + 1)
            '  End of string
            If EndPos = -1 Then EndPos = CostRefersToName.Length
        Next LoopIndex

        ' Extract the field
        If EndPos - StartPos <= 0 Then
            ReturnString = ""
        ElseIf FieldNumber = 1 Then
            ' Field 1 has no leading separator to skip, hence the different start.
            ReturnString = CostRefersToName.Substring(StartPos, EndPos - StartPos).Trim
        Else
            ReturnString = CostRefersToName.Substring(StartPos + 1, EndPos - StartPos - 1).Trim
        End If
        Return ReturnString

    End Function

    ''' <summary>
    ''' Returns the argument itself, not a converted number; only Nothing or an empty value becomes
    ''' the integer 0.
    ''' </summary>
    Friend Function ConvertToNumber(ByVal Text1 As Object) As Object

        ' Check if Text1 is empty, if it it, return 0, otherwise return Text1

        If Not String.IsNullOrEmpty(Text1) Then
            Return Text1
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns the UTF-16 code of the first character, e.g. 65 for "A"; empty input gives 0.
    ''' </summary>
    Friend Function AFTtoAsc(ByVal SingleChrIn As String) As Integer

        Try
            If String.IsNullOrEmpty(SingleChrIn) Then
                Return 0
            End If
            Return System.Convert.ToInt32(System.Convert.ToChar(SingleChrIn.Substring(0, 1)))
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Unknown types fall back to ",". septypeDoubleSpace returns two characters, so callers must
    ''' search for a string, not a single character.
    ''' </summary>
    Friend Function GetSepTypeCharacter(ByVal SepType As sepTypeEnum) As String

        ' Return delimiter based on SepType

        Select Case SepType
            Case sepTypeEnum.SepTypeComma
                Return ","
            Case sepTypeEnum.septypeBlank
                Return " "
            Case sepTypeEnum.sepTypeTab
                Return vbTab
            Case sepTypeEnum.septypeBackSlash
                Return "\"
            Case sepTypeEnum.septypeDoubleSpace
                Return "  "
            Case sepTypeEnum.septypeForwardSlash
                Return "/"
            Case sepTypeEnum.septypeColon
                Return ":"
            Case Else
                Return ","
        End Select

    End Function

    ''' <summary>
    ''' "None", "(None)", "NA", empty text and Nothing all mean no units.
    ''' </summary>
    Friend Function UnitsExist(ByVal Units As String) As Boolean

        Select Case Units
            Case "None", "(None)", "NA"
                Return False
            Case Else
                If String.IsNullOrEmpty(Units) Then Return False Else Return True
        End Select

    End Function

    ''' <summary>
    ''' FileNum is a VB file number from FileOpen. Lines break at the last space at or before index
    ''' MaxLength, and that space is dropped: MaxLength 10 and "aaaa bbbbb cc" write "aaaa bbbbb"
    ''' then "cc". Only the last line is trimmed.
    ''' </summary>
    Friend Sub WriteStringToFile(ByVal WriteString As String, ByVal FileNum As Integer, ByVal MaxLength As Integer)

        ' Purpose: Given the string WriteString, write to FileNum with
        ' a newline at the end with a maximum of MaxLength characters
        ' per line.  Will split at the closest space less than MaxLength.

        Dim StringPos As Integer
        Dim strwork As String
        strwork = WriteString

        ' If not, adjust the string until it does: find the closest
        ' space before the cutoff point and put a line feed there.
        ' Then delete the text seen so far.
        While strwork.Length > MaxLength
            ' Find closest space to cut the string at.
            StringPos = MaxLength
            While strwork.Substring(StringPos, 1) <> " "
                StringPos = StringPos - 1
                ' If a space was not found, split the string at MaxLength.
                If StringPos = 0 Then
                    StringPos = MaxLength
                    Exit While
                End If
            End While

            PrintLine(FileNum, strwork.Substring(0, StringPos))
            strwork = strwork.Substring(StringPos + If(strwork.Substring(StringPos, 1) = " ", 1, 0))
        End While
        ' Add ending newline
        PrintLine(FileNum, strwork.Trim)
    End Sub

    ''' <summary>
    ''' Each single character is compared with CheckChar, so a CheckChar longer than one character
    ''' never matches and the result is 0.
    ''' </summary>
    Friend Function CountCharacterOccurence(ByRef InString As String, ByRef CheckChar As String) As Long

        ' Counts the number of times CheckChar occurs in InString and returns the result

        Dim LoopIndex As Long
        Dim CharCounter As Integer

        If EXE_Mode Then On Error Resume Next
        CharCounter = 0
        If String.IsNullOrEmpty(InString) Then Return 0

        For LoopIndex = 0 To InString.Length - 1
            If InString.Substring(LoopIndex, 1) = CheckChar Then
                CharCounter = CharCounter + 1
            End If
        Next LoopIndex

        Return CharCounter
    End Function

    ''' <summary>
    ''' Leading commas are dropped before the cut: ",,ab,c" gives "ab", "abc" gives "abc" and ",,,"
    ''' gives "".
    ''' </summary>
    Friend Function GetStringBeforeComma(ByVal InString As String) As String

        ' String: string to check

        ' Find characters up to the first ","
        Dim CommaPosition As Integer

        If String.IsNullOrEmpty(InString) Then Return ""

        CommaPosition = InString.IndexOf(",")
        Select Case CommaPosition
            Case Is = 0 ' If the first value is a comma, remove it and repeat recursively.

                If InString.Length > 1 Then
                    InString = RightX(InString, 1)
                    InString = GetStringBeforeComma(InString)
                Else
                    InString = ""
                End If

            Case Is > 0 ' Just return the string before the first comma.
                InString = InString.Substring(0, CommaPosition)
            Case Else

        End Select
        Return InString

    End Function

    ''' <summary>
    ''' Also True for "None", "(None)" and "NA", not only for empty text.
    ''' </summary>
    Friend Function EmptyString(ByVal InString As String) As Boolean

        Return Not UnitsExist(InString)

    End Function

    ''' <summary>
    ''' Ranges by absolute value: 10 and above use "Standard" (thousands separators, two decimals),
    ''' 0 gives "0.0", below 0.001 uses "Scientific", and the rest get up to six decimals. With
    ''' bRemoveDecimalZeroes, 12.5 becomes "12.50" then "12.5", 20 gives "20", 0 gives "0" and 0.25
    ''' gives "0.25".
    ''' </summary>
    Friend Function FormatStandard(ByRef InString As Single, Optional ByRef bRemoveDecimalZeroes As Boolean = True) As String

        Dim FormattedString As String
        Dim AbsValue As Single

        ' Find abs value of number
        AbsValue = Math.Abs(CSingle(ToSTR(InString), False, False))

        ' Generate standard format string based  
        If AbsValue >= 10.0! Then
            ' Standard format
            FormattedString = Format(InString, "Standard")
        ElseIf AbsValue = 0.0! Then
            ' Zero value
            FormattedString = Format(InString, "#####0.0###")
        ElseIf AbsValue < 0.001! OrElse AbsValue > 1000000.0! Then
            ' Scientific format
            FormattedString = Format(InString, "Scientific")
        ElseIf AbsValue >= 0.0! Then
            ' 6 decimal case
            FormattedString = Format(InString, "#####0.0#####")
        Else
            FormattedString = ""
        End If

        If bRemoveDecimalZeroes Then FormattedString = RemoveDecimalZeroes(FormattedString, True)

        Return FormattedString

    End Function

    ''' <summary>
    ''' Example: NumChar 15 and "alpha/beta/gamma/delta" (22 characters) drop "alpha/" and "beta/"
    ''' and return ".../gamma/delta", exactly 15. The result can still exceed NumChar when the last
    ''' part alone is too long, and a name over NumChar with no "/" becomes ".../" plus the whole
    ''' name.
    ''' </summary>
    Friend Function TrimScenarioName(ByRef FullNameString As String, Optional ByRef NumChar As Integer = 40) As String

        ' Purpose: Trims the name of a scenario path to an arbitrary length by
        ' removing leading parts up to a "/" separator and prefixing "...".

        Dim FileSep As String = "/"
        Dim truncString As String
        Dim SepPos As Integer
        Dim ResultString As String

        ' If nothing is wrong from the beginning, truncate the string.
        If String.IsNullOrEmpty(FullNameString) Then
            Return ""
        Else
            TrimScenarioName = FullNameString
        End If

        ResultString = FullNameString
        If FullNameString.Length <= NumChar Then
            Return ResultString
        End If

        truncString = "..." + FileSep
        SepPos = ResultString.IndexOf(FileSep)

        Dim TrimString As String
        TrimString = ResultString
        Dim DoSearch As Boolean = False

        ' Discard leading parts of the string until a good fit with the
        ' maximum length is located or no separator is left.
        While TrimString.Length + truncString.Length > NumChar And SepPos <> -1
            If SepPos >= 0 Then
                TrimString = RightX(TrimString, SepPos + FileSep.Length)
            End If
            SepPos = TrimString.IndexOf(FileSep)
        End While

        ResultString = truncString + TrimString
        Return ResultString

    End Function

    Friend Function ConvertToString(ByVal Number1 As Object) As String
        Return ToSTR(Number1)
    End Function

    ''' <summary>
    ''' One quote is removed from each end independently, so a mismatched pair such as 'abc" also
    ''' gives abc; inner quotes are kept.
    ''' </summary>
    Public Function StripQuotes(ByRef TextString As String) As String

        Dim StripString As String

        If String.IsNullOrEmpty(TextString) Then Return ""

        ' Trim ' or " in string
        StripString = TextString.Trim

        If StripString.StartsWith("""") Or StripString.StartsWith("'") Then StripString = StripString.Substring(1, StripString.Length - 1)
        If StripString.EndsWith("""") Or StripString.EndsWith("'") Then StripString = StripString.Substring(0, StripString.Length - 1)
        Return StripString


    End Function

    ''' <summary>
    ''' Returns the text inside the last parenthesised group, e.g. "gpm" for "Flow (gpm)". Returns
    ''' "" when there is no ")" or no "(" pairs with it.
    ''' </summary>
    Friend Function GetEndParentheticalString(ByVal InString As String) As String

        ' This function finds the end parenthetical expression
        ' and returns it.  if it can't find a matched pair, then
        ' returns an empty string

        Dim ParenStartSymbol As String
        Dim ParenEndSymbol As String
        Dim LastCharIndex As Integer
        Dim FirstIndex As Integer
        Dim ParenCounter As Integer
        Dim PreserveCountAtLast As Integer

        ParenStartSymbol = "("
        ParenEndSymbol = ")"
        FirstIndex = 0
        PreserveCountAtLast = 0
        ParenCounter = 0

        ' Quick bail conditions
        If String.IsNullOrEmpty(InString) Then Return ""
        If InString.IndexOf(ParenEndSymbol) = -1 Then Return ""

        ' Find index to last closing paren
        For LastCharIndex = InString.Length - 1 To 0 Step -1
            If InString.Substring(LastCharIndex, 1) = ParenEndSymbol Then Exit For
        Next
        PreserveCountAtLast = LastCharIndex - 1

        ' Increment counter
        ParenCounter = 1
        If InString.IndexOf(ParenStartSymbol) = -1 Or PreserveCountAtLast < 0 Then Return ""

        ' Going left, the counter climbs at each ")" and falls at each "("; the "(" met while the
        ' count is 1 pairs with the last ")".
        For FirstIndex = PreserveCountAtLast To 0 Step -1

            If InString.Substring(FirstIndex, 1) = ParenStartSymbol And ParenCounter = 1 Then
                ' Exit if counter is about to be decremented to 0
                Exit For
            End If

            If InString.Substring(FirstIndex, 1) = ParenEndSymbol Then
                ParenCounter += 1
            End If

            If InString.Substring(FirstIndex, 1) = ParenStartSymbol Then
                ParenCounter -= 1
            End If
        Next

        ' If no matching paren was found, return empty string
        If PreserveCountAtLast - FirstIndex < 1 Or FirstIndex < 0 Then Return ""

        ' Did find matching paren, return the text between these characters
        Return InString.Substring(FirstIndex + 1, PreserveCountAtLast - FirstIndex)

    End Function

    ''' <summary>
    ''' The German forms have the space after the word, so they also match at the very start of the
    ''' name. The case of the first character is put back because another word can move to the
    ''' front.
    ''' </summary>
    Friend Function StripAvg(ByVal OutputName As String) As String

        ' Removes "Average" words from a string

        Dim OutputWords As New List(Of String)
        Dim AvgString As String
        Dim CheckFirstChar As Boolean

        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(OutputName) Then Return ""

        ' Check if string starts with an uppercase character
        CheckFirstChar = Char.IsUpper(OutputName(0))

        ' Word for "Average" in the current language
        OutputWords.Add(" " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Average", "", "", "", "", "", ""))

        ' Ensure that these are consistent in other languages
        ' French
        If LanguageObj.OutputLanguage = AFTLanguageEnum.LANGUAGE_FRENCH Then
            OutputWords.Add(" Milieu")
            OutputWords.Add(" Moyen")
        ElseIf LanguageObj.OutputLanguage = AFTLanguageEnum.LANGUAGE_GERMAN Then
            OutputWords.Add("Mittlere ")
            OutputWords.Add("Mittlerer ")

        End If

        ' Loop through words removing "Average" from string
        For Each AvgString In OutputWords
            OutputName = OutputName.Replace(AvgString, "")
        Next

        ' Restore the case of the first character
        If CheckFirstChar Then
            OutputName = (Char.ToUpper(OutputName(0)) + OutputName.Substring(1))
        Else
            OutputName = (Char.ToLower(OutputName(0)) + OutputName.Substring(1))
        End If

        ' Return result
        Return OutputName

    End Function

    ''' <summary>
    ''' Everything from " Minimum" (or else " Maximum") to the end is dropped, so later words go
    ''' too: "Pressure Maximum Average" gives "Pressure". The words come from the current output
    ''' language, and a match at index 0 is ignored.
    ''' </summary>
    Friend Function StripMaxMinWords(ByVal OutputName As String) As String

        ' Purpose: Remove Min or Max word in name if they exists
        ' Assumption: Min and Max come before the Average word in the string

        Dim SearchName As String
        Dim StringIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' Find name to strip from string
        SearchName = " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Minimum", "", "", "", "", "", "")

        ' If found strip out name from string
        StringIndex = OutputName.IndexOf(SearchName)
        If StringIndex >= 1 Then
            ' Result found
            Return OutputName.Substring(0, StringIndex)
        End If

        ' Find name to strip from string
        SearchName = " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Maximum", "", "", "", "", "", "")

        ' If found strip out name from string
        StringIndex = OutputName.IndexOf(SearchName)
        If StringIndex >= 1 Then
            ' Result found
            Return OutputName.Substring(0, StringIndex)
        End If

        ' No match found return original string
        Return OutputName

    End Function

    ''' <summary>
    ''' The words are tried in the order Average, Minimum, Maximum; the first one found decides the
    ''' cut, and the rest are not looked for.
    ''' </summary>
    Friend Function StripAvgMaxMinWords(ByVal OutputName As String) As String

        ' Purpose: Remove Both Avg, Min or Max word in name if they exists
        ' Assumption: Min and Max come before the Average word in the string

        Dim SearchName As String
        Dim StringIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' Find name to strip from string
        SearchName = " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Average", "", "", "", "", "", "")

        ' If found strip out name from string
        StringIndex = OutputName.IndexOf(SearchName)
        If StringIndex > 1 Then
            ' Result found
            Return OutputName.Substring(0, StringIndex)
        End If

        ' Find name to strip from string
        SearchName = " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Minimum", "", "", "", "", "", "")

        ' If found strip out name from string
        StringIndex = OutputName.IndexOf(SearchName)
        If StringIndex > 1 Then
            ' Result found
            Return OutputName.Substring(0, StringIndex)
        End If

        ' Find name to strip from string
        SearchName = " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Maximum", "", "", "", "", "", "")

        ' If found strip out name from string
        StringIndex = OutputName.IndexOf(SearchName)
        If StringIndex > 1 Then
            ' Result found
            Return OutputName.Substring(0, StringIndex)
        End If

        ' No match found return original string
        Return OutputName

    End Function

    ''' <summary>
    ''' Returns the 0-based index of match number NumToFind, or -1 when there are fewer matches or
    ''' NumToFind is 0 or less. "a,b,c" with "," and 2 gives 3. The search restarts one character
    ''' after each match, so overlapping multi-character matches are counted.
    ''' </summary>
    Friend Function GetPosOfNthCharacter(ByRef InString As String, ByRef CharToFind As String, ByRef NumToFind As Integer) As Integer

        Dim CharPos As Integer
        Dim LoopIndex As Integer

        If EXE_Mode Then On Error Resume Next
        CharPos = -1
        If String.IsNullOrEmpty(InString) Then Return CharPos

        For LoopIndex = 1 To NumToFind
            CharPos = InString.IndexOf(CharToFind, CharPos + 1)
            If CharPos = -1 Then
                ' Not found
                Exit For
            End If
        Next

        Return CharPos

    End Function

    ''' <summary>
    ''' InsertLoc is 0-based: "abcd" with "X" at 2 gives "abXcd"; 0 or less prepends, and 4 or more
    ''' appends.
    ''' </summary>
    Friend Function InsertString(ByRef OrigString As String, ByRef NewString As String, ByRef InsertLoc As Integer) As String

        ' Purpose: This function inserts NewString into the OrigString at the character before
        ' InsertLoc.  If InsertLoc is greater than the length of original string, the new
        ' string is appended to original string.  If the original string is empty, the
        ' new value is return as is.

        Dim LocalString As String

        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(OrigString) Then Return NewString
        If String.IsNullOrEmpty(NewString) Then Return OrigString

        If InsertLoc > OrigString.Length - 1 Then
            ' InsertLoc greater than length of string - append string
            LocalString = OrigString + NewString
        Else
            ' Insert new string at specified location
            If InsertLoc <= 0 Then
                ' If insert at beginning of string
                LocalString = NewString + OrigString
            Else
                ' insert in middle of string
                LocalString = OrigString.Substring(0, InsertLoc) + NewString + OrigString.Substring(InsertLoc)
            End If
        End If

        Return LocalString


    End Function

    ''' <summary>
    ''' Empties field FieldNumber (1-based) and keeps its separators. For "a,b,c", field 1 gives
    ''' ",b,c", field 2 gives "a,,c" and field 3 gives "a,b,". An empty field, or one past the end,
    ''' leaves the string unchanged.
    ''' </summary>
    Friend Function NullFieldInString(ByRef InString As String, ByRef FieldNumber As Integer, ByRef SepType As sepTypeEnum) As String

        Dim SepChr As String
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        Dim LocalString As String

        SepChr = GetSepTypeCharacter(SepType)
        StartIndex = GetPosOfNthCharacter(InString, SepChr, FieldNumber - 1)
        ' Return orig string if the field cannot be found
        If StartIndex = -1 And FieldNumber > 1 Then Return InString
        StartIndex += 1

        ' Null field if beyond string length
        If StartIndex >= InString.Length Then Return InString

        ' Find the end delimiter of the field
        EndIndex = InString.IndexOf(SepChr, StartIndex)


        If StartIndex = EndIndex Then
            LocalString = InString
        Else
            ' Build string from right and left sides of InString
            If StartIndex > 0 Then
                LocalString = InString.Substring(0, StartIndex)
            Else
                LocalString = ""
            End If

            If EndIndex > 0 Then LocalString += RightX(InString, EndIndex)

        End If

        Return LocalString

    End Function

    ''' <summary>
    ''' OrigString is trimmed before any search, even when nothing is found. Searching resumes after
    ''' the inserted text, so a replacement that contains FindSubString is not replaced again. With
    ''' ReplaceToNextComma, the text from the match up to the next comma (or the end) is replaced as
    ''' a whole: "a=1,b=2" with "a=" and "a=9" gives "a=9,b=2".
    ''' </summary>
    Friend Function ReplaceStringWithString(ByVal OrigString As String, ByRef FindSubString As String, ByRef ReplaceSubString As String, Optional ByRef ReplaceToNextComma As Boolean = False) As String

        ' Note: OrgString is passed by value, FindSubString and ReplaceSubString are passed by reference

        Dim SearchPos As Integer
        Dim FoundPos As Integer
        Dim SearchLen As Integer
        Dim ReplaceLen As Integer
        Dim CommaLocation As Integer
        Dim ResultString As String

        ' purpose:
        ' returns the updated InOut string after processing whereby the substring FindSubString
        ' is found and replaced in the OrigString by the substring ReplaceSubString.

        ' This function then starts the next search for FindSubString from the position at the
        ' end of the ReplaceSubString.

        SearchPos = 0

        If String.IsNullOrEmpty(OrigString) Then Return ""

        ResultString = OrigString.Trim
        If ResultString.IndexOf(FindSubString, SearchPos) = -1 Then
            ' No matched found.
            Return (ResultString)
        End If

        SearchLen = FindSubString.Length
        ReplaceLen = ReplaceSubString.Length
        CommaLocation = 0

        ' Set Search Position in InOutText
        Do

            FoundPos = ResultString.IndexOf(FindSubString, SearchPos)  ' returns -1 if not found
            If ReplaceToNextComma And FoundPos >= 0 Then
                CommaLocation = ResultString.IndexOf(",", FoundPos + SearchLen)
                If CommaLocation = -1 Then
                    CommaLocation = ResultString.Length - FoundPos - SearchLen
                Else
                    CommaLocation = CommaLocation - FoundPos - SearchLen
                End If
            End If

            If FoundPos >= 1 Then
                ' Start of string not in replacement
                ResultString = ResultString.Substring(0, FoundPos) + ReplaceSubString + ResultString.Substring(FoundPos + SearchLen + CommaLocation, ResultString.Length - FoundPos - SearchLen - CommaLocation)
            ElseIf FoundPos = 0 Then
                ' Start of string in replacement
                ResultString = ReplaceSubString + ResultString.Substring(FoundPos + SearchLen + CommaLocation, ResultString.Length - FoundPos - SearchLen - CommaLocation)
            End If

            SearchPos = FoundPos + ReplaceLen

        Loop While FoundPos <> -1

        Return ResultString

    End Function

    Friend Function GetTrimmedScenarioName(ByRef FullName As String, Optional ByRef StaticHeader As String = "") As String

        ' The full scenario name is returned as is.
        Return FullName

        Dim GetTrimDDDString As String
        Dim GetTrimString As String
        Dim FontString As String
        Dim FloatFontSize As Single
        Dim BoldFlag As Boolean
        Dim ItalicFlag As Boolean

        If EXE_Mode Then On Error Resume Next

        With FORMWorkspace
            FontString = .Font.Name
            FloatFontSize = .Font.Size
            BoldFlag = .Font.Bold
            ItalicFlag = .Font.Italic
        End With

        GetTrimDDDString = StaticHeader + FullName
        GetTrimString = GetTrimDDDString

        Return GetTrimString

    End Function

    ''' <summary>
    ''' User commas become character code 21 (or ReplaceWithChar), so they cannot be taken for the
    ''' field separator. AddFluidComma restores "," only for the default character.
    ''' </summary>
    Friend Function RemoveFluidComma(ByVal OrigFluid As String, Optional ByVal ReplaceWithChar As String = "", Optional ByVal TrimString As Boolean = True) As String

        ' Returns string with "," replaced with array sep character
        ' - need to be able to distinguish commas added by user from
        ' commas to seperate list field items

        Dim NewString As String
        Dim SubString As String

        If String.IsNullOrEmpty(OrigFluid) Then Return ""

        ' Set substring value to replace commas with
        If ReplaceWithChar.Length = 0 Then
            SubString = System.Convert.ToChar(21)
        Else
            SubString = ReplaceWithChar
        End If

        ' Replace the "," character with the substitute character
        NewString = OrigFluid.Replace(",", SubString)

        If TrimString Then NewString = NewString.Trim

        Return NewString

    End Function

    ''' <summary>
    ''' Elements 1 to NumStringArray are used; index 0 is ignored. The first occurrence is kept and
    ''' later duplicates are removed, keeping order. The inner scan runs from the end down, so
    ''' shifting entries left only moves entries already checked. The For bound is evaluated once,
    ''' so passes beyond the reduced count find an empty inner range and do nothing. Example: {"A",
    ''' "b", "a"} ignoring case becomes {"A", "b"} with count 2.
    ''' </summary>
    Friend Sub RemDupsInStrArray(ByRef StringArray() As String, ByRef NumStringArray As Integer, Optional ByVal CaseSensitive As Boolean = True)

        ' Removes repeat strings from array
        Dim MainIndex As Integer
        Dim SubLoop As Integer
        Dim ShiftLoop As Integer

        For MainIndex = 1 To NumStringArray
            ' Select string to lookup dups for
            Dim StringValue As String = StringArray(MainIndex)
            If Not CaseSensitive Then StringValue = ToUpperAFT(StringValue)

            ' Look for repeat in array
            For SubLoop = NumStringArray To MainIndex + 1 Step -1
                If (CaseSensitive And StringArray(SubLoop) = StringValue) Or
                        (Not CaseSensitive And ToUpperAFT(StringArray(SubLoop)) = StringValue) Then
                    ' Repeat string found - shift array values down starting with found element 
                    ' and decrement number of string array values
                    For ShiftLoop = SubLoop To NumStringArray - 1
                        StringArray(ShiftLoop) = StringArray(ShiftLoop + 1)
                    Next
                    ' Decrement number of strings in array
                    NumStringArray -= 1
                End If
            Next
        Next

        ' Resize array to remove unused element
        ReDim Preserve StringArray(NumStringArray)

    End Sub

    ''' <summary>
    ''' Same rules as RemDupsInStrArray: 1-based, first occurrence kept, and the array resized to
    ''' upper bound NumIntArray.
    ''' </summary>
    Friend Sub RemDupsInIntArray(ByRef IntArray() As Integer, ByRef NumIntArray As Integer)

        ' Removes repeat integers from array
        Dim MainIndex As Integer
        Dim SubLoop As Integer
        Dim ShiftLoop As Integer

        For MainIndex = 1 To NumIntArray
            ' Select integer to lookup dups for
            Dim IntValue As Integer = IntArray(MainIndex)

            ' Look for repeat in array
            For SubLoop = NumIntArray To MainIndex + 1 Step -1
                If IntArray(SubLoop) = IntValue Then
                    ' Repeat found - shift array values down starting with found element 
                    ' and decrement number of array values
                    For ShiftLoop = SubLoop To NumIntArray - 1
                        IntArray(ShiftLoop) = IntArray(ShiftLoop + 1)
                    Next
                    ' Decrement number of integers in array
                    NumIntArray -= 1
                End If
            Next
        Next

        ' Resize array to remove unused element
        ReDim Preserve IntArray(NumIntArray)

    End Sub

    ''' <summary>
    ''' Keeps first occurrences in their original order; Contains makes the cost quadratic in the
    ''' list length.
    ''' </summary>
    Friend Function GetIntegerListDupesRemoved(ByVal ListIn As List(Of Integer)) As List(Of Integer)

        Dim ResultList As New List(Of Integer)

        For Each Item In ListIn
            If Not ResultList.Contains(Item) Then
                ResultList.Add(Item)
            End If
        Next

        Return ResultList

    End Function

    ''' <summary>
    ''' The CRLF pair is replaced first so it becomes a single replacement character, then lone CR
    ''' and LF are replaced. The default character matches the one in AddNotesCRLF, so the two
    ''' reverse each other.
    ''' </summary>
    Friend Function RemoveNotesCRLF(ByVal OrigNotes As String, Optional ByRef ReplaceWithChar As String = "", Optional ByRef TrimString As Boolean = True) As String

        ' Returns string with replacement of vbCrLF with either the substitute
        ' character or the given ReplaceWithChar

        Dim NewString As String

        If String.IsNullOrEmpty(OrigNotes) Then Return ""

        ' Set value to replace line breaks with
        If ReplaceWithChar = "" Then
            ' ReplaceWithChar is by reference, so a caller variable holding "" ends up holding
            ' character code 21.
            ReplaceWithChar = System.Convert.ToChar(21)
        End If

        ' Replace line breaks with the replacement character
        If TrimString Then
            NewString = OrigNotes.Replace(vbCrLf, ReplaceWithChar).Trim
            If NewString.IndexOf(vbCr) >= 0 Then NewString = NewString.Replace(vbCr, ReplaceWithChar).Trim
            If NewString.IndexOf(vbLf) >= 0 Then NewString = NewString.Replace(vbLf, ReplaceWithChar).Trim
        Else
            NewString = OrigNotes.Replace(vbCrLf, ReplaceWithChar)
            If NewString.IndexOf(vbCr) >= 0 Then NewString = NewString.Replace(vbCr, ReplaceWithChar)
            If NewString.IndexOf(vbLf) >= 0 Then NewString = NewString.Replace(vbLf, ReplaceWithChar)
        End If

        Return NewString
    End Function

    ''' <summary>
    ''' Every occurrence is removed wherever it stands: with "," as the separator, "1,234,567" gives
    ''' "1234567" and "1,2" gives "12".
    ''' </summary>
    Friend Function StripThousandSep(ByVal InString As String) As String
        ' Returns string with ThousandsSep character removed

        Dim OutString As String
        Dim SepLoc As Integer

        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrEmpty(InString) Then Return ""
        ' If thousand separator symbol is empty - do nothing
        If ThousandSepSymbol.Length = 0 Then Return InString

        ' Find each location of the separator in string and remove it
        OutString = InString
        SepLoc = OutString.IndexOf(ThousandSepSymbol)
        While SepLoc <> -1
            If SepLoc = 0 Then
                OutString = RightX(OutString, SepLoc + 1)
            Else
                OutString = OutString.Substring(0, SepLoc) + RightX(OutString, SepLoc + 1)
            End If
            SepLoc = OutString.IndexOf(ThousandSepSymbol)
        End While

        Return OutString

    End Function

    ''' <summary>
    ''' Empty input returns without touching Outstring1 and Outstring2, so they keep the caller's
    ''' values. Text without spaces goes wholly into Outstring1.
    ''' </summary>
    Friend Sub SplitTextInTwo(ByRef InString As String, ByRef Outstring1 As String, ByRef Outstring2 As String)

        ' Find a space near the middle of InString and split the string
        ' into two parts at that space.

        Dim NumChar As Integer
        Dim SearchPosForward As Integer
        Dim SearchPosBack As Integer
        Dim MidIndex As Integer

        If String.IsNullOrEmpty(InString) Then Exit Sub
        If InString.IndexOf(" ") = -1 Then
            Outstring1 = InString
            Outstring2 = ""
            Exit Sub
        End If

        NumChar = InString.Length
        ' "/" is floating division and the Integer assignment rounds half to even: a length of 11
        ' gives 6, and a length of 9 gives 4.
        MidIndex = NumChar / 2

        ' If possible, find a space before and after MidIndex.
        SearchPosForward = MidIndex
        While InString.Substring(SearchPosForward, 1) <> " "
            SearchPosForward = SearchPosForward + 1
            If SearchPosForward = NumChar Then
                Exit While
            End If
        End While

        SearchPosBack = MidIndex
        While InString.Substring(SearchPosBack - 1, 1) <> " "
            SearchPosBack = SearchPosBack - 1
            If SearchPosBack - 1 < 0 Then
                Exit While
            End If
        End While

        ' The nearer space wins and ties go forward. Example: "ab cd efgh" has a space at the
        ' middle index 5, so it splits into "ab cd" and "efgh".
        If Math.Abs(MidIndex - SearchPosBack) < Math.Abs(MidIndex - SearchPosForward) Then
            MidIndex = SearchPosBack
        Else
            MidIndex = SearchPosForward
        End If
        Outstring1 = InString.Substring(0, MidIndex).Trim
        Outstring2 = InString.Substring(MidIndex).Trim

    End Sub

    ''' <summary>
    ''' Cutoff is 0-based; a Cutoff equal to or larger than the length gives "".
    ''' </summary>
    Friend Function RightX(ByVal InString As String, ByVal Cutoff As Integer) As String
        ' Returns the entire string beginning at position Cutoff until the end

        If String.IsNullOrEmpty(InString) Then
            Return ""
        ElseIf InString.Length - Cutoff >= 0 Then
            Return InString.Substring(Cutoff)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Drops everything from the last "(" on, including text after the closing ")": "a (b) c" gives
    ''' "a". When more than one ")" follows that "(", one more level is removed, so "Flow (a (b))"
    ''' gives "Flow". Text without "(" comes back unchanged.
    ''' </summary>
    Friend Function RemoveEndParentheticalString(ByVal InString As String) As String

        ' This function strips the end parenthetical expression
        ' and returns the rest.  if it can't find it, return whole string
        Dim ParenStartSymbol As String
        Dim ParenEndSymbol As String
        Dim LastCharIndex As Integer
        Dim ParenCounter As Integer
        Dim NewString As String

        If String.IsNullOrEmpty(InString) Then Return ""

        ParenStartSymbol = "("
        ParenEndSymbol = ")"

        ' Quick bail conditions
        If InString.IndexOf(ParenStartSymbol) = -1 Then Return InString

        ParenCounter = 0

        ' Search backwards for the last open paren
        LastCharIndex = InString.Length - 1
        While InString.Substring(LastCharIndex, 1) <> ParenStartSymbol
            If InString.Substring(LastCharIndex, 1) = ParenEndSymbol Then
                ParenCounter = ParenCounter + 1
            End If
            LastCharIndex = LastCharIndex - 1
        End While

        ' If text exists before the parenthetical string, keep it
        If LastCharIndex >= 1 Then
            NewString = InString.Substring(0, LastCharIndex).Trim
        Else
            NewString = ""
        End If


        ' Now make sure there is not another opening paren if the first open paren
        ' was actually closed.
        If ParenCounter > 1 Then
            Dim NewString2 As String
            ' Now remove end parenthetical string again
            NewString2 = RemoveEndParentheticalString(NewString)
            If NewString2.Length > 0 Then NewString = NewString2
        End If


        Return NewString

    End Function

    ''' <summary>
    ''' Same layout as FillGEPipeGridComboLists: ComboIndex 1 with AlternateList 0 gives "Replace
    ''' With|Add|Remove|", and unlisted combinations give "".
    ''' </summary>
    Friend Function FillGEJctGridComboLists(ByVal ComboIndex As Integer, Optional ByVal AlternateList As Integer = 0) As String
        ' Alternate List - specfies an alternate list to use  (ex. List currently depends on other values in a row)
        Dim Divider As String
        Dim ComboStr As String
        Divider = "|"

        ComboStr = ""
        ' Fill control with list

        Select Case ComboIndex
            Case 1
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 5
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 8
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 2
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 4
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 6
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 7
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
            Case 3
                Select Case AlternateList
                    Case 0
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(2) + Divider
                        ComboStr = ComboStr + GetGEJctGridComboListText(4) + Divider
                    Case 1
                        ComboStr = ComboStr + GetGEJctGridComboListText(0) + Divider
                End Select
        End Select

        ' Return Value
        FillGEJctGridComboLists = ComboStr
        Exit Function
    End Function

    Friend Function GetGEJctGridComboListText(ByVal TextIndex As Integer) As String

        ' NOTE:  These strings must match the strings in the form design which are used
        ' to select the strings in the Edit Box.  This makes deleting and adding text values in ComboListText 
        ' simpler.

        Select Case TextIndex
            Case 0
                Return "Replace With"
            Case 1
                Return "Replace All"
            Case 2
                Return "Add"
            Case 3
                Return "Update"
            Case 4
                Return "Remove"
            Case 5
                Return "--------------------"
        End Select
        Return Nothing

    End Function

    ''' <summary>
    ''' Every index from 0 to 5 has text, so an unmatched or empty ComboText returns 0, the same
    ''' value as "Replace With".
    ''' </summary>
    Friend Function GetGEJctGridComboListEnum(ByVal ComboText As String) As Integer

        Dim Index As Integer

        ' Find combo list enum based on sting
        ' Loop though enumerations starting with enum that represents first number to
        ' test
        For Index = 0 To 5
            If ComboText = GetGEJctGridComboListText(Index) Then GetGEJctGridComboListEnum = Index
        Next

    End Function

    Friend Function GetNumCharToEqualTextLength(ByRef InString As String, ByRef AChar As String) As Integer

    End Function

    ''' <summary>
    ''' InString is by reference, so the caller's variable is changed too. Zeros are stripped only
    ''' from text containing DecimalSymbol: "12.500" gives "12.5", "20.00" gives "20" with
    ''' RemoveDecimal, and "100" stays "100".
    ''' </summary>
    Friend Function RemoveDecimalZeroes(ByRef InString As String, Optional ByVal RemoveDecimal As Boolean = True) As String

        ' General function that removes the last "0"s fromm a string.

        ' Assumptions
        ' if function is used before string is formatted, zeroes are not removed if result is "0"

        If String.IsNullOrEmpty(InString) Then Return ""

        ' Check for string which is not equal to "0" and has a decimal - don't change other strings
        If InString <> "0" And InString.IndexOf(DecimalSymbol) >= 0 Then
            ' Had decimal - remove right most zeroes back to decimal
            While RightX(InString, InString.Length - 1) = "0"
                InString = InString.Substring(0, InString.Length - 1)
            End While
        End If

        ' Now remove the last decimal sign in the string
        If RemoveDecimal Then
            If RightX(InString, InString.Length - 1) = DecimalSymbol Then
                InString = InString.Substring(0, InString.Length - 1)
            End If
        End If

        Return InString

    End Function

    ''' <summary>
    ''' Returns a 0-based index, and a negative count searches from the end. In "a b c" with " ", 1
    ''' gives 1, 2 gives 3 and -1 gives 3. A count of 0 always gives -1. Each position is compared
    ''' singly, so CheckChar must be one character.
    ''' </summary>
    Friend Function FindNthCharacterOccurrence(ByVal InString As String, ByVal CheckChar As String, ByVal NthOccurance As Integer) As Integer

        ' Purpose:  Find the location of the nth instance of the character CheckChar
        ' in the string InString counting from the beginning of the string (or from the
        ' end if NthOccurance is negative).  -1 is returned if nth occurence character is not found.

        Dim CharCounter As Integer
        Dim LoopIndex As Integer
        Dim ReturnIndex As Integer
        Dim StartLoop As Integer
        Dim EndLoop As Integer
        Dim StepSize As Integer

        If EXE_Mode Then On Error Resume Next

        'Default result
        CharCounter = 0
        ReturnIndex = -1

        If NthOccurance > 0 Then
            ' start from beginning and move forward
            StartLoop = 0
            EndLoop = InString.Length - 1
            StepSize = 1
        Else
            ' start from end and move backwards
            StartLoop = InString.Length - 1
            EndLoop = 0
            StepSize = -1
        End If
        For LoopIndex = StartLoop To EndLoop Step StepSize
            If InString.Substring(LoopIndex, 1) = CheckChar Then
                CharCounter = CharCounter + 1
                ReturnIndex = LoopIndex
                If CharCounter = Math.Abs(NthOccurance) Then
                    ' Number of specified character occurances has been found
                    Exit For
                End If
            End If
        Next LoopIndex

        If CharCounter <> Math.Abs(NthOccurance) Then ReturnIndex = -1
        Return ReturnIndex

    End Function

    ''' <summary>
    ''' Like FindNthCharacterOccurrence with -1, but it also returns -1 for empty input.
    ''' </summary>
    Friend Function FindLastCharacterOccurrence(ByVal InString As String, ByVal CheckChar As String) As Integer

        ' Find last occurence of CheckChar
        ' Result:  -1 - NOT FOUND or CheckChar not Specified

        Dim CharCounter As Integer
        Dim LoopIndex As Integer

        If EXE_Mode Then On Error Resume Next

        'Default result
        CharCounter = -1
        If String.IsNullOrEmpty(InString) Or String.IsNullOrEmpty(CheckChar) Then Return CharCounter
        For LoopIndex = 0 To InString.Length - 1
            If InString.Substring(LoopIndex, 1) = CheckChar Then
                CharCounter = LoopIndex
            End If
        Next LoopIndex

        Return CharCounter

    End Function

    Public Function ToSTR(ByVal s As DateTime) As String
        Return s.ToString
    End Function

    ''' <summary>
    ''' CInt(True) is -1 in VB, so True gives "-1" and False gives "0".
    ''' </summary>
    Public Function ToSTR(ByVal s As Boolean) As String
        Return CInt(s).ToString
    End Function

    ''' <summary>
    ''' The text follows the current culture, so the decimal mark can be a comma.
    ''' </summary>
    Public Function ToSTR(ByVal s As Single) As String
        Return s.ToString
    End Function

    Public Function ToSTR(ByVal s As Double) As String
        Return s.ToString
    End Function

    Public Function ToSTR(ByVal s As Integer) As String
        Return s.ToString
    End Function

    Public Function ToSTR(ByVal s As Long) As String
        Return s.ToString
    End Function

    ' Takes a List of Strings and converts it to a HTML Table, and returns it.
    ' boldColumns is a comma-sperated list of columns that will be rendered as bold
    ' tablestyle is a string that will be placed into the table html tag as in "<table border='1' ...>
    ' cellstyle is a string that will be placed into the table cell tag as in <td class='row'>
    Public Function ToHTMLTable(ByVal slist As List(Of String()), ByVal boldColumns As String,
                            ByVal tablestyle As String, ByVal cellstyle As String) As String
        If slist.Count = 0 Then Return ""
        Dim str As String = "<table  " & tablestyle & ">"

        Dim colnum As Integer = 0
        If slist Is Nothing Then Return ""

        For Each row() As String In slist
            colnum = 0
            str = str & "<tr>"
            For Each field As String In row
                ' Column numbers are 0-based, and both sides are wrapped in commas so "1" does not
                ' match "10": boldColumns "0,2" bolds the first and third cells of every row.
                ' Spaces in boldColumns stop a match.
                If ("," + boldColumns + ",").Contains("," + colnum.ToString + ",") Then
                    str = str & "<td " & cellstyle & "><b>" & field & "</b></td>"
                Else
                    str = str & "<td " & cellstyle & ">" & field & "</td>"
                End If
                colnum += 1
            Next
            str = str & "</tr>"
        Next
        str = str + "</table>"
        Return str
    End Function

    ' Convert a string into all uppercase
    Friend Function ToUpperAFT(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then Return ""
            Return str.ToUpper(CultureInfoObj)
        Catch ex As Exception
            Return str
        End Try

    End Function

    ' Convert a string into all lowercase
    Friend Function ToLowerAFT(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then Return ""
            Return str.ToLower(CultureInfoObj)
        Catch ex As Exception
            Return str
        End Try

    End Function

    ' Takes an excel range string like A1 and converts it to two integers (row,col)
    Friend Sub ConvertExcelCellReferenceToRC(ByVal ExcelRef As String, ByRef RowNum As Integer, ByRef ColNum As Integer, ByRef AFTRefString As String)

        Dim EndCounter As Integer
        Dim LoopCounter As Integer
        Dim asc As Integer
        Dim rownumflag As Integer = 0

        Dim cArray() As Char
        RowNum = 0
        ColNum = 0
        ' Nothing gives "ERROR", while an empty string gives "0::0".
        If ExcelRef Is Nothing Then
            AFTRefString = "ERROR"
            Exit Sub
        End If
        ExcelRef = ExcelRef.Trim()

        cArray = ExcelRef.ToCharArray()
        EndCounter = cArray.Length - 1
        ' Only upper-case letters, digits and "$" are accepted, with letters before digits.
        ' "$AB$12" gives row 12, column 1*26+2 = 28, and "12::28". A lower-case letter or any
        ' other character gives "ERROR" with both numbers set to 0.
        For LoopCounter = 0 To EndCounter
            asc = Convert.ToInt32(cArray(LoopCounter))
            If asc = AFTtoAsc("$") Then
                Continue For
            ElseIf asc >= AFTtoAsc("A") And asc <= AFTtoAsc("Z") Then
                If rownumflag > 0 Then
                    RowNum = 0
                    ColNum = 0
                    AFTRefString = "ERROR"
                    Exit Sub
                End If
                ColNum = ColNum * 26 + (asc - AFTtoAsc("A") + 1)
            ElseIf asc >= AFTtoAsc("0") And asc <= AFTtoAsc("9") Then
                If rownumflag = 0 Then
                    rownumflag = LoopCounter + 1
                End If
                RowNum = RowNum * 10 + (asc - AFTtoAsc("0"))
            Else
                RowNum = 0
                ColNum = 0
                AFTRefString = "ERROR"
                Exit Sub
            End If
        Next
        AFTRefString = RowNum.ToString + "::" + ColNum.ToString
        Exit Sub

    End Sub


    ' Converts a column index number to its A1 column letter representation.
    Friend Function ColumnIndexToColumnLetter(ByVal colIndex As Integer) As String
        ' Bijective base 26: 28 gives (27 mod 26) = 1, which is "B", then 1 gives "A", so the
        ' result is "AB". 26 gives "Z", and 0 or less gives "".
        Dim div As Int32 = colIndex
        Dim colLetter As String = String.Empty
        Dim mode As Int32 = 0
        While div > 0
            mode = (div - 1) Mod 26
            colLetter = Convert.ToChar(65 + mode) & colLetter
            div = (div - mode) \ 26
        End While 'end while (div > 0)
        Return colLetter
    End Function

    Friend Function BuildExcelA1String(ByVal RowIndex As Integer, ByVal ColVal As Integer) As String
        ' Row 12 and column 28 give "AB12".
        Return (ColumnIndexToColumnLetter(ColVal) & RowIndex.ToString())
    End Function

    ' Takes a list of integers, puts it into a comma-seperated string, optionally adding the list-length as the first element
    Friend Function ConvertListToCommaSepString(ByVal LocalList As List(Of Integer), ByVal AddCountAtStart As Boolean) As String

        ' {5, 7} gives "2,5,7" with the count and "5,7" without it; an empty list gives "0" or "".
        Dim CommaStr As String = ""
        If AddCountAtStart Then
            CommaStr = LocalList.Count.ToString
        End If
        If LocalList.Count = 0 Then Return CommaStr

        If AddCountAtStart Then
            CommaStr = CommaStr & "," & LocalList(0)
        Else
            CommaStr = LocalList(0)
        End If

        Dim Index1 As Integer
        For Index1 = 1 To LocalList.Count - 1
            CommaStr = CommaStr & "," & LocalList(Index1)
        Next

        Return CommaStr

    End Function

    ' Read the comma separated data from localdataline and put into a list of integers
    ' if Countatstart = True, then the first field is the number of fields.
    Friend Function ReadCSVDataToIntList(ByVal LocalDataLine As String, ByVal CountAtStart As Boolean) As List(Of Integer)

        Dim LoopIndex As Integer = 1
        Dim SepType As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim ErrNum As Integer = 0
        Dim Result As Integer
        Dim MaxCount As Integer
        Dim FieldCount As Integer = 0

        Dim ResultList As New List(Of Integer)
        If CountAtStart Then
            GetIntegerData(LocalDataLine, LoopIndex, SepType, MaxCount, ErrNum)
        Else
            MaxCount = -1
        End If
        ' Reads until a field fails or MaxCount values are stored; the count field itself is never
        ' added. Without CountAtStart, MaxCount -1 never matches, so reading stops only at the
        ' first failed field.
        Do
            If FieldCount = MaxCount Then Exit Do
            GetIntegerData(LocalDataLine, LoopIndex, SepType, Result, ErrNum)
            If ErrNum = 0 Then
                ResultList.Add(Result)
                FieldCount += 1
            End If
        Loop Until ErrNum <> 0 Or FieldCount = MaxCount

        Return ResultList

    End Function

    Friend Function ConvertFractionalNumberToDecimal(ByVal InputFraction As String) As Single

        ' Output: if a valid fraction, the decimal equivalent, else a 0.0

        ' Function takes a fractional number and returns the decimal equivalent.


        ' Inputs:
        ' InputFraction: the Fractional number examples: 1 3/4, 2/3, and -5/11
        ' Form:  InputFraction any string with the first character optionally -,
        ' any number of whole numbers (optional),
        ' seperated by a space or a dash
        ' followed by / separating two positive whole
        ' numbers
        Dim NegativeFlag As Integer = 1 ' so that -2 1/3 is counted as -(2 + 1/3)
        Dim LeftValue As Single = 0.0
        Dim NumSingle As Single = 0.0
        Dim DemSingle As Single = 1.0
        Try

            ' Trim the string and check if it is negative, 
            ' also removing the "-" from the string.
            InputFraction = InputFraction.Trim
            ' Text containing "." is parsed directly, before quotes or the sign are touched.
            If InputFraction.Contains(".") Then
                Return CSingle(InputFraction, False, False)
            End If
            ' Double quote characters are removed, so a value written with a trailing quote still
            ' parses.
            InputFraction = InputFraction.Replace("""", "")
            ' The sign is taken off first, so it is not counted as a whole/fraction separator, and
            ' it is applied to the whole result: "-2 1/3" gives -(2 + 1/3) ≈ -2.333.
            If InputFraction.Substring(0, 1) = "-" Then
                NegativeFlag = (-1)
                InputFraction = InputFraction.Substring(1, Len(InputFraction) - 1)
            End If

            ' If a ratio could exist in the input, then parse carefully
            Dim subfractionStringArray() As String
            If System.Text.RegularExpressions.Regex.Matches(InputFraction,
                System.Text.RegularExpressions.Regex.Escape("/")).Count = 1 Then
                Dim DashCount As Integer = InputFraction.Count(Function(c As Char) c = "-"c)
                Dim SpaceCount As Integer = InputFraction.Count(Function(c As Char) c = " "c)
                If DashCount > 1 Then
                    subfractionStringArray = InputFraction.Split("-"c)
                    LeftValue = CSingle(subfractionStringArray(0).Trim(), False, False)
                    subfractionStringArray = subfractionStringArray(1).Split("/"c)
                    If subfractionStringArray.Count = 2 Then
                        NumSingle = CSingle(subfractionStringArray(0), False, False)
                        DemSingle = CSingle(subfractionStringArray(1), False, False)
                    End If
                ElseIf SpaceCount > 1 Then
                    'There are spaces in the display string, i.e. "1 3/4"
                    subfractionStringArray = InputFraction.Split(" "c)
                    LeftValue = CSingle(subfractionStringArray(0).Trim(), False, False)
                    subfractionStringArray = subfractionStringArray(1).Split("/"c)
                    If subfractionStringArray.Count = 2 Then
                        NumSingle = CSingle(subfractionStringArray(0), False, False)
                        DemSingle = CSingle(subfractionStringArray(1), False, False)
                    End If
                Else
                    'Try spliting on " " and then "-".  If both of those
                    ' yield only a single value, then the string is a fraction
                    ' without a whole value in the front, i.e. "1/2".
                    subfractionStringArray = InputFraction.Split(" "c)
                    If subfractionStringArray.Count = 1 Then
                        subfractionStringArray = InputFraction.Split("-"c)
                    End If
                    ' More than one separator gives 0. "1 3/4" and "1-3/4" both give 1.75, and
                    ' "2/3" gives about 0.6667.
                    If subfractionStringArray.Count > 2 Then
                        Return 0.0
                    ElseIf subfractionStringArray.Count = 1 Then
                        subfractionStringArray = InputFraction.Split("/"c)
                        NumSingle = CSingle(subfractionStringArray(0), False, False)
                        DemSingle = CSingle(subfractionStringArray(1), False, False)
                    Else
                        LeftValue = CSingle(subfractionStringArray(0), False, False)
                        subfractionStringArray = subfractionStringArray(1).Split("/"c)
                        NumSingle = CSingle(subfractionStringArray(0), False, False)
                        DemSingle = CSingle(subfractionStringArray(1), False, False)
                    End If
                End If
                ' A zero denominator gives infinity rather than an exception, since Single
                ' division does not throw.
                Return NegativeFlag * (LeftValue + NumSingle / DemSingle)

            Else
                ' Without a fraction, a single dash returns the part before it: "3-4" gives 3.
                If InputFraction.Count(Function(c As Char) c = "-"c) = 1 Then
                    'If no fraction exists, but a dash, return the value before it.
                    subfractionStringArray = InputFraction.Split("-"c)
                    Return CSingle(subfractionStringArray(0), False, False)
                End If
                Return CSingle(InputFraction, False, False)
            End If

        Catch ex As Exception


            ' Empty or Nothing input fails in Trim or Substring, lands here and returns 0.
            Return 0.0
        End Try
    End Function


End Module
