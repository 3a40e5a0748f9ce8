' Loads and saves application preferences held in the INI file. Protection modes and the key type
' go through the Windows private-profile API. Transient control and graph settings are read key by
' key through GetInputLine after a section heading has been located, so the input must be
' positioned on that section before a per-key reader runs. Graph preferences can come from a
' database file chosen by system default 21, with the INI file as the fallback. Write_INI_Graph
' rewrites the INI through a temporary file, replacing only the graph section. Import folders and
' the save status are module state shared with other code.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Spreadsheet
Imports DevExpress.Spreadsheet.Charts
Imports DevExpress.Spreadsheet.Commands
Imports DevExpress.Spreadsheet.Drawings
Imports DevExpress.Spreadsheet.Styles
Imports DevExpress.Spreadsheet.Tables
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.XtraSpreadsheet.Commands


Imports System.Array
Imports System.Math
Imports System.IO
Imports DevExpress.LookAndFeel

Partial Module FileIO_Mod
	Private ExcelExportTransFile() As TransientOutputFile
	Private NumExcelExportTransFiles As Integer

    ''' <summary>
    ''' Folders remembered for each kind of import; all start empty.
    ''' </summary>
    Friend LastEPAImportDirectory As String = ""
	Friend LastPCFImportDirectory As String = ""
	Friend LastCNFImportDirectory As String = ""
	Friend LastGISImportDirectory As String = ""

	''' <summary>
	''' Starts as NotInProgress; other code changes it while a save runs.
	''' </summary>
	Friend SaveStatus As SaveStateEnum = SaveStateEnum.NotInProgress

	''' <summary>
	''' Looks up the stored mode for the chosen product in the PROTECTION TYPE section. Each listed
	''' log type maps to its own key, and the default "-1" turns a missing key into no protection.
	''' </summary>
	Friend Function Get_INI_LastProtection(ByRef CheckType As logfileTypeEnum) As protectmodeEnum
		Dim gOut As System.Text.StringBuilder
        Dim vPath, vSection, vKey As String
        Dim A, RetVal As Integer

        gOut = New System.Text.StringBuilder(128)
        vPath = INI_FileName
        Select Case CheckType
            Case logfileTypeEnum.logfileApp
                vSection = "PROTECTION TYPE"
                vKey = "App Protection"
                ' GetPrivateProfileString copies the value into gOut, limited to the builder's
                ' 128-character capacity.
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileGSC
                vSection = "PROTECTION TYPE"
                vKey = "GSC Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileXTS
                vSection = "PROTECTION TYPE"
                vKey = "XTS Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileAPS
                vSection = "PROTECTION TYPE"
                vKey = "APS Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileANS
                vSection = "PROTECTION TYPE"
                vKey = "ANS Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileSSL
                vSection = "PROTECTION TYPE"
                vKey = "SSL Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
            Case logfileTypeEnum.logfileChempak
                vSection = "PROTECTION TYPE"
                vKey = "Chempak Data Protection"
                RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
                vPath = INI_FileName
        End Select
        ' Any non-negative number is cast straight to the enum. For example, a stored "2" gives
        ' protectmodeEnum value 2, while a missing key yields "-1", which goes to the Else branch
        ' and returns protectmodeNoProtection.
        A = CInt(gOut.ToString)
        If (A > -1) Then
            Return CType(A, protectmodeEnum)
        Else
            Return protectmodeEnum.protectmodeNoProtection
        End If
    End Function


    ''' <summary>
    ''' Reads the recorded USB key type. Unlike the protection lookup, a missing key returns -1 cast
    ''' to aftHASPKeyType, so callers must treat -1 as no key type recorded.
    ''' </summary>
    Friend Function Get_INI_LastKeyType() As aftHASPKeyType
        Dim gOut As System.Text.StringBuilder
        Dim vPath, vSection, vKey As String

        Dim A, RetVal As Integer

        gOut = New System.Text.StringBuilder(128)
        vPath = INI_FileName
        vSection = "PROTECTION TYPE"
        vKey = "App Key Type"
        RetVal = GetPrivateProfileString(vSection, vKey, "-1", gOut, gOut.Capacity, vPath)
        A = CInt(gOut.ToString)
        If (A > -1) Then
            Return CType(A, aftHASPKeyType)
        Else
            Return CType(-1, aftHASPKeyType)
        End If
    End Function

    Public Sub Read_INI_TransientControlPreferences(ByRef LocalTransientControlUDT As TransientControlStyle)
    End Sub

    ''' <summary>
    ''' Reads the transient control keys from the current input through GetInputLine. Only fields
    ''' whose key was found are overwritten; the rest keep whatever LocalUDT already held.
    ''' AllRequired is fixed at 0, so the early-exit checks never fire and every key is tried.
    ''' ErrLocation is cleared first and may be set by GetInputLine.
    ''' </summary>
    Public Sub ReadTransientControlFromFile(ByRef LocalUDT As TransientControlStyle, ByRef ErrLocation As String)

        ' controls and preferences
        Dim AllRequired As Integer
        Dim Value As String
        Dim Found As Integer

        AllRequired = 0

        Found = 0
        ErrLocation = ""

        Call GetInputLine("Start Time", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.StartTime = CSingle(Value, True, False)

        Call GetInputLine("Stop Time", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.StopTime = CSingle(Value, True, False)

        Call GetInputLine("Time Step", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.TimeStep = CSingle(Value, True, False)

        Call GetInputLine("TimeUnits", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.TimeUnits = Value

        Call GetInputLine("TimeStepUnits", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.TimeStepUnits = Value

        ' The second-based values are derived only after both unit keys are read, so they reflect
        ' the new units or the values already held. Start and stop times share TimeUnits, while
        ' the step uses TimeStepUnits. For example, if Convert_To_seconds returns 60 for the
        ' stored unit, a StartTime of 2 gives 120.
        LocalUDT.StartTimeSeconds = LocalUDT.StartTime * Convert_To_seconds(LocalUDT.TimeUnits)
        LocalUDT.StopTimeSeconds = LocalUDT.StopTime * Convert_To_seconds(LocalUDT.TimeUnits)
        LocalUDT.TimeStepSeconds = LocalUDT.TimeStep * Convert_To_seconds(LocalUDT.TimeStepUnits)

        Call GetInputLine("Frequency", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.Frequency = CInteger(Value, False)

        Call GetInputLine("TotalSteps", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.TotalTimeSteps = CInteger(Value, False)

        Call GetInputLine("DifferenceMethod", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.DifferenceMethod = CInteger(Value, False)

        Call GetInputLine("RelativeTolerance", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.RelativeTolerance = CSingle(Value, True, False)

        Call GetInputLine("AbsoluteTolerance", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.AbsoluteTolerance = CSingle(Value, True, False)

        Call GetInputLine("AbsoluteToleranceUnits", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.AbsoluteToleranceUnits = Value

        Call GetInputLine("MaxIterations", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.MaxIterations = CInteger(Value, False)

        Call GetInputLine("Relaxation", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.Relaxation = CSingle(Value, True, False)

        Call GetInputLine("FillingATRPressureTolType", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRPressureTolType = CInteger(Value, False)

        Call GetInputLine("FillingATRPressureAbsTol", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRPressureAbsTol = CSingle(Value, False, False)

        Call GetInputLine("FillingATRPressureAbsTolUnits", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRPressureAbsTolUnits = Value

        Call GetInputLine("FillingATRPressureRelTol", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRPressureRelTol = CSingle(Value, False, False)

        Call GetInputLine("FillingATRMaxNumberBlocks", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRMaxNumberBlocks = CInteger(Value, False)

        Call GetInputLine("FillingATRTimeStepsPerBlock", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRTimeStepsPerBlock = CInteger(Value, False)

        Call GetInputLine("FillingATRSuccessiveBlocksRequired", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRSuccessiveBlocksRequired = CInteger(Value, False)

        Call GetInputLine("FillingATRHaltIfNoSteadyFound", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then LocalUDT.FillingATRHaltIfNoSteadyFound = CBoolean(Value)

    End Sub

	''' <summary>
	''' Writes each nonzero protection mode to PROTECTION TYPE; a mode of zero is skipped, so any
	''' value stored earlier stays in the file. The key type is written only in USB key mode, right
	''' after App Protection.
	''' </summary>
	Private Sub Write_INI_LastProtection()
		Dim vPath, vSection, vKey, vInt, message As String
		Dim ErrNum As Integer

		vPath = INI_FileName
		If (ProtectionMode <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "App Protection"
			vInt = ToSTR(ProtectionMode)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			' WritePrivateProfileString returns 0 on failure. The first failure jumps to
			' UpdateError, so later keys are not written and a single message is shown.
			If ErrNum = 0 Then GoTo UpdateError
			If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
				vSection = "PROTECTION TYPE"
				vKey = "App Key Type"
				vInt = ToSTR(CInt(AppKeyType))
				ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
				vPath = INI_FileName
				If ErrNum = 0 Then GoTo UpdateError
			End If
		End If
		If (ProtectionModeGSC <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "GSC Protection"
			vInt = ToSTR(ProtectionModeGSC)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			If ErrNum = 0 Then GoTo UpdateError
		End If
		If (ProtectionModeXTS <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "XTS Protection"
			vInt = ToSTR(ProtectionModeXTS)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			If ErrNum = 0 Then GoTo UpdateError
		End If
		If (ProtectionModeAPS <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "APS Protection"
			vInt = ToSTR(ProtectionModeAPS)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			If ErrNum = 0 Then GoTo UpdateError
		End If
		If (ProtectionModeANS <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "ANS Protection"
			vInt = ToSTR(ProtectionModeANS)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			If ErrNum = 0 Then GoTo UpdateError
		End If
		If (ChempakProtectionMode <> 0) Then
			vSection = "PROTECTION TYPE"
			vKey = "Chempak Data Protection"
			vInt = ToSTR(ChempakProtectionMode)
			ErrNum = WritePrivateProfileString(vSection, vKey, vInt, vPath)
			vPath = INI_FileName
			If ErrNum = 0 Then GoTo UpdateError
		End If
		Exit Sub

UpdateError: 
		message = "Updating INI file with last protection type failed - this is typically caused by a write protected file. Please contact your network administrator."
		Call ShowMessage(message, _
			MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
			vbNullString, (-1), MessageBoxDefaultButton.Button1, vbNullString, 0)

	End Sub

    ''' <summary>
    ''' SourceType 1 consults database default 21. Heading IDs 0 and 2 fall back to the INI file,
    ''' and 1 opens that database's file. Any other value leaves SourceType at 1, so no file is
    ''' opened before the loop.
    ''' </summary>
    Sub Read_INI_GraphPrefences(SourceType As Integer)
        Dim vLine, message, vHeading, FileString, ErrMessage As String
        Dim ikey, FileNum, HeadingID As Integer
        Dim DBFile As Integer
        Dim AllRequired As Integer

        If SourceType = 1 Then 'check System Propererties setting
            Call GetDBDefault(21, HeadingID, DBFile)
            Select Case HeadingID
                Case 0, 2 ' .ini
                    SourceType = 0
                Case 1 'db
                    FileString = DatabaseObj(DBFile).CheckDBFileName
                    message = "Opening " & FileString & " file"
                    FileNum = FreeFile()
                    FileOpen(FileNum, FileString, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        ' Looks for the graph section in the open file. If the database file lacks it, that file
        ' is closed and the loop retries with the INI file. If the INI file lacks it too, the
        ' error path runs.
        Do
            If SourceType = 0 Then ' .ini file
                message = "Opening " & INI_FileName
                ' Defaults are loaded only on the INI path, so keys missing from the INI keep
                ' their default values.
                Call LoadGraphPreferenceDefaults()

                FileNum = FreeFile()
                FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If

            ' The heading text is always taken from DatabaseObj(1), even when the open file came
            ' from DBFile.
            vHeading = DatabaseObj(1).GetDBSectionHeader(21, False)

            Call LoadHeadingData(FileNum, vHeading, ikey, False, False) 'find graph config section
            If ikey Then          'found the graph config data
                Exit Do
            Else
                If SourceType = 0 Then
                    message = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(21, False)
                    GoTo AfterInputError
                Else
                    FileClose(FileNum)
                    SourceType = 0
                End If
            End If
        Loop

        ' With AllRequired at 0, the "And" tests below are always false, so a message from a
        ' reader never reaches AfterInputError. Only a missing heading leads there.
        AllRequired = 0
        Call GraphPreferencesRead(AllRequired, message)             'actually read Graph Preferences information
        If (Not String.IsNullOrEmpty(message)) And AllRequired Then GoTo AfterInputError

        Call WorkspaceFlowSymbolRead(AllRequired, message)
        If (Not String.IsNullOrEmpty(message)) And AllRequired Then GoTo AfterInputError
        FileClose(FileNum)
        Exit Sub

AfterInputError:
        ' The warning and the reload of defaults happen only if the input is not at its end. At
        ' end of file the failure stays silent and the earlier defaults remain.
        If (Not EOF(FileNum)) Then
            ErrMessage = "Error reading " & INI_FileName & " custom graph preferences. "
            ErrMessage = ErrMessage & AppName & " default graph preferences were used."
            If Not String.IsNullOrEmpty(message) Then ErrMessage = ErrMessage & vbNewLine & message
            Call ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, vbNullString, (-1), MessageBoxDefaultButton.Button1, vbNullString, 0)
            Call LoadGraphPreferenceDefaults()
        End If
        FileClose(FileNum)
    End Sub

    ''' <summary>
    ''' Writes key=value lines in the form GraphPreferencesRead parses. In EXE_Mode, write errors
    ''' are skipped.
    ''' </summary>
    Public Sub SaveGraphPreferences(ByRef FileNum As Integer)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer

        With Graphics.GraphPreference
            PrintLine(FileNum, "Palette=" & ToSTR(.Palette))
            ' The colour is stored as an OLE integer so the reader can restore it with
            ' ColorTranslator.FromOle.
            PrintLine(FileNum, "BackgroundColor=" & ToSTR(ColorTranslator.ToOle(.BackgroundColor)))
            ' The ten thickness values are written comma-terminated on one line, for example
            ' "GraphLineThickness=1,1,2,2,1,1,1,1,1,1,".
            Print(FileNum, "GraphLineThickness=")
            For i = 1 To 10
                Print(FileNum, ToSTR(.GraphLineThickness(i)) & ",")
            Next i
            PrintLine(FileNum, "")
            ' Only the key name is written for GraphLineColor, so the line carries no values.
            Print(FileNum, "GraphLineColor=")
            PrintLine(FileNum, "")

        End With

    End Sub


    ''' <summary>
    ''' Sets the module's GraphPreference fields from keys found by GetInputLine, leaving fields
    ''' unchanged when their key is absent. When AllRequired is nonzero, a missing key ends the read
    ''' early with ErrLocation as set by GetInputLine.
    ''' </summary>
    Public Sub GraphPreferencesRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)

        ' controls and preferences
        Dim Value As String
        Dim SepSwitch, Found, ItemFound As Integer
        Dim i As Integer
        Dim vColor() As Single = New Single(4) {}

        Found = 0
        ErrLocation = ""

        Call GetInputLine("Palette", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then GraphPreference.Palette = CInteger(Value, False)

        Call GetInputLine("BackgroundColor", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then GraphPreference.BackgroundColor = ColorTranslator.FromOle(CInteger(Value, False))

        ' SepSwitch is passed to every GetIntegerData call and reset to 0 before each list is
        ' parsed. The ten calls fill GraphLineThickness indexes 1 to 10 in order from the one
        ' Value string.
        SepSwitch = 0
        Call GetInputLine("GraphLineThickness", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        If (Found > 0) Then
            For i = 1 To 10
                Call GetIntegerData(Value, SepSwitch, CShort(0), GraphPreference.GraphLineThickness(i), ItemFound)
            Next i
        End If

        SepSwitch = 0

        ' The GraphLineColor line is looked up but its value is not applied.
        Call GetInputLine("GraphLineColor", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub

        Call GetInputLine("CurrentGraphFormat", Found, Value, ErrLocation)
        If (Found = 0) And AllRequired Then Exit Sub
        ' The format text is stored on one line with character code 21 in place of each line
        ' break. For example, "A", chr 21, "B" becomes "A", a newline, then "B".
        If (Found > 0) Then CurrentGraphFormat = Value.Replace(CStr(Convert.ToChar(21)), vbNewLine)

        ' successful read
        If (Not AllRequired) Then ErrLocation = ""

    End Sub

	''' <summary>
	''' Rebuilds the INI in a temporary file. Lines up to and including the graph heading are copied
	''' trimmed. If the heading is absent, it is appended at the end. The new graph config is
	''' written, the old section body is skipped up to the next "[" line, and the rest is copied
	''' before the temporary file replaces the INI.
	''' </summary>
	Friend Sub Write_INI_Graph()
		Dim TempFile, message As String
        Dim FileString, SectionHeading, vLineOriginal As String
        Dim newfile As StreamWriter
        Dim oldfile As StreamReader

		TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
		newfile = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
		oldfile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

		FileString = ""

        SectionHeading = DatabaseObj(1).GetDBSectionHeader(21, False)

        ' Copying stops on the heading line itself, so the heading is already written when the
        ' graph data follows.
        While Not (ToUpperAFT(FileString) = SectionHeading Or oldfile.EndOfStream)
            FileString = oldfile.ReadLine()
            FileString = FileString.Trim
            newfile.WriteLine(FileString)
        End While

        ' Reached only when the whole file was copied without finding the heading. A blank line
        ' and the heading are added, so the section lands at the end.
        If oldfile.EndOfStream AndAlso ToUpperAFT(FileString) <> SectionHeading Then 'no control section found
            newfile.WriteLine()
            newfile.WriteLine(SectionHeading)
        End If

        'write graph info here
        SaveGraphConfig(newfile)
        newfile.WriteLine()

        'write remaining lines
        FileString = ""

        'keep reading until start of another section
        While Not ((Not String.IsNullOrEmpty(FileString)) AndAlso FileString.Substring(0, 1) = "[" Or oldfile.EndOfStream)
            ' Old lines of the graph section are read and dropped. These lines are not trimmed, so
            ' a "[" that follows leading spaces does not end the section.
            FileString = oldfile.ReadLine
        End While

        'copy rest of file
        If (Not String.IsNullOrEmpty(FileString)) AndAlso FileString.Substring(0, 1) = "[" Then
            ' The next section's heading was already read by the skip loop, so it must be written
            ' here before the remaining lines are copied.
            newfile.WriteLine(FileString) 'print the [SectionHeading] line
            FileString = ""
            While Not oldfile.EndOfStream
                FileString = oldfile.ReadLine()
                FileString = FileString.Trim  'remove linefeed characters at end
                newfile.WriteLine(FileString)
            End While
        End If


        ' Both streams are closed before the copy so the temporary file is flushed and the INI
        ' file is no longer held open.
        newfile.Close()
		oldfile.Close()

		'copy file
		FileCopy(TempFile, INI_FileName)
		' The temporary file is deleted once its content is in the INI, and a backup of the new
		' INI is made afterwards.
		Kill(TempFile)

		'create a backup copy (back.ini)
		BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

	End Sub

	''' <summary>
	''' Returns up to the first nine lines of support.fil, each followed by a newline. Any exception
	''' while opening or reading yields an empty string.
	''' </summary>
	Friend Function Get_DistributorText() As String

		Dim vOutput, InpString As String
		Dim vFile As String
		Dim A, FileNum, LineNum As Integer

		vFile = BuildFilePath("support.fil", 1, 0)
        FileNum = FreeFile()
        Try
            FileOpen(FileNum, vFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            LineNum = 0
            While Not EOF(FileNum)
                InpString = LineInput(FileNum)
                vOutput = vOutput & InpString & vbNewLine
                LineNum = LineNum + 1
                ' LineNum counts lines already appended, so reading stops after the ninth line
                ' even if the file is longer.
                If LineNum >= 9 Then Exit While
            End While
            Get_DistributorText = vOutput
            FileClose(FileNum)
        Catch ex As Exception
            Get_DistributorText = ""
            Exit Function
        End Try

	End Function

	Friend Sub LocateToolboxShortcutLabel_DEAD()
		Exit Sub

	End Sub

    ''' <summary>
    ''' Reads two comma-delimited fields expected as "LocalIterationMode=&lt;n&gt;" and then
    ''' "AutoDetectLocal=&lt;n&gt;". If either label does not match, SetLocalIterationVars falls
    ''' back to (2, -1, True).
    ''' </summary>
    Sub LocalIterationPreferenceRead(FileNum As Integer)
        Dim ReadText As String
        Dim ReadInteger, LocalIterationMode As Integer
        Dim LocalIterationDetectLocal As Boolean

        Input(FileNum, ReadText)
        ReadText = ReadText.Trim
        ' Under Option Compare Text this check ignores case. Substring(19) skips the 18-character
        ' label plus its separator, so "LocalIterationMode=1" leaves "1", and Val turns it into 1.
        ' Val gives 0 for text that does not start with a number.
        If ReadText.Substring(0, 18) = "LocalIterationMode" Then
            ReadText = ReadText.Substring(19)
            ReadInteger = CInt(Val(ReadText))
            Input(FileNum, ReadText)
            ReadText = ReadText.Trim
            If ReadText.Substring(0, 15) = "AutoDetectLocal" Then
                ReadText = ReadText.Substring(16)
                ' The mode is saved before ReadInteger is reused for the AutoDetectLocal value, so
                ' both values reach SetLocalIterationVars.
                LocalIterationMode = ReadInteger
                ReadInteger = CInt(Val(ReadText))
                Call SOLVMOD2.SetLocalIterationVars(LocalIterationMode, ReadInteger, False)
            Else
                Call SOLVMOD2.SetLocalIterationVars(2, -1, True)
            End If
        Else
            Call SOLVMOD2.SetLocalIterationVars(2, -1, True)
        End If
    End Sub


End Module
