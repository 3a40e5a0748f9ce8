' Keeps the program's initialization file in step with in-memory preferences, one section at a
' time. Single boolean keys go through WritePrivateProfileString. Whole sections are rebuilt by
' streaming INI_FileName into a temporary file: lines up to the section header are copied trimmed,
' fresh entries are written, the old entries are skipped up to the next line starting with '[',
' and the remainder is copied. The temporary file then overwrites INI_FileName, is deleted, and
' BackupFile is called. The two readers scan to a header and hand the open reader to the
' label-preference object, which reads the entries itself. Header matching with '=' ignores case
' because of Option Compare Text.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Partial Module FileIO_Mod

    ''' <summary>
    ''' Sets one key in [General Preferences] through the Windows profile API, which edits the file
    ''' in place, so no temporary copy is used. A zero return from WritePrivateProfileString means
    ''' the write failed, and the user is shown an error instead of an exception being raised.
    ''' </summary>
    Public Sub Write_INI_ShowSectioningDetails()
        Dim Message As String
        Dim ret As Integer
        ret = WritePrivateProfileString("General Preferences", "ShowSectioningDetails", CommonNumbers.CBooleanWrite(ComponentData.GeneralPref.ShowSectioningDetails), INI_FileName)
        If ret = 0 Then
            Message = "Updating CONTROL.AFT failed - this is typically caused by a write protected file."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same single-key pattern as Write_INI_ShowSectioningDetails, but for the TankUseElev key in
    ''' [PARAMETER PREFERENCES]. The profile API matches section and key names without regard to
    ''' case, so the upper-case section name still finds an existing section written in other case.
    ''' </summary>
    Public Sub Write_INI_TankDefaultUseElevation()
        Dim Message As String
        Dim ret As Integer
        ret = WritePrivateProfileString("PARAMETER PREFERENCES", "TankUseElev", CommonNumbers.CBooleanWrite(ComponentData.ParameterData.TankDefaultUseElevation), INI_FileName)
        If ret = 0 Then
            Message = "Updating Tank defaults in the initialization failed - this is typically caused by a write protected file."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The key name contains a space, 'Always Control', and is passed as is, so any reader of this
    ''' value has to use the same spelling.
    ''' </summary>
    Public Sub Write_INI_ControlValveDefaultAlwaysControl()
        Dim Message As String
        Dim ret As Integer
        ret = WritePrivateProfileString("PARAMETER PREFERENCES", "Always Control", CommonNumbers.CBooleanWrite(ComponentData.ParameterData.ControlValveDefaultAlwaysControl), INI_FileName)
        If ret = 0 Then
            Message = "Updating Control Valve defaults in the initialization failed - this is typically caused by a write protected file."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' This rewrites [Annotation Defaults] so that it holds only an AnnotDef entry. Lines before
    ''' the header are copied, the old section lines are dropped, and the rest is copied. The
    ''' temporary copy then replaces INI_FileName. There is no Catch here, so an error goes to the
    ''' caller.
    ''' </summary>
    Public Sub Write_INI_AnnotDefault(ByRef DataString As String)

        'Annotation Defaults

        Dim InTextLine, TempFile As String
        ' Inf is the temporary output and inf2 the current INI file. Both stay Nothing until
        ' opened, so the Finally block can tell which ones need closing.
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        ' The temporary name is taken before the Try, so the Finally can delete the copy even when
        ' opening either stream fails.
        TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Try
        ' Reader and writer both use Encoding.Default, so text read from the INI file is written
        ' back in the same encoding.
        Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
        inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)
        'Modify the [Annotation Defaults] area of file
        InTextLine = ""
        ' Copies every line up to and including the header, trimmed. Do Until tests before each
        ' pass, so for an empty file the body never runs and InTextLine stays empty. If the header
        ' is absent, the whole file is copied and the loop stops at end of stream.
        Do Until InTextLine = "[Annotation Defaults]" Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
            InTextLine = InTextLine.Trim
            Inf.WriteLine(InTextLine)
        Loop

        ' If the header was not found, a blank line and a new header are added at the end.
        If InTextLine <> "[Annotation Defaults]" Then
            Inf.WriteLine()
            Inf.WriteLine("[Annotation Defaults]")
        End If
        ' The section is replaced entirely, so any other keys that were under [Annotation
        ' Defaults] are lost. DataString goes out unchanged, so for 'abc' the section becomes the
        ' header, 'AnnotDef= abc' and a blank line.
        Inf.WriteLine("AnnotDef= " & DataString)
        ' The blank line separates the new entries from the next header copied below.
        Inf.WriteLine()

        InTextLine = ""
        ' Skips the old section's lines without writing them. IsNullOrEmpty is tested first, so
        ' Substring(0, 1) is never called on an empty line. Lines here are not trimmed, so only a
        ' line whose very first character is '[' ends the skip.
        Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
        Loop
        'The last line is a [ so write it out
        If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
            Inf.WriteLine(InTextLine)
            'Copy the rest of the file
            InTextLine = ""
            ' The rest of the file is copied line by line with trimming, matching how the lines
            ' before the section were written.
            Do Until inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
        End If
        ' Both streams are closed before FileCopy, so the writer's buffered text reaches the
        ' temporary file and the INI file is no longer held open when it is overwritten.
        Inf.Close()    'Close output file
        inf2.Close()    'Close input file
        ' FileCopy overwrites INI_FileName with the rebuilt text. The backup is made only after
        ' this copy and the deletion of the temporary file have both succeeded.
        FileCopy(TempFile, INI_FileName)
        Kill(TempFile)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Finally
            ' On success the streams are already closed and the temporary file is gone, so a
            ' second Close has no further effect and the delete is skipped. On failure these lines
            ' release whichever streams were opened and remove the partial copy, leaving
            ' INI_FileName as it was if the failure came before FileCopy.
            If Inf IsNot Nothing Then Inf.Close()
            If inf2 IsNot Nothing Then inf2.Close()
            If FileExists(TempFile) Then Kill(TempFile)
        End Try
    End Sub

    Public Sub Write_INI_AddLoss()


    End Sub

    ''' <summary>
    ''' This rewrites [Language Preferences] with the output language and user language file. It
    ''' uses the same copy, replace and back-up sequence as the other section writers, with no Catch.
    ''' </summary>
    Public Sub Write_INI_Language()
        'Language Preferences
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        ' Same temporary-file sequence as Write_INI_AnnotDefault, with the name taken before the
        ' Try so the Finally can always remove it.
        TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Try
        Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
        inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)
        'Modify the [Language Preferences] area of file
        InTextLine = ""
        ' The header search trims each line, so a header indented with spaces in the file is still
        ' found.
        Do Until InTextLine = "[Language Preferences]" Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
            InTextLine = InTextLine.Trim
            Inf.WriteLine(InTextLine)
        Loop
        If InTextLine <> "[Language Preferences]" Then
            Inf.WriteLine()
            Inf.WriteLine("[Language Preferences]")
        End If
        ' Only these two keys from LanguageObj are kept in the section. The second key carries a
        ' space before '=', as 'User Language File = ', and must be read back with that spelling.
        Inf.WriteLine("Output Language= " & LanguageObj.OutputLanguage)

        Inf.WriteLine("User Language File = " & LanguageObj.UserFileName)

        Inf.WriteLine()

        InTextLine = ""
        ' Old [Language Preferences] lines are dropped here up to the next header, as in the other
        ' section writers.
        Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
        Loop
        'The last line is a [ so write it out
        If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
            Inf.WriteLine(InTextLine)
            'Copy the rest of the file
            InTextLine = ""
            Do Until inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
        End If
        Inf.Close()    'Close output file
        inf2.Close()    'Close input file

        FileCopy(TempFile, INI_FileName)
        Kill(TempFile)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Finally
            If Inf IsNot Nothing Then Inf.Close()
            If inf2 IsNot Nothing Then inf2.Close()
            If FileExists(TempFile) Then Kill(TempFile)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds [Display Text Pipe Defaults] with the same copy, skip and copy sequence. The
    ''' entries come from ComponentData.WorkspaceLabelsPref, which writes them straight into the
    ''' temporary stream. Failures are caught and reported to the user rather than passed to the
    ''' caller.
    ''' </summary>
    Public Sub Write_INI_DisplayTextPipeDefaults()
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        Try
            ' Here the temporary name is taken inside the Try, so a failure in GetTempFileName is
            ' also reported by the Catch.
            TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
            inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            'Modify the [Display Text Pipe Defaults] area of file
            InTextLine = ""
            Do Until InTextLine = "[Display Text Pipe Defaults]" Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
            If InTextLine <> "[Display Text Pipe Defaults]" Then
                Inf.WriteLine()
                Inf.WriteLine("[Display Text Pipe Defaults]")
            End If

            'Write out Initialization file setting
            ComponentData.WorkspaceLabelsPref.SavePipePrefsToFile(Inf)

            ' No blank line is written after the saved entries, so any gap before the next header
            ' depends on what SavePipePrefsToFile writes.
            InTextLine = ""
            Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
            Loop
            'The last line is a [ so write it out
            If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
                Inf.WriteLine(InTextLine)
                'Copy the rest of the file
                InTextLine = ""
                Do Until inf2.EndOfStream
                    InTextLine = inf2.ReadLine
                    InTextLine = InTextLine.Trim
                    Inf.WriteLine(InTextLine)
                Loop
            End If

            Inf.Close()    'Close output file
            inf2.Close()    'close input file

            FileCopy(TempFile, INI_FileName)
            Kill(TempFile)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch ex As Exception
            ' The Catch closes the reader and reports the error through Err, which Visual Basic
            ' fills from the caught exception. It then closes the writer and deletes the temporary
            ' file, so INI_FileName keeps its old content when the failure came before FileCopy.
            Dim inf3 As StreamWriter
            ' inf2 is Nothing when the failure came before the reader opened. In that case, if
            ' INI_FileName does not exist, it is created empty.
            If inf2 Is Nothing Then
                'Recreate the control file
                If Not FileExists(INI_FileName) Then
                    inf3 = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                    inf3.Close()
                End If
            Else
                inf2.Close()        'Close files
            End If

            Dim Message As String = "Error updating initialization file general preferences. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Inf IsNot Nothing Then Inf.Close()     'Close output file
            If FileExists(TempFile) Then Kill(TempFile)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Write_INI_DisplayTextPipeDefaults, but for [Display Text Junction Defaults], with
    ''' SaveJctPrefsToFile writing the entries.
    ''' </summary>
    Public Sub Write_INI_DisplayTextJctDefaults()
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        Try
            TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
            inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            'Modify the [Display Text Junction Defaults] area of file
            InTextLine = ""
            Do Until InTextLine = "[Display Text Junction Defaults]" Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
            If InTextLine <> "[Display Text Junction Defaults]" Then
                Inf.WriteLine()
                Inf.WriteLine("[Display Text Junction Defaults]")
            End If

            'Write out Initialization file setting
            ComponentData.WorkspaceLabelsPref.SaveJctPrefsToFile(Inf)

            InTextLine = ""
            Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
            Loop
            'The last line is a [ so write it out
            If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
                Inf.WriteLine(InTextLine)
                'Copy the rest of the file
                InTextLine = ""
                Do Until inf2.EndOfStream
                    InTextLine = inf2.ReadLine
                    InTextLine = InTextLine.Trim
                    Inf.WriteLine(InTextLine)
                Loop
            End If

            Inf.Close()    'Close output file
            inf2.Close()    'Close input file

            FileCopy(TempFile, INI_FileName)
            Kill(TempFile)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch ex As Exception
            Dim inf3 As StreamWriter
            ' As in the pipe version, a missing INI file is created empty when the reader never
            ' opened. A later attempt to open it for reading then does not fail because the file
            ' is missing.
            If inf2 Is Nothing Then
                'Recreate the control file
                If Not FileExists(INI_FileName) Then
                    inf3 = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                    inf3.Close()
                End If
            Else
                inf2.Close()        'Close files
            End If

            Dim Message As String = "Error updating initialization file general preferences. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Inf IsNot Nothing Then Inf.Close()     'Close output file
            If FileExists(TempFile) Then Kill(TempFile)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the pipe label defaults. It scans trimmed lines to the header, then passes the open
    ''' reader, positioned just after the header, to LoadPipePrefsFromFile, which decides how far to
    ''' read.
    ''' </summary>
    Public Sub Read_INI_DisplayTextPipeDefaults()
        '***Display Text Preferences***
        Dim InTextLine As String
        Dim Inf As StreamReader

        ' There is no Try here, so an error opening INI_FileName, or one raised by the load call,
        ' goes to the caller.
        Inf = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        'Section heading line
        InTextLine = ""
        Do Until InTextLine = "[Display Text Pipe Defaults]" Or Inf.EndOfStream
            InTextLine = Inf.ReadLine
            InTextLine = InTextLine.Trim
        Loop
        ' EndOfStream covers two cases: the header was never found, or it was the last line and
        ' the section holds no entries. For a file ending in '[Display Text Pipe Defaults]', the
        ' loop stops on the header with the stream exhausted, and nothing is loaded.
        If Inf.EndOfStream Then
            Inf.Close()
            Exit Sub
        End If
        ComponentData.WorkspaceLabelsPref.LoadPipePrefsFromFile(Inf)

        Inf.Close()

    End Sub
    ''' <summary>
    ''' Junction counterpart of Read_INI_DisplayTextPipeDefaults, with the same end-of-stream
    ''' handling and the reader passed on to LoadJctPrefsFromFile.
    ''' </summary>
    Public Sub Read_INI_DisplayTextJctDefaults()
        '***Display Text Preferences***
        Dim InTextLine As String
        Dim Inf As StreamReader

        Inf = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        'Section heading line
        InTextLine = ""
        Do Until InTextLine = "[Display Text Junction Defaults]" Or Inf.EndOfStream
            InTextLine = Inf.ReadLine
            InTextLine = InTextLine.Trim
        Loop
        If Inf.EndOfStream Then
            Inf.Close()
            Exit Sub
        End If
        ComponentData.WorkspaceLabelsPref.LoadJctPrefsFromFile(Inf)

        Inf.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds [General Preferences] from ComponentData.GeneralPref in a fixed key order. Any key
    ''' in the old section that is not written here, such as ShowSectioningDetails from
    ''' Write_INI_ShowSectioningDetails, is dropped. That key has to be written again after this
    ''' method runs if it is to stay in the file.
    ''' </summary>
    Public Sub Write_INI_GeneralPref()
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader
        Dim Index As Integer

        Try
            TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
            inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            'Modify the [General Preferences] area of file
            InTextLine = ""
            Do Until InTextLine = "[General Preferences]" Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
            If InTextLine <> "[General Preferences]" Then
                Inf.WriteLine()
                Inf.WriteLine("[General Preferences]")
            End If

            'Write out Initialization file setting
            With ComponentData.GeneralPref
                ' With Option Strict Off, Boolean and numeric values joined with '&' turn into
                ' their string forms, so AutoSave writes 'True' or 'False'. Keys passed through
                ' CBooleanWrite use that helper's format instead.
                Inf.WriteLine("FileEncoding= " & CommonNumbers.CBooleanWrite(.FilesInUnicode))
                Inf.WriteLine("AutoSave= " & .AutoSave)
                Inf.WriteLine("AutoSaveTime= " & .AutoSaveMinutes)
                Inf.WriteLine("NumberOfBackups= " & .NumBackups)
                Inf.WriteLine("BackupRecoveryFolder= " & .BackupLocation)
                Inf.WriteLine("RecoveryFileEnabled= " & .RecoveryFileEnabled)
                Inf.WriteLine("RecoveryFileMinutes= " & .RecoveryFileMinutes)
                Inf.WriteLine("DefaultFolder= " & .DefaultFolder)
                Inf.WriteLine("NumDefaultFolders= " & .NumDefaultFolders)
                ' The count line comes first, then one DefaultFolders line per index from 1 to the
                ' count, so the array is used one-based. A count of 0 or less writes no indexed
                ' lines.
                For Index = 1 To .NumDefaultFolders
                    Inf.WriteLine("DefaultFolders" & ToSTR(Index) & "= " & .DefaultFolders(Index))
                Next Index
                Inf.WriteLine("SaveLastScenario= " & .SaveLastScenario)
                Inf.WriteLine("PromptForScenario= " & .PromptWhenOpening)
                Inf.WriteLine("NumDatabases= " & .NumDatabaseLocations)
                ' Database locations follow the same count-then-entries layout, under
                ' 'NumDatabases' and the key stem 'Database'.
                For Index = 1 To .NumDatabaseLocations
                    Inf.WriteLine("Database" & ToSTR(Index) & "= " & .DatabaseLocations(Index))

                Next Index
                Inf.WriteLine("NumConfigFileLocations= " & .NumConfigFileLocations)
                For Index = 1 To .NumConfigFileLocations
                    Inf.WriteLine("ConfigFileLocations" & ToSTR(Index) & "= " & .ConfigFileLocations(Index))
                Next Index
                Inf.WriteLine("ShowNewVersionWelcomeAtStartup= " & .ShowNewVersionWelcomeAtStartup)
                ' A non-positive limit is replaced by 50 on the preference object itself, not only
                ' in the file. A stored 0 therefore becomes 50 both in memory and as
                ' 'MaxDataPointsInTables= 50'.
                If .MaxDataPointsInTables <= 0 Then .MaxDataPointsInTables = 50
                Inf.WriteLine("MaxDataPointsInTables= " & .MaxDataPointsInTables)
                Inf.WriteLine("ConfirmClear= " & .ConfirmClearOutput)
                Inf.WriteLine("Highlight= " & CommonNumbers.CBooleanWrite(.HighlightRequired))
                ' ColorTranslator.ToOle turns the color into an OLE color integer, so the file
                ' holds a number rather than a color name.
                Inf.WriteLine("HighlightColor= " & ToSTR(System.Drawing.ColorTranslator.ToOle(.HighlightColor)))
                Inf.WriteLine("Extrapolate= " & .ExtrapolateData)
                Inf.WriteLine("NumFlashes= " & .NumFlashes)
                Inf.WriteLine("EnterToCloseForm= " & CommonNumbers.CBooleanWrite(.EnterToCloseForm))
                Inf.WriteLine("ShowStartupWindow= " & CommonNumbers.CBooleanWrite(.ShowStartUpWindow))
                Inf.WriteLine("ActivateModulesStartup= " & CommonNumbers.CBooleanWrite(.ShowActivateModulesStartup))
                Inf.WriteLine("ShowOrthoTips= " & CommonNumbers.CBooleanWrite(.ShowOrthoTips))
                Inf.WriteLine("ShowASFluidAccuracy= " & CommonNumbers.CBooleanWrite(.ShowASFluidAccuracy))
                Inf.WriteLine("GraphAnimationFilePreference= " & .GraphAnimationFilePreference)
                Inf.WriteLine("LockAfterRun= " & CommonNumbers.CBooleanWrite(.LockAfterRun))

                Inf.WriteLine("ScenarioCompareShowAllObjs= " & CommonNumbers.CBooleanWrite(.ScenCompareShowAllObjs))
                Inf.WriteLine("ScenarioCompareShowAllParams= " & CommonNumbers.CBooleanWrite(.ScenCompareShowAllParams))
                Inf.WriteLine("ScenarioCompareColorDifferences= " & CommonNumbers.CBooleanWrite(.ScenCompareColorDifferences))

                ' GraphMaxTotalPoints has no leading dot, so it is a module-level value rather
                ' than a member of GeneralPref. It goes through CommonNumbers.CInteger with False
                ' as its second argument.
                Inf.WriteLine("GraphMaxTotalPoints= " & CommonNumbers.CInteger(GraphMaxTotalPoints, False))

                Inf.WriteLine()

                InTextLine = ""
                ' The skip and copy steps sit inside the With block but use only the two streams,
                ' not GeneralPref.
                Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
                    InTextLine = inf2.ReadLine
                Loop
                'The last line is a [ so write it out
                If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
                    Inf.WriteLine(InTextLine)
                    'Copy the rest of the file
                    InTextLine = ""
                    Do Until inf2.EndOfStream
                        InTextLine = inf2.ReadLine
                        InTextLine = InTextLine.Trim
                        Inf.WriteLine(InTextLine)
                    Loop
                End If

            End With

            ' Closing both streams before FileCopy flushes the output and frees INI_FileName to be
            ' overwritten.
            Inf.Close()     'Close output files
            inf2.Close()

            FileCopy(TempFile, INI_FileName)
            Kill(TempFile)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch ex As Exception
            Dim inf3 As StreamWriter
            ' inf2 Is Nothing means the reader never opened, for instance because INI_FileName is
            ' missing. The empty file created below gives later reads and rewrites a file to open.
            If inf2 Is Nothing Then
                'Recreate the control file
                If Not FileExists(INI_FileName) Then
                    inf3 = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                    inf3.Close()
                End If
            Else
                inf2.Close()        'Close files
            End If

            Dim Message As String = "Error updating initialization file general preferences. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Inf IsNot Nothing Then Inf.Close()     'Close output file
            If FileExists(TempFile) Then Kill(TempFile)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds [Guide Settings] from ComponentData.GuideSettings: one boolean key and six colors
    ''' stored as OLE integers, then a blank line before the next header.
    ''' </summary>
    Public Sub Write_INI_GuideSettings()
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        Try
            TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
            inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            'Modify the [Guide Settings] area of file
            InTextLine = ""
            Do Until InTextLine = "[Guide Settings]" Or inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
            If InTextLine <> "[Guide Settings]" Then
                Inf.WriteLine()
                Inf.WriteLine("[Guide Settings]")
            End If

            'Write out Initialization file setting
            With ComponentData.GuideSettings

                Inf.WriteLine("AutoShowGraphGuide= " & CommonNumbers.CBooleanWrite(.AutoShowGraphGuide))

                ' Unlike HighlightColor, these OLE values are joined directly without ToSTR,
                ' relying on Option Strict Off to turn the Integer into text.
                Inf.WriteLine("DirectionBubbleBackColor= " & System.Drawing.ColorTranslator.ToOle(.DirectionBubbleBackColor))
                Inf.WriteLine("DirectionBubbleTextColor= " & System.Drawing.ColorTranslator.ToOle(.DirectionBubbleTextColor))
                Inf.WriteLine("DirectionBubbleArrowColor= " & System.Drawing.ColorTranslator.ToOle(.DirectionBubbleArrowColor))
                Inf.WriteLine("GuideFirstLevelTileBackColor= " & System.Drawing.ColorTranslator.ToOle(.GuideFirstLevelTileBackColor))
                Inf.WriteLine("GuideSecondLevelTileBackColor= " & System.Drawing.ColorTranslator.ToOle(.GuideSecondLevelTileBackColor))
                Inf.WriteLine("GuideThridLevelTileBackColor= " & System.Drawing.ColorTranslator.ToOle(.GuideThridLevelTileBackColor))

                Inf.WriteLine()

                InTextLine = ""
                Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
                    InTextLine = inf2.ReadLine
                Loop
                'The last line is a [ so write it out
                If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
                    Inf.WriteLine(InTextLine)
                    'Copy the rest of the file
                    InTextLine = ""
                    Do Until inf2.EndOfStream
                        InTextLine = inf2.ReadLine
                        InTextLine = InTextLine.Trim
                        Inf.WriteLine(InTextLine)
                    Loop
                End If

            End With

            Inf.Close()     'Close output files
            inf2.Close()

            FileCopy(TempFile, INI_FileName)
            Kill(TempFile)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch ex As Exception
            Dim inf3 As StreamWriter
            If inf2 Is Nothing Then
                'Recreate the control file
                If Not FileExists(INI_FileName) Then
                    inf3 = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                    inf3.Close()
                End If
            Else
                inf2.Close()        'Close files
            End If

            Dim Message As String = "Error updating initialization file guide settings. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Inf IsNot Nothing Then Inf.Close()     'Close output file
            If FileExists(TempFile) Then Kill(TempFile)
        End Try

    End Sub
    Friend Sub Write_INI_ForceSets()


    End Sub

    ''' <summary>
    ''' This rewrites [Last Files] with up to four recent files and the working directory. It has no
    ''' Catch, so errors go to the caller.
    ''' </summary>
    Public Sub Write_INI_Lastfiles()
        'Write the data file list
        Dim InTextLine, TempFile As String
        Dim Inf As StreamWriter
        Dim inf2 As StreamReader

        ' The temporary name is taken before the Try, as in Write_INI_AnnotDefault, so the Finally
        ' can remove the copy.
        TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Try
        Inf = New StreamWriter(TempFile, False, System.Text.Encoding.Default)
        inf2 = New StreamReader(INI_FileName, System.Text.Encoding.Default)
        'Modify the [Last Files] area of file
        InTextLine = ""
        Do Until InTextLine = "[Last Files]" Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
            InTextLine = InTextLine.Trim
            Inf.WriteLine(InTextLine)
        Loop
        If InTextLine <> "[Last Files]" Then
            Inf.WriteLine()
            Inf.WriteLine("[Last Files]")
        End If
        ' Empty or Nothing entries are skipped, but the others keep their slot number. With
        ' LastFile(2) empty, the section holds '1=' and '3=' lines with no '2='. Only slots 1 to 4
        ' are written.
        If Not String.IsNullOrEmpty(LastFile(1)) Then Inf.WriteLine("1=" & LastFile(1))
        If Not String.IsNullOrEmpty(LastFile(2)) Then Inf.WriteLine("2=" & LastFile(2))
        If Not String.IsNullOrEmpty(LastFile(3)) Then Inf.WriteLine("3=" & LastFile(3))
        If Not String.IsNullOrEmpty(LastFile(4)) Then Inf.WriteLine("4=" & LastFile(4))

        ' CurDir gives the process's current directory at the moment of saving, trimmed. Unlike
        ' most keys in these sections, there is no space after '=' on these lines.
        Inf.WriteLine("LastWorkingDir=" & CurDir.Trim)

        Inf.WriteLine()

        InTextLine = ""
        Do Until (Not String.IsNullOrEmpty(InTextLine) AndAlso InTextLine.Substring(0, 1) = "[") Or inf2.EndOfStream
            InTextLine = inf2.ReadLine
        Loop
        'The last line is a [ so write it out
        If (Not String.IsNullOrEmpty(InTextLine)) AndAlso InTextLine.Substring(0, 1) = "[" Then
            Inf.WriteLine(InTextLine)
            'Copy the rest of the file
            InTextLine = ""
            Do Until inf2.EndOfStream
                InTextLine = inf2.ReadLine
                InTextLine = InTextLine.Trim
                Inf.WriteLine(InTextLine)
            Loop
        End If
        Inf.Close()    'Close output files
        inf2.Close()

        FileCopy(TempFile, INI_FileName)
        Kill(TempFile)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Finally
            If Inf IsNot Nothing Then Inf.Close()
            If inf2 IsNot Nothing Then inf2.Close()
            If FileExists(TempFile) Then Kill(TempFile)
        End Try

    End Sub

End Module
