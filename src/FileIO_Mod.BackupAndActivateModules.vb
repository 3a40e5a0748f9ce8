Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Management
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpreadsheet.Model
Imports System.IO.Compression
Imports System.IO
Imports AppForms.modTempFiles
Imports ThirdPartyTools
Imports AFT


Partial Module FileIO_Mod

    '---------------------------------------------------------------------------------------
    ' Procedure : BackupFile
    ' Date      : 1/12/2017
    ' Purpose   : Copies the specified file to all backup directories
    '---------------------------------------------------------------------------------------
    '
    Friend Sub BackupFile(ByRef FileType As FilePathObj.pathtypeEnum)

        Dim NumConfigFileLocations As Single
        Dim ConfigFile As String
        Dim ConfigNum As Integer
        Dim DatabaseLocationNotFoundStr = ""

        ' Clears any earlier error so a stale Err.Number is not taken as a copy failure below.
        Err.Clear()

        With GeneralPref
            NumConfigFileLocations = .NumConfigFileLocations


            ' Runs from last to first because a failed folder is swapped with the last entry
            ' and the count shrinks, so the entry moved into its place has already been tried.
            For ConfigNum = NumConfigFileLocations To 1 Step -1
                ConfigFile = .ConfigFileLocations(ConfigNum) & "\" & PathObj(FileType).FileName
                ' file exists?
                If FileExists(ConfigFile) Then FileSystem.Kill(ConfigFile)
                ' A failed copy is caught here so the remaining folders are still tried;
                ' either the exception or a set Err.Number counts as a failure.
                Dim CopyFailed As Boolean = False
                Try
                    FileSystem.FileCopy(PathObj(FileType).FileNameAndPath, ConfigFile)
                Catch
                    CopyFailed = True
                End Try
                If CopyFailed OrElse Err.Number > 0 Then
                    If String.IsNullOrEmpty(DatabaseLocationNotFoundStr) Then
                        ' The first failed folder starts the list and each later one goes on a
                        ' new line, so two failures give two lines.
                        DatabaseLocationNotFoundStr = .ConfigFileLocations(ConfigNum)
                    Else
                        DatabaseLocationNotFoundStr =
                            DatabaseLocationNotFoundStr & vbNewLine & .ConfigFileLocations(ConfigNum)
                    End If
                    ' Remove the entry from the config list!
                    SwapStrings(.ConfigFileLocations(.NumConfigFileLocations), .ConfigFileLocations(ConfigNum))
                    .NumConfigFileLocations = .NumConfigFileLocations - 1
                    ' When the last backup folder is removed, the array is erased rather than
                    ' resized to zero length.
                    If .NumConfigFileLocations = 0 Then
                        Erase .ConfigFileLocations 'eliminate dbl array
                    Else
                        ReDim Preserve .ConfigFileLocations(.NumConfigFileLocations)  'Create array
                    End If
                    ' Reset so the next folder's check starts with no error.
                    Err.Clear()
                End If
            Next ConfigNum

        End With
        ' One message after all folders are tried, listing every removed folder.
        If Not String.IsNullOrEmpty(DatabaseLocationNotFoundStr) Then
            Dim t As New StringBuilder
            With t
                .AppendLine("The following backup locations were not found and were removed from your backup settings. " &
                            "Select User Options under the Tools menu, then select Files/File Locations to reset the backup locations.")
                .AppendLine(DatabaseLocationNotFoundStr)
            End With
            ShowMessage(t, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
        End If
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Read_INI_ActivateModules
    ' DateTime  : 11/25/2013 08:41
    ' Purpose   : Open the INI file and read the [Module Startup] section.
    '---------------------------------------------------------------------------------------
    '
    Friend Sub Read_INI_ActivateModules()

        Dim Heading As String
        Dim HeadingLevel As Integer
        Dim InString As String
        Dim MessageStr As String
        Dim SubHeadingLevel As Integer
        Dim ErrString As String
        Dim ErrorCount As Integer
        Dim FileNum As Integer

        ' Defaults are loaded first so an early return, a missing key or an error leaves every
        ' module at its default.
        LoadModuleStartDefaults()
        ' When MaxAllowedPipes is 25 and there is no demo type, the file is not read and only
        ' the defaults apply.
        If MaxAllowedPipes = 25 And DemoType = demotypeEnum.DemoType_None Then Return
        ErrString = "Opening " & INI_FileName

        FileNum = FileSystem.FreeFile()
        FileSystem.FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Heading = "[Module Startup]"
        LoadHeadingData(FileNum, Heading, HeadingLevel, False, False)
        If HeadingLevel = 0 Then
            ErrString = "Can't find [Module Startup] heading"
            GoTo Read_Err
        End If
        '
        ErrorCount = 0
        '
        ' XTS Totken Copy pro
        Heading = "XTSStart"
        GetInputLine(Heading, SubHeadingLevel, InString, ErrString)
        ' ErrorCount stays 0, so this never jumps; a missing key just leaves that module at
        ' its default.
        If SubHeadingLevel = 0 And ErrorCount Then GoTo Read_Err
        ' A module is only marked as requested when its key is present and reads as true;
        ' nothing here clears it.
        If SubHeadingLevel > 0 And CBoolean(InString) Then XTSTotkenState = copyproStateEnum.copyproStateRequested
        '
        ' GSC Totken Copy pro
        Heading = "GSCStart"
        GetInputLine(Heading, SubHeadingLevel, InString, ErrString)
        If SubHeadingLevel = 0 And ErrorCount Then GoTo Read_Err
        If SubHeadingLevel > 0 And CBoolean(InString) Then GSCTotkenState = copyproStateEnum.copyproStateRequested
        '
        ' APS Totken Copy pro
        Heading = "APSStart"
        GetInputLine(Heading, SubHeadingLevel, InString, ErrString)
        If SubHeadingLevel = 0 And ErrorCount Then GoTo Read_Err
        If SubHeadingLevel > 0 And CBoolean(InString) Then APSTotkenState = copyproStateEnum.copyproStateRequested
        '
        ' ANS Totken Copy pro
        Heading = "ANSStart"
        GetInputLine(Heading, SubHeadingLevel, InString, ErrString)
        If SubHeadingLevel = 0 And ErrorCount Then GoTo Read_Err
        If SubHeadingLevel > 0 And CBoolean(InString) Then ANSTotkenState = copyproStateEnum.copyproStateRequested
        '
        FileSystem.FileClose(FileNum) ' input file
        Exit Sub
        '
Read_Err:
        '
        If Not EOF(FileNum) Then

            LoadModuleStartDefaults()

            MessageStr = "Error reading " & INI_FileName & " Module Startup Preferences. "
            If Not String.IsNullOrEmpty(ErrString) Then MessageStr = MessageStr & vbNewLine & ErrString

            ShowMessage(MessageStr, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            FileSystem.FileClose(FileNum) ' input file
        Else
            LoadModuleStartDefaults()
            ' Closed before the write, which reads the INI file and then replaces it.
            FileSystem.FileClose(FileNum) ' input file
            Write_INI_ActivateModules(0, 0, 0, 0, 0, 0)
        End If

    End Sub

    Public Sub Read_INI_AddLoss()


    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : Write_INI_ActivateModules
    ' DateTime  : 6/25/2013 09:39
    ' Purpose   : Save [Module Startup] to the INI file
    ' Note      : This updates the INI file.
    '---------------------------------------------------------------------------------------
    '
    Friend Sub Write_INI_ActivateModules(ByRef GSCSetting As Integer, ByRef XTSSetting As Integer, ByRef SSLSetting As Integer,
                                         ByRef PFASetting As Integer, ByRef APSSetting As Integer, ByRef ANSSetting As Integer)

        Dim InString As String
        Dim TempFileName As String
        '
        Dim NewStream As StreamWriter
        Dim SourceStream As StreamReader
        '
        ' Open a temporary-file stream and write to it.
        TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        ' Everything goes to a temp file first; the INI file is replaced only after both
        ' streams are closed.
        NewStream = New StreamWriter(TempFileName, False, System.Text.Encoding.Default)
        ' open data file
        SourceStream = New StreamReader(INI_FileName, System.Text.Encoding.Default)
        '
        ' Copy text from the INI file to the NewStream stream until [Module Startup] is found
        ' or the end of the file is reached.
        InString = ""
        ' Copies lines, trimmed, up to and including the heading so the section's keys can be
        ' rewritten after it.
        Do Until InString = "[Module Startup]" Or SourceStream.EndOfStream
            InString = SourceStream.ReadLine

            InString = InString.Trim()
            ' Strip spaces
            NewStream.WriteLine(InString)
        Loop

        ' When the source is used up without the heading, a blank line and the heading are added
        ' before the keys.
        If SourceStream.EndOfStream AndAlso InString <> "[Module Startup]" Then
            NewStream.WriteLine()
            NewStream.WriteLine("[Module Startup]")
        End If

        ' Only these keys are written; the section's old lines are skipped below.
        NewStream.WriteLine("XTSStart= " & XTSSetting)
        NewStream.WriteLine("GSCStart= " & GSCSetting)
        NewStream.WriteLine("APSStart= " & APSSetting)
        NewStream.WriteLine("ANSStart= " & ANSSetting)
        NewStream.WriteLine()

        ' read the heading of the next section (e.g. "[Other section]")
        InString = ""
        ' Skips the old section's lines until the next line starting with "["; the empty check
        ' keeps Substring from failing on a blank line.
        Do Until (Not String.IsNullOrEmpty(InString) AndAlso InString.Substring(0, 1) = "[") Or SourceStream.EndOfStream
            InString = SourceStream.ReadLine
        Loop

        ' write out that heading...
        If Not String.IsNullOrEmpty(InString) AndAlso InString.Substring(0, 1) = "[" Then
            NewStream.WriteLine(InString)
            ' Copy what's left in the infile to the new file
            InString = ""

            Do While Not SourceStream.EndOfStream
                InString = SourceStream.ReadLine

                InString = InString.Trim()

                NewStream.WriteLine(InString)
                ' Strip spaces
            Loop
        End If
        ' while not end of file
        ' close both files
        NewStream.Close()
        ' Both streams are closed before the copy so neither file is held open.
        SourceStream.Close()
        ' Replace the original data file with the temp file
        FileSystem.FileCopy(TempFileName, INI_FileName)
        ' kill the temp file
        FileSystem.Kill(TempFileName)
        ' The rewritten INI file is then copied to every backup folder.
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)


    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Read_INI_PrintPageConfig
    ' Date      : 7/24/2022
    ' Purpose   : Read the INI file for Print Page configuration.
    '---------------------------------------------------------------------------------------
    '
    Public Sub Read_INI_PrintPageConfig()
        Dim InfileNum As Integer
        Dim FileNum As Integer
        Dim Heading As String
        Dim HeadingLevel As Integer
        Dim InString As String
        Dim MessageStr As String
        Dim SubHeadingLevel As Integer
        Dim ErrorCount As Integer
        Dim ErrString As String


        ErrString = "Opening " & INI_FileName

        InfileNum = FileSystem.FreeFile()
        FileSystem.FileOpen(InfileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        ' Defaults are set before reading so keys missing from the section keep their default
        ' values.
        PrintPageConfigsInitialize(True)
        Heading = "[PrintPageConfig]"
        LoadHeadingData(InfileNum, Heading, HeadingLevel, False, False)
        ' A missing heading goes to Read_Err, where at end of file the defaults are written
        ' instead of reported.
        If HeadingLevel = 0 Then
            ErrString = "Can't find [PrintPageConfig] heading"
            GoTo Read_Err
        End If
        '
        ErrorCount = 0
        '
        PrintPageConfigRead(ErrString)
        ' The success path closes and exits so Read_Err only runs when the heading is missing.
        FileSystem.FileClose(InfileNum) ' input file
        Exit Sub

Read_Err:
        ' Ignore if EOF read: Could be blank but if end then must be an error.
        If Not EOF(InfileNum) Then
            PrintPageConfigsInitialize(True)
            MessageStr = "Error reading " & INI_FileName & "  PrinPageConfig. "
            MessageStr = MessageStr & AppName & " default preferences were used."
            If Not String.IsNullOrEmpty(ErrString) Then MessageStr = MessageStr & vbNewLine & ErrString

            ShowMessage(MessageStr, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            FileSystem.FileClose(InfileNum) ' input file
        Else
            PrintPageConfigsInitialize(True)
            FileSystem.FileClose(InfileNum) ' input file
            Write_INI_PrintPageConfig()
        End If
    End Sub

End Module
