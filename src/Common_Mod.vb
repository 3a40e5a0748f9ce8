''' <summary>
''' Shared helpers for a Windows Forms engineering application: modifier-key tests, color cycling
''' and spectrum mapping, process checks and launching, time formatting, INI and registry reads, a
''' small call-trace stack, and centralized message and file dialogs. Many routines read
''' program-wide globals such as EXE_Mode, AppVersion, BatchMode, FORMMDI, LanguageObj and the
''' workspace group arrays. GetSpecialOutputFlags produces the special output markers.
''' GetSpecialOutputText and SelectColorFromSpectrum recognize them through the same threshold
''' table, so all three must change together. Messages in this module go through ShowMessage, which
''' shows a dialog owned by the form that SwitchIncomingObjectToForm resolves, or in batch mode adds
''' the text to the batch error list.
''' </summary>
Module Common_Mod
    'Path API Constants and Declares

	Friend Declare Function SetDllDirectoryA Lib "kernel32" (ByVal lpPathName As String) As Long

    ''' <summary>
    ''' Shell special-folder identifiers (CSIDL values) and the SHGetFolderPath type flags.
    ''' CSIDL_FLAG_CREATE is ORed onto a folder identifier to ask the shell to create the folder
    ''' when it is absent.
    ''' </summary>
    Friend Const CSIDL_APPDATA As Integer = 26
    Friend Const CSIDL_LOCAL_APPDATA As Integer = 28
    Friend Const CSIDL_COMMON_APPDATA As Integer = 35
    Friend Const CSIDL_PROGRAM_FILES As Integer = 38

    Friend Const S_OK As Integer = 0
    Friend Const S_FALSE As Integer = 1
    Friend Const E_INVALIDARG As Integer = &H80070057
    Friend Const SHGFP_TYPE_CURRENT As Integer = 0
    Friend Const SHGFP_TYPE_DEFAULT As Integer = 1
    Friend Const CSIDL_FLAG_CREATE As Integer = &H8000

	'Declaration of routines used in Trace
	Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer
	Declare Function WriteProfileString Lib "kernel32" Alias "WriteProfileStringA" (ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Integer

    'Declaration of Windows API calls used in Windows Registry Function

    Private Const MAX_STRING_LEN As Integer = 255
    ''' <summary>
    ''' Call-trace stack state. CallTree is used from index 1, NumCalls is the index of the top
    ''' entry (0 when empty), and MaxCalls is the current upper bound, which PushCall raises in
    ''' steps of 10.
    ''' </summary>
    Private NumCalls As Integer
    Private MaxCalls As Integer
    Private CallTree() As String
	Private Const READ_CONTROL As Integer = &H20000
	Private Const KEY_QUERY_VALUE As Integer = &H1
	Private Const KEY_SET_VALUE As Integer = &H2
	Private Const KEY_CREATE_SUB_KEY As Integer = &H4
	Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
	Private Const KEY_NOTIFY As Integer = &H10
	Private Const KEY_CREATE_LINK As Integer = &H20
	''' <summary>
	''' A sum of distinct single-bit flags, so it equals their bitwise OR, &amp;H2003F. It is
	''' declared as Double and converted back to Integer when passed to RegOpenKeyEx.
	''' </summary>
	Private Const KEY_ALL_ACCESS As Double = KEY_QUERY_VALUE + KEY_SET_VALUE + KEY_CREATE_SUB_KEY + KEY_ENUMERATE_SUB_KEYS + KEY_NOTIFY + KEY_CREATE_LINK + READ_CONTROL
	Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002
	Private Const ERROR_SUCCESS As Integer = 0
	Private Const REG_SZ As Integer = 1 'Unicode nul terminated string
	Private Const REG_DWORD As Integer = 4 '32-bit number
	Private Const gREGKEYSYSINFOLOC As String = "SOFTWARE\Microsoft\Shared Tools Location"
	Private Const gREGVALSYSINFOLOC As String = "MSINFO"
	Private Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
	Private Const gREGVALSYSINFO As String = "PATH"

	Const VER_PLATFORM_WIN32s As Integer = 0
	Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
	Const VER_PLATFORM_WIN32_NT As Integer = 2
    Const ERROR_ALREADY_EXISTS As Integer = 183

    Friend mlngHMutex As Integer

    Public Function RegOpenKeyEx(ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
        Return 0
    End Function

    Public Function RegQueryValueEx(ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
        Return 0
    End Function

    Public Function RegCloseKey(ByVal hKey As Integer) As Integer
        Return 0
    End Function

    'Routines to determine if a key was pressed with a mouse click	**********************************'
    ' AltMaskSelected
	' CtrlMaskSelected
	' ShiftMaskSelected
	' IsMouseClickOnLine
    '**************************************************************************************************'

    Friend Function AltMaskSelected(ByRef Shift As Integer) As Boolean
        ' Shift holds a modifier bit mask: 1 = Shift, 2 = Ctrl, 4 = Alt. The four cases are
        ' exactly the values 0 to 7 with the Alt bit set, so any value of 8 or more returns False
        ' even when bit 4 is set.
        Select Case Shift
            Case 4
                Return True
            Case 6
                Return True
            Case 5
                Return True
            Case 7
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function CtrlMaskSelected(ByRef Shift As Integer) As Boolean
        ' Same mask scheme: 2, 3, 6 and 7 are the values below 8 with the Ctrl bit set. For
        ' example, Ctrl+Shift gives 3 and returns True.
        Select Case Shift
            Case 2
                Return True
            Case 3
                Return True
            Case 6
                Return True
            Case 7
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function ShiftMaskSelected(ByRef Shift As Integer, Optional ByRef ShiftReverse As Boolean = False) As Boolean
        ' 1, 3, 5 and 7 are the values below 8 with the Shift bit set.
        Select Case Shift
            Case 1
                ShiftMaskSelected = True
            Case 3
                ShiftMaskSelected = True
            Case 5
                ShiftMaskSelected = True
            Case 7
                ShiftMaskSelected = True
            Case Else
                ShiftMaskSelected = False
        End Select
        ' ShiftReverse inverts the answer, so with it set, Shift = 0 returns True and Shift = 1
        ' returns False.
        If ShiftReverse Then ShiftMaskSelected = Not ShiftMaskSelected
    End Function

    ''' <summary>
    ''' For each second index j from 1 to NumYItems, checks that every Array1(i, j) with i from 2 to
    ''' NumXItems is near Array1(1, j), using NearRealNumbers with tolerance 0.99999. Both indices
    ''' are 1-based, and the first mismatch exits with False.
    ''' </summary>
    Friend Function AllArrayValuesSame(ByRef Array1 As Object, ByRef NumXItems As Object, ByRef NumYItems As Object) As Boolean
        'Return true if all values in each row of the array are nearly equal
        Dim i, j As Integer
        Dim FirstValue As Object

        ' With zero or one item per row there is nothing to compare, so the result is True without
        ' reading the array. A NumYItems of 0 also gives True.
        If NumXItems <= 1 Then
            AllArrayValuesSame = True
        Else
            ' Set to False first so that an Exit Function from inside the loops returns False;
            ' only finishing every row reaches the True below.
            AllArrayValuesSame = False
            For j = 1 To NumYItems
                i = 1
                FirstValue = Array1(i, j)
                For i = 2 To NumXItems
                    If Not NearRealNumbers(FirstValue, Array1(i, j), 0.99999) Then Exit Function
                Next
            Next
            AllArrayValuesSame = True
        End If
    End Function

    ''' <summary>
    ''' Loops over indices 1 to NumInArray. Xor is True when an element differs from TestType, which
    ''' stops the loop with False. A NumInArray of 0 leaves the result True.
    ''' </summary>
    Friend Function IsBoolArrayAll(ByRef TestType As Boolean, ByRef TestArray() As Boolean, ByRef NumInArray As Integer) As Boolean
        'Return true if ALL values of the array match TestType - false otherwise
        If EXE_Mode Then On Error GoTo RoutineError

        IsBoolArrayAll = True
        For i As Integer = 1 To NumInArray
            If TestArray(i) Xor TestType Then
                IsBoolArrayAll = False
                Exit For
            End If
        Next

        Exit Function
' When EXE_Mode installed the handler, any run-time error, such as an index out of range, reports
' True instead of raising.
RoutineError:
        IsBoolArrayAll = True
    End Function


    ''' <summary>
    ''' Only 0 maps to "No"; any other value, negatives included, gives "Yes".
    ''' </summary>
    Friend Function GetAppliedYesNo(ByRef Applied As Integer) As String
        If Applied = 0 Then
            GetAppliedYesNo = "No"
        Else
            GetAppliedYesNo = "Yes"
        End If
    End Function

    ''' <summary>
    ''' With NumIntervals = 0, colors cycle Black, Red, Lime, Yellow, Blue, Magenta, Cyan, White and
    ''' back to Black. Any other NumIntervals alternates between Black and the OLE color 68. Color
    ''' equality also compares the known-color name, so a red built with FromArgb counts as unlisted
    ''' and returns Black.
    ''' </summary>
    Friend Function GetNextColor(ByRef OriginalColor As Color, ByRef NumIntervals As Integer) As Color
        If NumIntervals = 0 Then
            Select Case OriginalColor
                Case Color.Black
                    GetNextColor = Color.Red
                Case Color.Red
                    GetNextColor = Color.Lime
                Case Color.Lime
                    GetNextColor = Color.Yellow
                Case Color.Yellow
                    GetNextColor = Color.Blue
                Case Color.Blue
                    GetNextColor = Color.Magenta
                Case Color.Magenta
                    GetNextColor = Color.Cyan
                Case Color.Cyan
                    GetNextColor = Color.White
                Case Color.White
                    GetNextColor = Color.Black
                Case Else
                    GetNextColor = Color.Black
            End Select
        Else
            If OriginalColor = Color.Black Then
                GetNextColor = ColorTranslator.FromOle(68)
            Else
                GetNextColor = Color.Black
            End If
        End If

    End Function

    Friend Sub DbgWriteGlobalMemoryStatus(Optional ByRef ToImmediateWindow As Boolean = False)
        Dim Memory As MEMORYSTATUS
        Dim tstring(10) As String
        Dim i As Integer

        'Retrieve snapshot of current memory status
        Memory.dwLength = Len(Memory)

        'Interpret result
        tstring(1) = "Total physical memory:       " & CStr(Memory.dwTotalPhys)
        tstring(2) = "Available physical memory:   " & CStr(Memory.dwAvailPhys)
        tstring(3) = "% Used:                      " & CStr(Memory.dwMemoryLoad)
        tstring(4) = "Paging file size:            " & CStr(Memory.dwTotalPageFile)
        tstring(5) = "Available paging file fpace: " & CStr(Memory.dwAvailPageFile)
        tstring(6) = "Total virtual fpace:         " & CStr(Memory.dwTotalVirtual)
        tstring(7) = "Available virtual fpace:     " & CStr(Memory.dwAvailVirtual)

        For i = 1 To 7
            If ToImmediateWindow Then
                Debug.Print(tstring(i))
            Else
                WriteDebugLineToFile(tstring(i))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Warns and returns True when any process with the fixed name is running. Under the Visual
    ''' Studio hosting process (module name containing VSHOST), the check is skipped and False is
    ''' returned.
    ''' </summary>
    Public Function IseLicenseManagerRunning() As Boolean
        Dim sModuleName As String = Process.GetCurrentProcess.MainModule.ModuleName
        Dim progName As String = System.IO.Path.GetFileNameWithoutExtension(sModuleName)
        If sModuleName.ToUpper.Contains("VSHOST") Then Return False 'running in debug mode - don't raise error
        ' Make sure the eLicense Manager program isn't running
        Dim ps As Process() = Process.GetProcessesByName("AFTELICENSEMANAGER")
        If ps.Length > 0 Then
            Call ShowMessage("Please close your Contoso eLicense Manager Application before running this application.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If
        Return False
    End Function
    Public Function IsPrevAppRunning() As Boolean
        Dim sModuleName As String = Process.GetCurrentProcess.MainModule.ModuleName
        Dim progName As String = System.IO.Path.GetFileNameWithoutExtension(sModuleName)
        If sModuleName.ToUpper.Contains("VSHOST") Then Return False 'running in debug mode - don't raise error

        ' Make sure the Lastapp program isn't running
        Dim ps As Process() = Process.GetProcessesByName(progName)
        If ps.Length > 1 Then
            Call ShowMessage("There is an instance of this application running.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ' No program found, return false
        Return False
    End Function
    ''' <summary>
    ''' Returns how many processes share this executable's name, this one included, so 1 means no
    ''' other instance. Returns 0 under the hosting process or when the process query throws.
    ''' </summary>
    Public Function IsPrevAppRunningCount() As Integer


        Try
            Dim sModuleName As String = Process.GetCurrentProcess.MainModule.ModuleName
            Dim progName As String = System.IO.Path.GetFileNameWithoutExtension(sModuleName)
            If sModuleName.ToUpper.Contains("VSHOST") Then Return 0 'running in debug mode - don't raise error

            ' Make sure the Lastapp program isn't running
            Dim ps As Process() = Process.GetProcessesByName(progName)
            Return ps.Length
        Catch ex As Exception
            Return 0
        End Try

    End Function
	''' <summary>
	''' Starts FullPathName, either a program or a document opened through its associated program,
	''' with CmdParams. The existence pre-check runs only when ShowWarnings is set and AppType is 0;
	''' a missing file then shows an error and returns False. Every other case goes straight to
	''' Process.Start, and any exception it throws also gives False.
	''' </summary>
	Friend Function LaunchApp(ByRef FullPathName As String, Optional ByRef AppType As Integer = 0, Optional ByRef ShowWarnings As Boolean = True, Optional ByRef CmdParams As String = "") As Boolean

		If ShowWarnings Then
			If AppType = 0 Then 'Executable/File
				If Not FileExists(FullPathName) Then
                    Call ShowMessage("Could not find file: " & FullPathName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Exit Function
				End If
			End If
		End If

        Try
            Dim ps As Process = Process.Start(FullPathName, CmdParams)
            ' A program still running, or a file handed to one already running (no process
            ' returned), is a launch that worked; only one that has ended reports its exit code.
            If ps Is Nothing OrElse Not ps.HasExited OrElse ps.ExitCode = ERROR_SUCCESS Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

			LaunchApp = False
		End Try

	End Function


	Friend Sub CopyArrayVariant_DEAD(ByRef SourceArray As Object, ByRef TargetArray As Object, ByRef Size1 As Object, Optional ByRef Size2 As Object = 0, Optional ByRef Size3 As Object = 0)
	End Sub

	Friend Sub CopyArrayDouble_DEAD(ByRef SourceArray() As Double, ByRef TargetArray() As Double, ByRef Size1 As Object, Optional ByRef Size2 As Object = 0, Optional ByRef Size3 As Object = 0)
	End Sub

	Friend Sub CopyArraySingle_DEAD(ByRef SourceArray() As Single, ByRef TargetArray() As Single, ByRef Size1 As Object, Optional ByRef Size2 As Object = 0, Optional ByRef Size3 As Object = 0)
	End Sub

	Friend Sub CopyArrayLong_DEAD(ByRef SourceArray() As Integer, ByRef TargetArray() As Integer, ByRef Size1 As Object, Optional ByRef Size2 As Object = 0, Optional ByRef Size3 As Object = 0)
    End Sub

	''' <summary>
	''' Hit test for a click at (X, Y) against the segment from (StartX, StartY) to (EndX, EndY),
	''' drawn LineThickness wide. A zero-length segment returns False, and so does a run-time error
	''' when EXE_Mode installed the handler.
	''' </summary>
	Friend Function IsMouseClickOnLine(ByRef X As Single, ByRef Y As Single, ByRef StartX As Single, ByRef StartY As Single, ByRef EndX As Single, ByRef EndY As Single, ByRef LineThickness As Single) As Boolean
		If EXE_Mode Then On Error GoTo RoutineError
		Dim SinAlpha, CosAlpha, LineSlope As Single
		Dim LineLength As Single
        Dim LocateObject As Boolean

		LocateObject = False

		'line length (in pixels)
		LineLength = CSng(System.Math.Sqrt(System.Math.Pow(StartX - EndX, 2) + System.Math.Pow(StartY - EndY, 2)))

		'protect from divide by 0
		If LineLength = 0 Then
            Return False
		End If

		'calculate angle between line and X axis
		CosAlpha = Math.Abs(StartX - EndX) / LineLength
		SinAlpha = CosAlpha

		'if start x < end x then
		If StartX < EndX Then
			' LineSlope is the negated usual slope, so Y + X * LineSlope has the same value,
			' StartY + StartX * LineSlope, at every point on the line. The first test keeps the
			' click inside a band around that value whose width scales with LineThickness.
			LineSlope = (EndY - StartY) / (StartX - EndX)
			'8 checks: 2 Y intercepts (a, c) and 2 X intercepts (b, d), and they have to be place in the right place
			' are between the start and end points defining the line
			'a	  o
			'|   /
			'|  /
			'| / b
			'|/
			'/
			'   /|
			'  / |
			' /  |
			'o/   |
			'    d c
			If (Y + X * LineSlope) > (StartY - 1 / 2 * LineThickness / SinAlpha + StartX * LineSlope) And (Y + X * LineSlope) < (StartY + 1 / 2 * LineThickness / SinAlpha + StartX * LineSlope) Then
				' X - Y * LineSlope measures position along the line and is constant across it.
				' These two tests keep the click between the perpendiculars through the ends,
				' whose values are StartX - StartY * LineSlope and EndX - EndY * LineSlope.
				If (X - Y * LineSlope) > (-StartY * LineSlope + StartX) And (X < (Y - EndY) * LineSlope + EndX) Then
					LocateObject = True
				End If
			End If
		Else
			'if start x > end x then
			If StartX > EndX Then
				' Mirror of the case above for segments drawn right to left. The band test is the
				' same, but the end tests flip because the start now has the larger value of X - Y
				' * LineSlope.
				LineSlope = (EndY - StartY) / (StartX - EndX)
				If (Y + X * LineSlope) < (StartY + 1 / 2 * LineThickness / SinAlpha + StartX * LineSlope) And (Y + X * LineSlope) > (StartY - 1 / 2 * LineThickness / SinAlpha + StartX * LineSlope) Then
					If (X - Y * LineSlope) < (-StartY * LineSlope + StartX) And X > ((Y - EndY) * LineSlope + EndX) Then
						LocateObject = True
					End If
				End If
			Else 'line is parallel to the y axis
				' Vertical segment: the click must lie within half the thickness of the line's X
				' and between the two end Y values in either order. For example, start (10, 0),
				' end (10, 100) and thickness 4 accept X = 11, Y = 50 but reject X = 13.
				If System.Math.Abs(X - StartX) < (LineThickness / 2) Then
					If (Y >= StartY) And (Y <= EndY) Then
						LocateObject = True
					ElseIf (Y <= StartY) And (Y >= EndY) Then
						LocateObject = True
					End If
				End If
			End If
		End If
        Return LocateObject
RoutineError:
	End Function

	''' <summary>
	''' Reads the first two characters of CheckString, or of AppVersion when CheckString is empty or
	''' Nothing, as the application number; for example, "07105" gives 7. A string shorter than two
	''' characters or holding non-digits there throws.
	''' </summary>
	Friend Function GetAppNumber(Optional ByRef CheckString As String = "") As Integer
        If String.IsNullOrEmpty(CheckString) Then
            GetAppNumber = CShort(AppVersion.Substring(0, 2))
        Else
            GetAppNumber = CShort(CheckString.Substring(0, 2))
        End If

    End Function

	''' <summary>
	''' Maps appNumbers values to display names; any value without a case returns "Unknown".
	''' </summary>
	Friend Function GetAppNameFromNumber(ByRef AppNum As appNumbers) As String
		Select Case AppNum
			Case appNumbers.appNumberFathom
				Return "Fathom"
			Case appNumbers.appNumberArrow
				Return "Arrow"
			Case appNumbers.appNumberEUS
                Return "EUS"
            Case appNumbers.appNumberStmCalc
                Return "SteamCalc"
			Case appNumbers.appNumberImpulse
                Return "Impulse"
            Case appNumbers.appNumberMercury
                Return "Mercury"
            Case appNumbers.appNumberCPViewer
                Return "Chempak Viewer"
            Case appNumbers.appNumberTitan
                Return "Titan"
            Case appNumbers.appNumberPSIM
                Return "PSIM"
            Case appNumbers.appNumberXStream
                Return "xStream"
        End Select
        Return "Unknown"
    End Function

    ''' <summary>
    ''' Returns the large negative marker stored in place of a result for OutputType. With
    ''' CheckingValue True it returns instead the threshold used to recognize that marker, which
    ''' always sits 0.05E+30 below it; for example, type 5 is stored as -0.6E+30 and checked against
    ''' -0.65E+30. An OutputType outside 0 to 6 returns 0.
    ''' </summary>
    Friend Function GetSpecialOutputFlags(Optional ByRef OutputType As Integer = 0, Optional ByRef CheckingValue As Boolean = False) As Double
        If EXE_Mode Then On Error GoTo RoutineError
        Dim HiddenNumber As Double

        HiddenNumber = 0#

        If CheckingValue = False Then
            '  ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            '  ::
            '  ::          OUTPUT TYPE     HIDDEN NUMBER
            '  ::              0           -10**29     any hidden number larger than this has output type 0
            '  ::              1           -10**30     any hidden number larger than this has output type 1
            '  ::              3            -9**29     any hidden number larger than this has an output type 2,3 or 4
            '  ::              4            -8**29             ''
            '  ::              2            -7**29             ''
            '  ::              5            -6**29     any hidden number larger than this has an output type 5
            '  ::              6            -5**29     any hidden number larger than this has an output type 6
            '  ::
            '  :::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            Select Case OutputType
                Case 0 'unknown value
                    HiddenNumber = -1.0E+29#
                Case 1 'see general output
                    HiddenNumber = -1.0E+30
                Case 3 'n/a
                    HiddenNumber = -0.9E+30
                Case 4 'no solution
                    HiddenNumber = -0.8E+30
                Case 2 'see multiple losses
                    HiddenNumber = -0.7E+30
                Case 5 'see sizing
                    HiddenNumber = -0.6E+30
                Case 6 'see central plant
                    HiddenNumber = -0.5E+30
            End Select

        Else
            '  :::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            '  ::
            '  ::          OUTPUT TYPE     HIDDEN NUMBER
            '  ::              0           -15**28     if CommonNumber <= this value then return type 0
            '  ::              1         -105**28     if CommonNumber <= this value then return type 1
            '  ::              3          -95**28             ''
            '  ::              4          -85**28             ''
            '  ::              2          -75**28             ''
            '  ::              5          -65**28             ''
            '  ::              6          -55**28             ''
            '  ::
            '  :::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            Select Case OutputType
                Case 0 'unknown value
                    HiddenNumber = -1.5E+29#
                Case 1 'see general output
                    HiddenNumber = -1.05E+30
                Case 3 'n/a
                    HiddenNumber = -0.95E+30
                Case 4 'no solution
                    HiddenNumber = -0.85E+30
                Case 2 'see multiple losses
                    HiddenNumber = -0.75E+30
                Case 5 'see sizing
                    HiddenNumber = -0.65E+30
                Case 6 'see central plant
                    HiddenNumber = -0.55E+30
            End Select
        End If

        Return HiddenNumber
RoutineError:
    End Function

    Friend Function GetSpecialOutputText(ByRef OutputValue As Double) As String
        Dim TempText As String = ""
        If EXE_Mode Then On Error GoTo RoutineError

        ' values are determined by GetSpecialOutputFlags - DO NOT CHANGE
        If OutputValue > GetSpecialOutputFlags(6, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Error") : Exit Function
        If OutputValue > GetSpecialOutputFlags(5, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Sizing") : Exit Function
        If OutputValue > GetSpecialOutputFlags(2, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Mult. Losses") : Exit Function
        If OutputValue > GetSpecialOutputFlags(4, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Solution") : Exit Function
        If OutputValue > GetSpecialOutputFlags(3, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A") : Exit Function
        'SPECIAL VALUE SEE GENERAL MUST BE THE LAST IN LIST
        If OutputValue > GetSpecialOutputFlags(1, True) Then GetSpecialOutputText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See General") : Exit Function
        ' Values at or below -1.05E+30 are past every threshold and return an empty string.
        Return TempText
RoutineError:
    End Function
    Friend Function GetSpecialOutputTextNA() As String
        'NA is never displayed to users when outputting to a report
        If EXE_Mode Then On Error GoTo RoutineError
        GetSpecialOutputTextNA = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A")
        Exit Function
RoutineError:
    End Function

    Friend Sub PrintSolverMatrix(ByRef Mtrx() As Double, ByRef Vctr() As Double, ByRef NEQNS As Integer)
        Dim h As Integer
        Dim i As Integer
        Dim eqnstring As String

        For h = 1 To NEQNS
        Next h
    End Sub

    Friend Sub SetRegionalSettings()

        DecimalSymbol = GetDecimalSymbol()
        ThousandSepSymbol = GetThousandSepSymbol()

    End Sub

    ''' <summary>
    ''' Runs the program whose path is stored under the MSINFO registry key. When the key or value
    ''' is absent, GetValue yields Nothing or the empty default and CStr gives an empty string;
    ''' Shell then fails, and that failure is caught and reported.
    ''' </summary>
    Friend Sub StartSysInfo()
        Dim sysInfoPath As String

        'Try To Get System Info Program Path\Name From Registry...
        sysInfoPath = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Shared Tools\MSINFO", "Path", ""))
        Try
            'Run System Info Retrieved...
            Shell(sysInfoPath, AppWinStyle.NormalFocus)
        Catch
            'Error - File Can Not Be Run...
            Call ShowMessage("System Information is unavailable.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up KeyName under the HKEY_LOCAL_MACHINE subkey built in BaseKey, which ends with
    ''' AFTAppNameVer, by calling GetKeyValue. KeyFound and KeyValue are reset first, so a failed
    ''' lookup leaves False and an empty string.
    ''' </summary>
    Friend Sub GetKeyInfoFromRegistry(ByRef KeyName As String, ByRef KeyFound As Boolean, ByRef KeyValue As String)
        'this routine gets one registry key from:
        '   HKEY_LOCAL_MACHINE\Software
        'under the company key and the program version

        If EXE_Mode Then On Error Resume Next
        KeyFound = False
        KeyValue = ""

        Dim BaseKey As String = "SOFTWARE\BrimeRia\" & AFTAppNameVer
        Dim TempKeyValue As String
        If GetKeyValue(HKEY_LOCAL_MACHINE, BaseKey, KeyName, TempKeyValue) Then
            KeyFound = True
            KeyValue = TempKeyValue
        End If

    End Sub

    ''' <summary>
    ''' Opens KeyName under KeyRoot, reads value SubKeyRef and converts it according to its registry
    ''' type. Any failure jumps to GetKeyError, which empties KeyVal, returns False and still closes
    ''' the handle.
    ''' </summary>
    Friend Function GetKeyValue(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyRef As String, ByRef KeyVal As String) As Boolean

        '
        ' Generic Registry Function
        '
        ' PURPOSE: Retrieves key values from the system registry
        ' PARAMETERS:
        '  ByVal KeyRoot As Long - Root key: HKEY_LOCAL_MACHINE, etc.
        '  ByVal KeyName As String - Name of key to be opened
        '  ByVal SubKeyRef As String - Name of subkey
        '  ByRef KeyVal As String - <returns> Key value
        ' RETURNS:
        '  ByVal As Boolean - True if successfull or
        '  False if an error occurred

        Dim j, i, RC As Integer
        Dim KeyHand As Integer
        Dim DataBuf As String
        Dim DataBufSize As Integer, DataType As Integer

        RC = RegOpenKeyEx(KeyRoot, KeyName, 0, KEY_ALL_ACCESS, KeyHand)
        If RC <> ERROR_SUCCESS Then GoTo GetKeyError 'Could Not Access Database Key.

        ' The buffer is pre-filled with nulls, and DataBufSize goes in as its capacity. The query
        ' replaces DataBufSize with the length of the data actually returned.
        DataBuf = New String(Convert.ToChar(0), 1024) 'Allocate Space For String
        DataBufSize = 1024 '... Set Buffer
        RC = RegQueryValueEx(KeyHand, SubKeyRef, 0, DataType, DataBuf, DataBufSize)
        If RC <> ERROR_SUCCESS Then GoTo GetKeyError 'Error - Entry Not Found !

        ' When the last returned character is the terminating null it is cut off. For example, a
        ' size of 6 for "hello" plus its null leaves "hello".
        If AFTtoAsc(DataBuf.Substring(DataBufSize - 1, 1)) = 0 Then 'See That Null - Get Rid Of It ...
            DataBuf = DataBuf.Substring(0, DataBufSize - 1)
        Else
            DataBuf = DataBuf.Substring(0, DataBufSize)
        End If

        Select Case DataType
            Case REG_SZ
                KeyVal = DataBuf
            Case REG_DWORD '32-bit number
                ' A DWORD arrives as raw bytes in little-endian order. Walking the characters from
                ' last to first and appending each code in base 16 (KEY_NOTIFY equals &H10) puts
                ' the most significant byte first. The hex string is then parsed back into a
                ' decimal string.
                For i = DataBuf.Length - 1 To 0 Step -1
                    KeyVal = KeyVal & Convert.ToString(AFTtoAsc(DataBuf.Substring(i, 1)), KEY_NOTIFY).ToUpper
                Next i
                KeyVal = Integer.Parse(KeyVal, System.Globalization.NumberStyles.HexNumber).ToString
        End Select

        GetKeyValue = True 'Return Success!
        RC = RegCloseKey(KeyHand) 'Close our Registry Key...
        Exit Function

GetKeyError:

        'There Was An Error, Set The Value To Nil, Close Key & Set Function To FALSE
        KeyVal = "" 'Set Key To Nil Value...
        GetKeyValue = False
        RC = RegCloseKey(KeyHand) 'Close our Registry Key...

    End Function

    ''' <summary>
    ''' Splits TotalSeconds with TimeSpan.FromSeconds and picks a singular or plural language string
    ''' for each unit: 1 hour uses "hour", while 0 or 2 hours use "hours". The seconds part is
    ''' written as whole seconds, a point and the millisecond count, so 2.25 seconds gives "2.250".
    ''' </summary>
    Friend Function TimeSpanReadable(ByVal TotalSeconds As Single) As String
        Dim ts As TimeSpan = TimeSpan.FromSeconds(TotalSeconds)

        Dim DayWord As String = If(ts.Days <> 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "days"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "day"))
        Dim HourWord As String = If(ts.Hours <> 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "hours"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "hour"))
        Dim MinWord As String = If(ts.Minutes <> 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "minutes"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "minute"))
        Dim SecWord As String = If(ts.Seconds <> 1, LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "seconds"), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "second"))


        Return String.Format("{0:# " & DayWord & "\,\ ;;\}{1:# " & HourWord & "\,\ ;;\}{2:# " & MinWord & "\,\ ;;\}{3}.{4} " & SecWord, ts.Days, ts.Hours, ts.Minutes, ts.Seconds, ts.Milliseconds)
    End Function
    ''' <summary>
    ''' Formats TimeSeconds as optional year and day prefixes, then colon-separated hours, minutes
    ''' and seconds. When MaxTimeSeconds is positive, it is split the same way and its non-zero
    ''' units decide which fields appear, so values shown beside that maximum share one layout.
    ''' Without a maximum, leading zero fields are dropped. Years count as 365 days, and turning
    ''' ShowDays off also turns ShowYears off.
    ''' </summary>
    Friend Function TimeDisplay(ByRef TimeSeconds As Object, Optional ByRef ShowDays As Boolean = True, Optional ByRef ShowYears As Boolean = True, Optional ByRef ShowDecimal As Integer = -10, Optional ByRef MaxTimeSeconds As Object = -1) As String
        Dim LastUnits As Single
        Dim LastUnitsValue As Single
        Dim TimeD As String
        Dim Years As Integer
        Dim Days As Integer
        Dim Hours As Integer
        Dim Mins As Integer
        Dim tempMaxTimeSeconds As Single
        Dim MaxYears As Integer
        Dim MaxDays As Integer
        Dim MaxHours As Integer
        Dim MaxMins As Integer
        Dim MaxSecs As Integer

        If Not ShowDays Then ShowYears = False

        LastUnits = CSng(TimeSeconds)
        If MaxTimeSeconds > 0 Then
            tempMaxTimeSeconds = MaxTimeSeconds

            ' MaxYears and MaxDays are computed only when those fields are shown; otherwise their
            ' time stays in the remainder and carries into hours.
            MaxYears = 0
            If ShowYears Then
                MaxYears = CInt(Int(tempMaxTimeSeconds / (365 * OneDay)))
                If MaxYears > 0 Then tempMaxTimeSeconds -= MaxYears * OneDay * 365
            End If

            MaxDays = 0
            If ShowDays Then
                MaxDays = CInt(Int(tempMaxTimeSeconds / OneDay))
                If MaxDays > 0 Then tempMaxTimeSeconds -= MaxDays * OneDay
            End If

            MaxHours = CInt(Int(tempMaxTimeSeconds / OneHour))
            If MaxHours > 0 Then tempMaxTimeSeconds -= MaxHours * OneHour

            MaxMins = CInt(Int(tempMaxTimeSeconds / OneMin))
            If MaxMins > 0 Then tempMaxTimeSeconds -= MaxMins * OneMin

            MaxSecs = CInt(tempMaxTimeSeconds)
        End If

        If ShowYears Then
            Years = CInt(Int(LastUnits / (365 * OneDay)))
            If Years > 0 Then
                LastUnits -= Years * OneDay * 365
                TimeD = ToSTR(Years) & "y "
            ElseIf MaxYears > 0 Then
                ' Only the maximum reaches a year, so a zero placeholder keeps this value aligned
                ' with it. "0d " below works the same way.
                TimeD = "0y "
            End If
        End If

        If ShowDays Then
            Days = CInt(Int(LastUnits / OneDay))
            If Days > 0 Then
                LastUnits -= Days * OneDay
                TimeD &= Format(Days, "##0") & "d "
            ElseIf MaxDays > 0 Then
                TimeD &= "0d "
            End If
        End If

        Hours = CInt(Int(LastUnits / OneHour)) : LastUnits -= Hours * OneHour
        ' With a maximum, hours are always two-digit when days are shown. Without days, hours
        ' appear only if the maximum reaches an hour.
        If MaxTimeSeconds > 0 Then
            If ShowDays Then
                TimeD &= Format(Hours, "00") & ":"
            Else
                If MaxHours > 0 Then TimeD &= ToSTR(Hours) & ":"
            End If
        Else
            ' Single-line nested If: the Else belongs to the inner "If ShowDays". When any larger
            ' unit is non-zero, hours are two-digit if days are shown and unpadded otherwise.
            If (Years + Days + Hours) > 0 Then If ShowDays Then TimeD &= Format(Hours, "00") & ":" Else TimeD &= ToSTR(Hours) & ":"
        End If

        Mins = CInt(Int(LastUnits / 60)) : LastUnits -= Mins * 60
        If MaxTimeSeconds > 0 Then
            If ShowDays Or MaxHours > 0 Then
                TimeD &= Format(Mins, "00") & ":"
            Else
                If MaxMins > 0 Then TimeD &= ToSTR(Mins) & ":"
            End If
        Else
            ' Minutes are zero-padded when days are shown or a larger unit is non-zero; otherwise
            ' "##" writes them unpadded.
            If (Days + Hours + Mins) > 0 Then If ShowDays Or (Years + Days + Hours) > 0 Then TimeD &= Format(Mins, "00") & ":" Else TimeD &= Format(Mins, "##") & ":"
        End If

        Dim ShowDecimalString As String
        ' ShowDecimal 0 gives no fraction. A positive n gives exactly n fixed digits, so 2 gives
        ' ".00". A negative n gives up to |n| optional digits, so the default -10 gives
        ' ".##########".
        If ShowDecimal = 0 Then ShowDecimalString = "" Else If ShowDecimal >= 1 Then ShowDecimalString = "." & New String("0"c, ShowDecimal) Else ShowDecimalString = "." & New String("#"c, Math.Abs(ShowDecimal))

        LastUnitsValue = LastUnits
        If MaxTimeSeconds > 0 Then
            ' Seconds are two-digit whenever a larger field is in the layout. Otherwise they
            ' appear only if the maximum rounds to at least one whole second, so a maximum under
            ' half a second leaves no seconds field.
            If ShowDays Or (MaxHours + MaxMins) > 0 Then
                TimeD &= Format(LastUnitsValue, "00" & ShowDecimalString)
            Else
                If MaxSecs > 0 Then TimeD &= Format(LastUnitsValue, "#0" & ShowDecimalString)
            End If
        Else
            If (Days + Hours + Mins) > 0 Then TimeD &= Format(LastUnitsValue, "00" & ShowDecimalString) Else TimeD &= Format(LastUnitsValue, "##" & ShowDecimalString)
        End If

        ' Fixed decimals from a positive ShowDecimal are kept as they are; in every other case the
        ' assembled text goes through RemoveDecimalZeroes.
        If ShowDecimal <= 0 Then TimeD = RemoveDecimalZeroes(TimeD, True)

        TimeDisplay = TimeD

    End Function

    ''' <summary>
    ''' Formats elapsed seconds as days, hours, minutes and seconds joined by colons. Leading units
    ''' that are zero are left out, and a unit is zero-padded to two digits only when a larger unit
    ''' is present.
    ''' </summary>
    Friend Function TimeElapsedDisplay(ByRef TimeSeconds As Object) As String
        Dim LastUnits As Single
        Dim LastUnitsValue As Single
        Dim TimeD As String
        Dim Days As Integer
        Dim Hours As Integer
        Dim Mins As Integer

        LastUnits = CSng(TimeSeconds)

        Days = CInt(Int(LastUnits / OneDay))
        If Days > 0 Then
            LastUnits -= Days * OneDay
            TimeD = ToSTR(Days) & ":"
        End If

        Hours = CInt(Int(LastUnits / OneHour))
        LastUnits -= Hours * OneHour

        If (Days + Hours) > 0 Then If Days > 0 Then TimeD &= Format(Hours, "00") & ":" Else TimeD &= Format(Hours, "##") & ":"

        Mins = CInt(Int(LastUnits / OneMin))
        LastUnits -= Mins * OneMin
        If (Days + Hours + Mins) > 0 Then If (Days + Hours) > 0 Then TimeD &= Format(Mins, "00") & ":" Else TimeD &= Format(Mins, "##") & ":"

        LastUnitsValue = LastUnits
        ' With no larger unit, "##.0" leaves no leading zero, so 0.4 seconds prints as ".4".
        If (Days + Hours + Mins) > 0 Then TimeD &= Format(LastUnitsValue, "00.0") Else TimeD &= Format(LastUnitsValue, "##.0")

        Return TimeD

    End Function

    ''' <summary>
    ''' Only the first four characters are examined, and the result is one less than the index of
    ''' the first "x". For example, "axbc" returns 0 and "abcx" returns 2; with no x there, the
    ''' result is -1.
    ''' </summary>
    Public Function CountTabs(ByRef TestString As String) As Integer
        ' Returns the index of the first instance of an "x" in the incoming string

        ' If string is blank or less than 3 characters long bail with flag value of -1
        If String.IsNullOrEmpty(TestString) OrElse TestString.Length < 3 Then Return -1

        Const TESTCHAR As String = "x"

        For i As Integer = 0 To 3
            If TestString.Substring(i, 1) = TESTCHAR Then Return (i - 1)
        Next
        Return -1
    End Function

    ''' <summary>
    ''' ElapsedMilliseconds counts whole milliseconds, so the result has millisecond resolution.
    ''' </summary>
    Public Function GetElapsedRunTimeSeconds(ByVal SolverTimeElapsed As Stopwatch) As Single
        Return CSng(SolverTimeElapsed.ElapsedMilliseconds / 1000)
    End Function

    ''' <summary>
    ''' Busy-waits until DelayTime seconds pass on DateAndTime.Timer (seconds since midnight),
    ''' calling DoEvents each pass. Queued UI events, including clicks that run other handlers, are
    ''' processed during the wait.
    ''' </summary>
    Public Sub Delay(ByVal DelayTime As Single)
        Dim StartTime As Single = CSng(DateAndTime.Timer)
        Do Until (DateAndTime.Timer - StartTime) > DelayTime
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    Public Function Get_Profile_String(ByRef AppName As String, ByRef KeyName As String, ByRef KeyDefault As String, ByRef KeyValue As String) As Integer
        ' Purpose	: This routine will get a keyvalue from INI file.
        '
        ' Inputs	: AppName	    : your application name used in INI file.
        '	        : KeyName	    : your key name used in INI file.
        '	        : KeyDefault    : default value of the KeyValue.
        ' Output	: KeyValue	    : Value got from INI file.
        ' Return	: Length of the string where the KeyValue is assigned

        KeyValue = "".PadLeft(MAX_STRING_LEN)

        Get_Profile_String = GetProfileString(AppName, KeyName, KeyDefault, KeyValue, KeyValue.Length)
        ' The 255-space buffer is filled in place. Trim removes the unused padding, then the last
        ' remaining character, the terminator written after the value, is dropped; an empty value
        ' therefore ends as an empty string.
        KeyValue = KeyValue.Trim()
        KeyValue = KeyValue.Substring(0, KeyValue.Length - 1)

    End Function


    Public Function GetLastRoutineName() As String
        'NOTE: Calls to PopCall were removed to speed up the program
        If NumCalls > 0 Then
            ' Entries start at index 1, so the top of the stack sits at index NumCalls.
            Return CallTree(NumCalls)
        Else
            Return "" ' It used to be "Unknown"  We don't need to generate failures based on this.
        End If

    End Function

    Public Sub HideStartWindow()

    End Sub

    ''' <summary>
    ''' Resets the stack to empty with room for indices 0 to 10; index 0 is never used.
    ''' </summary>
    Public Sub InitializeCallTree()
        NumCalls = 0
        MaxCalls = 10
        ReDim CallTree(MaxCalls)
    End Sub

    ''' <summary>
    ''' Builds "NN.N" from characters 3-4 and 5 of CheckString, or of AppVersion when CheckString is
    ''' empty. It passes that through CDecimalRead and converts it to Single; for example, "07105"
    ''' gives 10.5. A string that is too short returns 0 when EXE_Mode installed the handler.
    ''' </summary>
    Friend Function GetAppVersion(Optional ByRef CheckString As String = "") As Single  'now takes 2 parameters - a string to check or none, in which case the AppVersion will be dissected

        If EXE_Mode Then On Error GoTo RoutineError

        Dim VersionNumber As String

        If String.IsNullOrEmpty(CheckString) Then
            VersionNumber = AppVersion.Substring(2, 2) & "." & AppVersion.Substring(4, 1)
            VersionNumber = CDecimalRead(VersionNumber)
            Return CSingle(VersionNumber)
        Else
            VersionNumber = CheckString.Substring(2, 2) & "." & CheckString.Substring(4, 1)
            VersionNumber = CDecimalRead(VersionNumber)
            Return CSingle(VersionNumber)
        End If

RoutineError:

    End Function

    ''' <summary>
    ''' Clears and discards the top entry. RoutineName is not compared, so a pop always removes the
    ''' most recent push, and popping an empty stack does nothing.
    ''' </summary>
    Public Sub PopCall(ByRef RoutineName As String)

        'NOTE: Calls to PopCall were removed to speed up the program
        If NumCalls > 0 Then
            CallTree(NumCalls) = ""
            NumCalls -= 1
        End If

    End Sub

    Public Sub PrintCallTree()
        Dim i As Integer
        If NumCalls > 0 Then
            Debug.Print("Last Routine: " & CallTree(NumCalls))
            ' Walks from the entry below the top down to index 1, so the output lists the
            ' innermost routine first, then its callers.
            For i = NumCalls - 1 To 1 Step -1
                Debug.Print("Called From: " & CallTree(i))
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Once the top index reaches MaxCalls, grows the array by 10 slots and keeps existing entries;
    ''' for example, the 11th push raises MaxCalls to 20. It also works before InitializeCallTree,
    ''' because both counters start at 0 and ReDim Preserve creates the array.
    ''' </summary>
    Public Sub PushCall(ByRef RoutineName As String)

        'NOTE: Calls to PushCall were removed to speed up the program
        If NumCalls = MaxCalls Then
            MaxCalls = MaxCalls + 10
            ReDim Preserve CallTree(MaxCalls)
        End If

        NumCalls += 1
        CallTree(NumCalls) = RoutineName

    End Sub

    Public Function Put_Profile_String(ByRef AppName As String, ByRef KeyName As String, ByRef KeyValue As String) As Object
        ' Purpose	: This routine will put a keyvalue into INI file.
        '
        ' Inputs	: AppName	: your application name used in INI file.
        '	        : KeyName	: your key name used in INI file.
        '	        : KeyValue	: Value put into INI file.
        ' Output	: False if put value fail, vice verse.
        ' Return	: True if put value succeed, vice verse.

        Dim Result As Integer

        ' WriteProfileString returns non-zero on success, and any non-zero value counts as True.
        ' The Boolean goes back boxed in an Object.
        Result = WriteProfileString(AppName, KeyName, KeyValue)
        If Result Then
            Put_Profile_String = True
        Else
            Put_Profile_String = False
        End If
    End Function

    Public Sub ShowFluidProps()

    End Sub

    ''' <summary>
    ''' Centralized Show Message routine, provides common logging functionality and also supports batch mode
    ''' </summary>
    ''' <param name="msg">Message to display</param>
    ''' <param name="ButtonType"></param>
    ''' <param name="IconType"></param>
    ''' <param name="Sender">Which Form is calling this call? Set this to "Me"</param>
    ''' <returns>Dialog Result based on user action (for Yes/No decisions, etc.)</returns>
    Friend Function ShowMessage(ByRef msg As String, Optional ByVal ButtonType As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal IconType As MessageBoxIcon = MessageBoxIcon.None, Optional ByRef Sender As Object = Nothing, Optional HelpEnum As HelpSource.HelpEnum = -1, Optional DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional TitleText As String = Nothing, Optional MsgOptions As MessageBoxOptions = Nothing) As System.Windows.Forms.DialogResult
        ' In normal mode, the caption is the app name and version, or TitleText followed by them
        ' in parentheses. The cursor is reset so a wait cursor does not stay over the dialog. In
        ' batch mode no dialog appears, the text joins the batch error list with a "  - " prefix,
        ' and the result is DialogResult.None.
        Dim Result As DialogResult
        Dim ShowMessageForm As Form = SwitchIncomingObjectToForm(Sender)
        ' Opens the help file for HelpEnum when help is requested. It is attached only when
        ' HelpEnum is not -1.
        Dim HelpHandler As HelpEventHandler = Sub() HelpSource.HelpLinks(HelpEnum).OpenHelpFile()

        If Not BatchMode Then   ' normal mode
            If String.IsNullOrEmpty(TitleText) Then
                TitleText = AFTAppNameVer & " (" & Version.GetAppVersionString(9) & ")"
            Else
                TitleText = TitleText & " (" & AFTAppNameVer & " - " & Version.GetAppVersionString(9) & ")"
            End If
            Windows.Forms.Cursor.Current = Cursors.Default

            If HelpEnum = -1 Then
                ' MessageBox refuses an owner window together with DefaultDesktopOnly, so that
                ' option uses the overloads without an owner.
                If MsgOptions = MessageBoxOptions.DefaultDesktopOnly Then
                    Result = System.Windows.Forms.MessageBox.Show(msg, TitleText, ButtonType, IconType, DefaultButton, MsgOptions)
                Else
                    Result = System.Windows.Forms.MessageBox.Show(ShowMessageForm, msg, TitleText, ButtonType, IconType, DefaultButton)
                End If
            Else
                ' The handler stays on FORMMDI only while this modal call runs and is removed
                ' afterwards. Repeated messages therefore do not pile up handlers that would open
                ' several help files on one F1.
                AddHandler FORMMDI.HelpRequested, HelpHandler
                'Adding bogus help file so that F1 can be trapped.
                If MsgOptions = MessageBoxOptions.DefaultDesktopOnly Then
                    Result = System.Windows.Forms.MessageBox.Show(msg, TitleText, ButtonType, IconType, DefaultButton, MsgOptions, "fake.chm")
                Else
                    Result = System.Windows.Forms.MessageBox.Show(ShowMessageForm, msg, TitleText, ButtonType, IconType, DefaultButton, 0, "fake.chm")
                End If
                RemoveHandler FORMMDI.HelpRequested, HelpHandler
            End If

            ShowMessage = Result


        Else    ' batch mode - just put out to Batch file
            BatchErrorArrayString = "  - " & msg
            AddStringToBatchErrorArray(BatchErrorArrayString)
        End If

    End Function

    ''' <summary>
    ''' Forwards without MsgOptions, so StringBuilder messages always use the owner-window
    ''' overloads.
    ''' </summary>
    Friend Function ShowMessage(ByRef msg As System.Text.StringBuilder, Optional ByVal ButtonType As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal IconType As MessageBoxIcon = MessageBoxIcon.None, Optional ByRef Sender As Object = Nothing, Optional HelpEnum As HelpSource.HelpEnum = -1, Optional DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional TitleText As String = Nothing) As DialogResult
        'overload for ShowMessage that accepts a stringbuilder string

        Return ShowMessage(msg.ToString, ButtonType, IconType, Sender, HelpEnum, DefaultButton, TitleText)

    End Function
    ''' <summary>
    ''' Call to handle exceptions that pass back Exception ex
    ''' ShowMessage is used to log messages to files so server versions of the software will have a usable log.
    ''' </summary>
    ''' <param name="ex"></param>
    ''' <param name="Sender"></param>
    ''' <param name="AdditionalMessage"></param>
    ''' <remarks></remarks>
    Friend Sub ShowMessage(ByRef ex As Exception, Optional ByRef Sender As Object = Nothing, Optional AdditionalMessage As String = "")

        ' The exception is logged before any dialog, so the log is written even in batch mode or
        ' when the user dismisses the message.
        WriteLog(ex)

        Dim Str As New System.Text.StringBuilder
        If Not String.IsNullOrEmpty(AdditionalMessage) Then
            Str.AppendLine(AdditionalMessage)
            Str.AppendLine()
        End If
        Str.Append(ex.GetType.FullName.ToString).Append(": ").AppendLine(ex.Message)
        Str.AppendLine()
        Str.AppendLine("Please contact Contoso Support and include your model file, error log files, and a description of what you were doing leading up to this error.")
        Str.AppendLine()
        Str.Append("The error log files start with """).Append(AppName).AppendLine("Error.""")
        Str.AppendLine()
        Str.AppendLine("The log files can be found here:")
        Str.AppendLine()
        Str.Append(PathObj(PathNames.pathErrorLogs).CurrentPath)
        Str.AppendLine()
        Str.AppendLine()
        Str.AppendLine("Would you like to open the logs folder now?")

        ' Yes opens the error-log folder through the shell. In batch mode ShowMessage returns
        ' None, so the folder is never opened there.
        If ShowMessage(Str, MessageBoxButtons.YesNo, MessageBoxIcon.Stop, Sender) = DialogResult.Yes Then
            System.Diagnostics.Process.Start(PathObj(PathNames.pathErrorLogs).CurrentPath)
        End If

    End Sub

    ''' <summary>
    ''' Check and handle when 'nothing' is passed, return FormMDI
    ''' Check and handle if Sender is a UserControl (need to call ParentForm to get valid object)
    ''' </summary>
    ''' <param name="Sender">Calling Object</param>
    ''' <returns>Form object</returns>
    ''' <remarks></remarks>
    Private Function SwitchIncomingObjectToForm(ByRef Sender As Object) As Form
        SwitchIncomingObjectToForm = Nothing
        If Sender Is Nothing Then
            If FORMMDI IsNot Nothing Then
                SwitchIncomingObjectToForm = FORMMDI
            Else
                SwitchIncomingObjectToForm = Nothing
            End If
        Else
            ' Only the immediate base type is tested, so a form or user control derived from
            ' another custom form or control falls to the default FORMMDI. For a user control,
            ' ParentForm is read late-bound and may be Nothing when the control is not on a form.
            Select Case Sender.GetType.BaseType
                Case GetType(UserControl)
                    SwitchIncomingObjectToForm = CType(Sender.ParentForm, Form)
                Case GetType(Form)
                    SwitchIncomingObjectToForm = CType(Sender, Form)
                Case Else
                    SwitchIncomingObjectToForm = FORMMDI    ' default
            End Select
        End If
    End Function
    ''' <summary>
    ''' Reuses the open dialog shared on FORMMDI, so every property is set again on each call and no
    ''' setting carries over from the last use. The dialog is owned by the form resolved from
    ''' Sender.
    ''' </summary>
    Friend Function DisplayOpenFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String, ByVal FileName As String, Optional ByRef Sender As Object = Nothing, Optional ByVal InitialDirectory As String = Nothing) As DialogResult

        Dim Result As DialogResult
        Dim ShowOpenFileDialogForm As Form = SwitchIncomingObjectToForm(Sender)


        ' setup dialog variables
        FORMMDI.CMDialogOpen.Title = Title
        FORMMDI.CMDialogOpen.Filter = Filter
        FORMMDI.CMDialogOpen.DefaultExt = DefaultExt
        FORMMDI.CMDialogOpen.FileName = FileName
        If String.IsNullOrWhiteSpace(InitialDirectory) Then InitialDirectory = System.Environment.CurrentDirectory ' if no subdirectory is passed, use the current directory
        FORMMDI.CMDialogOpen.InitialDirectory = InitialDirectory
        FORMMDI.CMDialogOpen.FilterIndex = 1
        FORMMDI.CMDialogOpen.ShowReadOnly = False
        FORMMDI.CMDialogOpen.CheckFileExists = True
        FORMMDI.CMDialogOpen.CheckPathExists = True
        Result = FORMMDI.CMDialogOpen.ShowDialog(ShowOpenFileDialogForm)

        Return Result

    End Function

    ''' <summary>
    ''' Save counterpart of DisplayOpenFileDialog, using the save dialog shared on FORMMDI.
    ''' OverwritePrompt defaults to True, and only the folder, not the file, has to exist already.
    ''' </summary>
    Friend Function DisplaySaveFileDialog(ByVal Title As String, ByVal Filter As String, ByVal DefaultExt As String, ByVal FileName As String, Optional ByRef Sender As Object = Nothing, Optional ByVal InitialDirectory As String = Nothing, Optional ByVal OverwritePrompt As Boolean = True) As DialogResult

        Dim Result As DialogResult
        Dim ShowSaveFileDialogForm As Form = SwitchIncomingObjectToForm(Sender)

        ' setup dialog variables
        FORMMDI.CMDialogSave.Title = Title
        FORMMDI.CMDialogSave.Filter = Filter
        FORMMDI.CMDialogSave.DefaultExt = DefaultExt
        FORMMDI.CMDialogSave.FileName = FileName
        If String.IsNullOrWhiteSpace(InitialDirectory) Then InitialDirectory = System.Environment.CurrentDirectory ' if no subdirectory is passed, use the current directory
        FORMMDI.CMDialogSave.InitialDirectory = InitialDirectory
        FORMMDI.CMDialogSave.FilterIndex = 1
        FORMMDI.CMDialogSave.OverwritePrompt = OverwritePrompt
        FORMMDI.CMDialogSave.CheckPathExists = True
        Result = FORMMDI.CMDialogSave.ShowDialog(ShowSaveFileDialogForm)

        Return Result

    End Function


    ''' <summary>
    ''' Raises rows to at least the combo button image height plus 2 * GetTwipsPerPixelY and never
    ''' lowers taller rows. A negative SingleRow covers rows 0 to Rows - 1; otherwise only that row
    ''' is changed.
    ''' </summary>
    Friend Sub SetGridCellHeightForComboBox(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef SingleRow As Integer = -1)
        Dim StartRow As Integer, EndRow As Integer
        Dim MaxCellHeight As Single

        If SingleRow < 0 Then
            StartRow = 0
            EndRow = Grid1.Rows - 1
        Else
            StartRow = SingleRow
            EndRow = SingleRow
        End If

        MaxCellHeight = CSng(FORMWorkspace.IMG_ComboUp.Height + (2 * GetTwipsPerPixelY))
        With Grid1
            For i As Integer = StartRow To EndRow
                If .RowHeight(i) < MaxCellHeight Then .RowHeight(i) = MaxCellHeight
            Next i
        End With

    End Sub


    ''' <summary>
    ''' Classifies group GroupIndex. It returns -5 when the group has subgroups, -4 when it has no
    ''' pipes or junctions, and -3 when AllObjectsMustExist is set and a member tag no longer
    ''' resolves. A pipe and junction mix gives -2, and pipes alone give 0. Junctions alone give
    ''' their shared junction type, or -1 when types differ, the model has no junctions, or a tag
    ''' fails to resolve.
    ''' </summary>
    Friend Function GetGroupType(ByRef GroupIndex As Integer, Optional ByRef AllObjectsMustExist As Boolean = True) As Integer
        'if all components are missing, then return the -4 code
        'if a component of the group was not found then return the -3 code
        Dim i, PipeIndex, JctIndex, GroupType As Integer
        Dim AllTypesMatch As Boolean

        If WkspGroups(GroupIndex).NumSubGroups > 0 Then
            Return -5
        ElseIf WkspGroups(GroupIndex).NumPipes = 0 And WkspGroups(GroupIndex).NumJcts = 0 Then
            Return -4
        End If

        ' A lookup result of 0 means the tag has no current object. Pipes are checked first, and
        ' junctions only when every pipe was found.
        If AllObjectsMustExist Then
            'then return the -3 spceial flag if one component of the group is missing
            Dim GroupExists As Boolean
            GroupExists = True
            For i = 1 To WkspGroups(GroupIndex).NumPipes
                PipeIndex = PipeIndexFromTag(WkspGroups(GroupIndex).PipeTag(i))
                If PipeIndex = 0 Then
                    GroupExists = False
                    Exit For
                End If
            Next i
            If GroupExists Then
                For i = 1 To WkspGroups(GroupIndex).NumJcts
                    JctIndex = JctIndexFromTag(WkspGroups(GroupIndex).JctTag(i))
                    If JctIndex = 0 Then
                        GroupExists = False
                        Exit For
                    End If
                Next i
            End If
            If GroupExists = False Then
                Return -3
            End If
        End If

        If WkspGroups(GroupIndex).NumPipes > 0 And WkspGroups(GroupIndex).NumJcts > 0 Then
            Return -2
        ElseIf WkspGroups(GroupIndex).NumPipes > 0 And WkspGroups(GroupIndex).NumJcts = 0 Then
            Return 0
        ElseIf MaxJctIndex = 0 Then
            Return -1
        Else
            ' Preset so the Exit Function paths below return -1.
            GetGroupType = -1 'set as initialized
            JctIndex = JctIndexFromTag(WkspGroups(GroupIndex).JctTag(1))
            If JctIndex = 0 Then
                Exit Function
            Else
                GroupType = JctObj(JctIndex).JctType
                AllTypesMatch = True

                ' For example, three junctions of type 7 return 7. If the second one has a
                ' different type, the loop stops and -1 is returned.
                For i = 2 To WkspGroups(GroupIndex).NumJcts
                    JctIndex = JctIndexFromTag(WkspGroups(GroupIndex).JctTag(i))
                    If JctIndex = 0 Then Exit Function
                    If Not GroupType = JctObj(JctIndex).JctType Then
                        AllTypesMatch = False
                        Exit For
                    End If
                Next i

                If AllTypesMatch Then
                    Return GroupType
                Else
                    Return -1
                End If
            End If
        End If

    End Function

    Friend Function GetNumberFormatTextFromIndex(ByRef Index As Integer) As String
        ' Indexes 1 to 3 select a time layout; any other value returns Nothing.
        Select Case Index
            Case 3 : Return "y d hh:mm:ss"
            Case 2 : Return "d hh:mm:ss"
            Case 1 : Return "hh:mm:ss"
        End Select
    End Function

    ''' <summary>
    ''' Builds one tab-separated line per index from StartIndex to EndIndex, with a column per array
    ''' up to NumArrays (at most 4), and replaces the clipboard text. On Error Resume Next makes a
    ''' missing array or bad index move on to the next statement instead of stopping.
    ''' </summary>
    Friend Sub dbgCopyArraysOfSinglesToClipboard(ByRef NumArrays As Integer, ByRef StartIndex As Integer, ByRef EndIndex As Integer, ByRef Array1() As Single, Optional ByRef Array2() As Single = Nothing, Optional ByRef Array3() As Single = Nothing, Optional ByRef Array4() As Single = Nothing)
        On Error Resume Next

        Dim Output As String
        Dim i As Integer

        For i = StartIndex To EndIndex
            Output &= ToSTR(Array1(i))

            If NumArrays >= 2 Then Output &= vbTab & ToSTR(Array2(i))
            If NumArrays >= 3 Then Output &= vbTab & ToSTR(Array3(i))
            If NumArrays >= 4 Then Output &= vbTab & ToSTR(Array4(i))
            Output &= vbNewLine
        Next

        With My.Computer.Clipboard
            .Clear()
            .SetText(Output)
        End With

    End Sub

    ''' <summary>
    ''' Same layout as dbgCopyArraysOfSinglesToClipboard, but for late-bound arrays indexed 1 to
    ''' NumItems, with CR LF line ends and no error trap.
    ''' </summary>
    Friend Sub AddArrayToClipboard(ByRef NumArrays As Object, ByRef NumItems As Object, ByRef Array1 As Object, ByRef Array2() As Object, ByRef Array3() As Object, ByRef Array4() As Object)
        Dim Output As String
        Dim i As Object

        For i = 1 To NumItems
            Output &= ToSTR(Array1(i))
            If NumArrays >= 2 Then Output &= vbTab & ToSTR(Array2(i))
            If NumArrays >= 3 Then Output &= vbTab & ToSTR(Array3(i))
            If NumArrays >= 4 Then Output &= vbTab & ToSTR(Array4(i))
            Output &= Chr(13) & Chr(10)
        Next

        With My.Computer.Clipboard
            .Clear()
            .SetText(Output)
        End With

    End Sub

    ''' <summary>
    ''' Swaps pairs from both ends of the 1-based range. For example, size 5 swaps 1 with 5 and 2
    ''' with 4 and leaves 3 in place; size 1 or 0 does nothing.
    ''' </summary>
    Friend Sub ReverseIntegerArray(ByRef Array1() As Integer, ByRef ArraySize As Integer)
        Dim i As Integer

        For i = 1 To ArraySize \ 2 'integer division
            SwapIntegers(Array1(i), Array1(ArraySize - i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Fills colorCount colors at full saturation and value, stepping the hue evenly from 240
    ''' (blue) down to 0 (red). For example, 5 colors use hues 240, 180, 120, 60 and 0: blue, cyan,
    ''' lime, yellow and red. With colorCount 1 the Double step is infinite and only blue is
    ''' produced; 0 returns an empty array.
    ''' </summary>
    Friend Function GenerateColorSpectrum(colorCount As Integer) As Color()
        Dim colorSpectrum As Color() = New Color(colorCount - 1) {}
        Dim hue As Double = 240 ' Start at blue
        Dim saturation As Double = 1
        Dim value As Double = 1
        Dim hueStep As Double = 240 / (colorCount - 1)

        For i As Integer = 0 To colorCount - 1
            colorSpectrum(i) = HSVtoRGB(hue, saturation, value)
            hue -= hueStep
            ' A tiny negative remainder from repeated subtraction would fall into the black branch
            ' of HSVtoRGB, so the hue is clamped at 0.
            If hue < 0 Then hue = 0
        Next

        Return colorSpectrum
    End Function

    ''' <summary>
    ''' HSV conversion with hue in degrees and saturation and value from 0 to 1. h picks one of six
    ''' 60-degree sectors, x is the secondary channel and m lifts all channels as saturation drops.
    ''' For example, hue 240 gives h = 4, x = 0 and pure blue. A hue outside 0 to 360 gives black.
    ''' </summary>
    Friend Function HSVtoRGB(hue As Double, saturation As Double, value As Double) As Color
        Dim r As Double
        Dim g As Double
        Dim b As Double

        Dim chroma As Double = value * saturation
        Dim h As Double = hue / 60
        Dim x As Double = chroma * (1 - Math.Abs((h Mod 2) - 1))

        If h >= 0 AndAlso h <= 1 Then
            r = chroma
            g = x
            b = 0
        ElseIf h > 1 AndAlso h <= 2 Then
            r = x
            g = chroma
            b = 0
        ElseIf h > 2 AndAlso h <= 3 Then
            r = 0
            g = chroma
            b = x
        ElseIf h > 3 AndAlso h <= 4 Then
            r = 0
            g = x
            b = chroma
        ElseIf h > 4 AndAlso h <= 5 Then
            r = x
            g = 0
            b = chroma
        ElseIf h > 5 AndAlso h <= 6 Then
            r = chroma
            g = 0
            b = x
        Else
            r = 0
            g = 0
            b = 0
        End If

        Dim m As Double = value - chroma
        r += m
        g += m
        b += m

        ' Channels are scaled to 0-255 with CInt rounding; inputs outside 0 to 1 would give
        ' channel values that Color.FromArgb rejects.
        Return Color.FromArgb(CInt(r * 255), CInt(g * 255), CInt(b * 255))
    End Function

    ''' <summary>
    ''' Maps value linearly onto an index: 10 colors, range 0 to 100 and value 50 give index 5,
    ''' while 100 gives 10, clamped to 9. A zero range, or a value below the type-0 checking
    ''' threshold -1.5E+29, picks the middle color. That threshold lies above the markers for output
    ''' types 1 to 6.
    ''' </summary>
    Friend Function SelectColorFromSpectrum(colorSpectrum As Color(), value As Double, valueMinimum As Double, valueMaximum As Double) As Color
        Dim index As Integer
        If valueMaximum - valueMinimum = 0 Or value < GetSpecialOutputFlags(0, True) Then
            index = CInt(0.5 * colorSpectrum.Length)
        Else
            index = CInt((value - valueMinimum) / (valueMaximum - valueMinimum) * colorSpectrum.Length)
        End If
        If index < 0 Then
            index = 0
        ElseIf index >= colorSpectrum.Length Then
            index = colorSpectrum.Length - 1
        End If
        Return colorSpectrum(index)
    End Function

    ''' <summary>
    ''' args(0) is the program path, so only later arguments count. Any argument sets
    ''' StartedFromCommandLine and returns True, and "-tb" takes the next argument as the test
    ''' battery path.
    ''' </summary>
    Friend Function ParseCommandLineArgs() As Boolean

        Dim args() As String
        args = Environment.GetCommandLineArgs()

        If args.Length <= 1 Then Return False

        StartedFromCommandLine = True

        For n As Integer = 1 To args.Length - 1
            Select Case args(n)
                Case "-tb" ' test battery
                    CLTestBatteryMode = True
                    CLTestBatteryPath = args(n + 1)
            End Select
        Next

        Return True

    End Function

    Friend Enum rootEnum As Integer
        rootNone = 0
        RootError = 1
        RootImaginary = 2
        RootUniqueUnsatisfactory = 3
        RootMultipleUnsatisfactory = 4
        RootMultiple = 5
        RootUnique = 6
    End Enum
End Module
