' Rewrites one section of the application's INI preferences file at a time, with one routine per
' section, and stores a search path in Control.aft. Each INI routine streams the INI file into a
' temp file. It copies lines up to and including the section header, or appends the header if it
' is missing. It then writes the current values through a section-specific save call and discards
' the old body up to the next bracketed header. Finally it copies the rest, copies the temp file
' over the INI file, deletes it and, in most routines, calls BackupFile. The recent-fluid and
' tab-style routines catch and report errors, while the others close their streams in Finally and
' let the exception reach the caller with the INI file unchanged.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.DataProcessing
Imports AnalysisForm
Imports System.Security.Authentication.ExtendedProtection
Imports DevExpress.XtraSpreadsheet.Model

Partial Module FileIO_Mod

    ''' <summary>
    ''' Rewrites the [Recent Fluids] section from NumRecentFluids and RecentFluidList. Any failure
    ''' is caught and reported to the user instead of being thrown, and the temp file is removed.
    ''' </summary>
    Private Sub Write_INI_RecentFulids()

        Dim ErMsg As String
        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String

        Try

            Dim J As Integer
            ' Opening the writer with append False truncates whatever an earlier run left at this
            ' temp path.
            TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)

            'Re-Write the ini file - this technique copies the original file up to the proper
            'section, rewrites this section with current values, and then copies the rest of the file.

            INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            ' TEMPS starts empty so the first test cannot match. On an empty INI file EndOfStream
            ' is already True, so the loop body never runs and TEMPS stays "" for the check below.
            TEMPS = ""
            ' Option Compare Text makes this = test case-insensitive, so "[recent fluids]" matches
            ' too. Each line is trimmed before it is compared and copied, so an indented header
            ' still matches, but copied lines lose their surrounding spaces. The header itself is
            ' copied, so the new values land right after it.
            Do Until TEMPS = "[Recent Fluids]" Or (INIFile.EndOfStream)
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop

            ' Reaching end of file without finding the header appends a blank line and a fresh header. A
            ' file without the section therefore gets it added at the end.
            If INIFile.EndOfStream AndAlso TEMPS <> "[Recent Fluids]" Then
                TmpFile.WriteLine()
                TmpFile.WriteLine("[Recent Fluids]")
            End If

            ' The body is a version line, a count line, then one RecentN line per entry. Entries
            ' run from RecentFluidList(1) through RecentFluidList(NumRecentFluids), so a count of
            ' 0 writes only the first two lines.
            TmpFile.WriteLine("RecentFluidVersion=1")
            TmpFile.WriteLine("NumRecentFluids=" & NumRecentFluids)
            For J = 1 To NumRecentFluids
                With RecentFluidList(J)
                    ' For J = 2 the line starts "Recent2=" and then carries 13 comma-separated
                    ' fields in this fixed order, Name first and FluidString last. Code that reads
                    ' this section back must expect the same order.
                    TEMPS = "Recent" & J.ToString() & "="
                    TEMPS &= .Name
                    TEMPS &= "," & .FluidDBType
                    ' Pressure and Temperature are converted with ToString and passed through
                    ' CDecimalWrite. Every other field is concatenated as it stands.
                    TEMPS &= "," & CDecimalWrite(.Pressure.ToString())
                    TEMPS &= "," & .PressureUnits
                    TEMPS &= "," & CDecimalWrite(.Temperature.ToString())
                    TEMPS &= "," & .TemperatureUnits
                    TEMPS &= "," & .FluidIR
                    TEMPS &= "," & .IsMixture
                    TEMPS &= "," & .MassMoleFlag
                    TEMPS &= "," & .Phase
                    TEMPS &= "," & .Accuracy
                    TEMPS &= "," & .ModelHT
                    TEMPS &= "," & .FluidString
                End With
                TmpFile.WriteLine(TEMPS)
            Next
            ' The blank line keeps the new body apart from whatever header is copied next.
            TmpFile.WriteLine()

            TEMPS = ""
            ' This loop skips the old body of the section. Lines are read but not written until
            ' one whose first character is "[" appears, or the file ends. AndAlso binds tighter
            ' than Or, so the test is (non-empty and starts with "[") or end of file. The
            ' IsNullOrEmpty guard keeps Substring away from blank lines. Lines here are not
            ' trimmed, so the raw first character is tested.
            Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
                TEMPS = INIFile.ReadLine()
            Loop
            ' The rest of the file is copied only when a following header was found: that header
            ' as read, then every later line trimmed. If the file ended first, including when the
            ' first loop already hit the end and TEMPS is "", nothing more is written. When this
            ' section was the last one, its old body is dropped.
            If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
                TmpFile.WriteLine(TEMPS)
                TEMPS = ""
                Do Until INIFile.EndOfStream
                    TEMPS = INIFile.ReadLine().Trim()
                    TmpFile.WriteLine(TEMPS)
                Loop
            End If

            'End of special rewrite code

            TmpFile.Close()
            ' Both streams are closed before the copy, which flushes the temp file and releases
            ' the reader's hold on the INI file.
            INIFile.Close()

            ' The INI file is replaced only after the whole rewrite has succeeded. An exception
            ' earlier in the Try jumps to Catch and leaves the INI file as it was.
            FileCopy(TmpFileName, INI_FileName)
            Kill(TmpFileName)
            ' BackupFile runs only after a successful copy.
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)


        Catch ex As Exception
            Dim NewINIFile As StreamWriter
            ' A reader that is still Nothing means the INI file could not be opened, so an empty
            ' INI file is created, if none exists, for the next write to find. Otherwise the open
            ' reader is closed so the file is not left locked.
            If INIFile IsNot Nothing Then
                INIFile.Close()
            ElseIf Not FileExists(INI_FileName) Then
                NewINIFile = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                NewINIFile.Close()
            End If
            ' Inside a Catch block the Err object reflects the caught exception, which supplies
            ' the number and description shown to the user.
            ErMsg = "Error updating initialization file recent file list. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ' With file-redirect debugging on, the error and the INI path also go to the debug
            ' file.
            If GeneralDebugFlag = gendebugEnum.gendebugFileRedirect Then
                WriteDebugLineToFile("INI File error: " & ToSTR(Err.Number) & ", " & Err.Description)
                WriteDebugLineToFile("INI File path: " & INI_FileName)
            End If
            ShowMessage(ErMsg)
            ' TmpFile is still Nothing if the writer was never created. Otherwise it is closed
            ' here so that the Kill below can delete the file.
            If TmpFile IsNot Nothing Then TmpFile.Close()
            ' Clearing Err keeps this handled error from being seen later through the Err object.
            Err.Clear()

            If FileExists(TmpFileName) Then Kill(TmpFileName)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the section whose header is GetDBSectionHeader(9, False), with SaveMDPref writing
    ''' the body. Errors are not caught here. Finally closes both streams, the exception passes to
    ''' the caller, and the copy after End Try is skipped, so the INI file keeps its old contents.
    ''' </summary>
    Public Sub Write_INI_MDPref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        ' The writer is created before Try, so TmpFile is always set in Finally. The reader may
        ' still be Nothing there if its constructor threw, hence the check.
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        ' The header text from DatabaseObj(1) is both what is searched for and what is written
        ' when the section is missing.
        TmpStr = DatabaseObj(1).GetDBSectionHeader(9, False)
        ' ToUpperAFT is applied only to the line read. The = test is text-mode because of Option
        ' Compare Text at the top.
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        ' As in the recent-fluid routine, a header that is the last line makes EndOfStream and a
        ' match both true. Checking TEMPS avoids writing a second header in that case.
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' SaveMDPref writes straight into the temp file, so its lines sit between the header and
        ' the blank separator.
        SaveMDPref(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        ' The old body is discarded up to the next line starting with "[", as in the recent-fluid
        ' routine.
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            ' Closing here runs whether or not the Try body threw, so neither file stays open
            ' after a failure.
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        ' This point is reached only when the Try block finished without an exception.
        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub
    ''' <summary>
    ''' Same rewrite for header index 4, with the body written by SaveOutputPref. Errors propagate
    ''' to the caller after Finally closes the streams.
    ''' </summary>
    Public Sub Write_INI_OutputPref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String


        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(4, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' The output preferences body goes in at the position left by the header search, followed
        ' by one blank line.
        SaveOutputPref(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    ''' <summary>
    ''' Stores one search path in Control.aft under the SEARCH PATHS section, taking key and value
    ''' from PathObj(UpdateParameter). It returns False after showing a message if the profile write
    ''' reports failure, and True otherwise. Control.aft is looked for in three places in order:
    ''' BuildFilePath location 8, a fixed folder named from AFTAppNameVer, then BuildFilePath
    ''' location 1.
    ''' </summary>
    Friend Function UpdateControlAFT(ByRef UpdateParameter As Integer) As Boolean

        Dim MsgText As String
        ' The file number is taken up front but is used only when Control.aft has to be created.
        Dim FileNumber As Integer = FreeFile()

        ' Each later check runs only if the previous candidate does not exist, so the first
        ' existing file in the search order wins.
        Dim ControlAFTFilePath As String = BuildFilePath("Control.aft", 8)
        If Not FileExists(ControlAFTFilePath) Then
            ControlAFTFilePath = "C:\AFT Products\" & AFTAppNameVer & "\Control.aft"
        End If
        If Not FileExists(ControlAFTFilePath) Then ControlAFTFilePath = BuildFilePath("Control.aft", 1)
        If Not FileExists(ControlAFTFilePath) Then
            ControlAFTFilePath = BuildFilePath("Control.aft", 1)
            ' When no candidate exists, opening in Output mode and closing at once leaves an empty
            ' Control.aft at location 1, giving the profile write an existing target.
            FileOpen(FileNumber, ControlAFTFilePath, OpenMode.Output)
            FileClose(FileNumber)
        End If

        With PathObj(UpdateParameter)

            ' WritePrivateProfileString adds or replaces the key within the named section and
            ' returns zero on failure. The key is FileKeyWord and the value FullPathString of the
            ' selected PathObj entry.
            Dim RetVal As Integer = WritePrivateProfileString("SEARCH PATHS", .FileKeyWord, .FullPathString, ControlAFTFilePath)

            ' A zero return shows the message and yields False, so callers see True only after a
            ' successful write.
            If RetVal = 0 Then
                MsgText = "Updating CONTROL.AFT failed - this is typically caused by a write protected file."
                ShowMessage(MsgText)
                Return False
            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Rewrites the section for header index 7, with the body written by SaveParamPref. Errors
    ''' propagate after the Finally block closes both streams.
    ''' </summary>
    Public Sub Write_INI_ParamPref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(7, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' The False argument is passed through to SaveParamPref unchanged.
        SaveParamPref(TmpFile, False) ' Save parameter preferences
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub
    ''' <summary>
    ''' Rewrites the section for header index 24, with the body written by
    ''' GraphParameters.SaveUserDefaults. Errors propagate as in the other Finally-based routines.
    ''' </summary>
    Public Sub Write_INI_GraphParamPref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(24, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' The graph parameter defaults are written directly into the temp stream at the section
        ' position.
        GraphParameters.SaveUserDefaults(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub
    ''' <summary>
    ''' Rewrites the section for header index 22, with the body written by
    ''' SaveFittingAndLossesFavorites. Errors propagate as in the other Finally-based routines.
    ''' </summary>
    Public Sub Write_INI_FittingAndLossesFavorites()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(22, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' The favorites lines replace the old body, which the next loop skips.
        SaveFittingAndLossesFavorites(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub

    ''' <summary>
    ''' Rewrites the literal [Local Iteration Preferences] section with two integer keys. Unlike the
    ''' other routines, the temp path comes from BuildFilePath("arotemp.fil", 3) instead of
    ''' GetTempFileName, and BackupFile is not called after the copy.
    ''' </summary>
    Public Sub Write_INI_LocalIterationPreferences()

        ' Both Integers start at 0, and the values written are whatever GetLocalIterationVars
        ' leaves in them.
        Dim LocalIterationMode, AutoDetectLocal As Integer
        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String

        ' Because GetTempFileName is not used, no debug line is logged for this temp path.
        TmpFileName = BuildFilePath("arotemp.fil", 3)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        Do Until TEMPS = "[Local Iteration Preferences]" Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso TEMPS <> "[Local Iteration Preferences]" Then
            TmpFile.WriteLine()
            TmpFile.WriteLine("[Local Iteration Preferences]")
        End If

        ' The values are fetched after the header is in place, just before the two key lines that
        ' hold them.
        GetLocalIterationVars(LocalIterationMode, AutoDetectLocal)

        TmpFile.WriteLine("LocalIterationMode=" & ToSTR(LocalIterationMode))
        TmpFile.WriteLine("AutoDetectLocal=" & ToSTR(AutoDetectLocal))
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If
        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        ' The copy and delete run only if the Try block completed. No backup follows in this
        ' routine.
        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
    End Sub

    ''' <summary>
    ''' Rewrites the section for header index 8, with the body written by SaveUnitPref. Errors
    ''' propagate after the Finally block closes both streams.
    ''' </summary>
    Public Sub Write_INI_UnitPref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(8, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        SaveUnitPref(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub

    ''' <summary>
    ''' Rewrites the section for header index 10, with the body written by SaveVisualPref. Unlike
    ''' its siblings, it applies ToUpperAFT to both sides of the header test. A missing header is
    ''' written with no blank line before it, so it lands directly after the file's last copied
    ''' line.
    ''' </summary>
    Public Sub Write_INI_VisualPreferences()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(10, False)
        ' Upper-casing both sides means the match no longer depends on the case of the text
        ' returned for the header.
        Do Until ToUpperAFT(TEMPS) = ToUpperAFT(TmpStr) Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        ' When the file ends without a match, the header is written as returned, not upper-cased.
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> ToUpperAFT(TmpStr) Then TmpFile.WriteLine(TmpStr)
        SaveVisualPref(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub

    ''' <summary>
    ''' Rewrites the section for header index 5, with the body produced by two save calls. Errors
    ''' propagate after the Finally block closes both streams.
    ''' </summary>
    Public Sub Write_INI_WorkspacePref()

        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String
        Dim TmpStr As String

        TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)
        Try

        'Re-Write the ini file - this technique copies the original file up to the proper
        'section, rewrites this section with current values, and then copies the rest of the file.

        INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        TEMPS = ""
        TmpStr = DatabaseObj(1).GetDBSectionHeader(5, False)
        Do Until ToUpperAFT(TEMPS) = TmpStr Or (INIFile.EndOfStream)
            TEMPS = INIFile.ReadLine().Trim()
            TmpFile.WriteLine(TEMPS)
        Loop
        If INIFile.EndOfStream AndAlso ToUpperAFT(TEMPS) <> TmpStr Then
            TmpFile.WriteLine()
            TmpFile.WriteLine(TmpStr)
        End If

        ' Both calls write into the same section body, so the lines from SaveWorkspaceSymbPref
        ' follow those of SaveWorkspacePref with no header between them.
        SaveWorkspacePref(TmpFile)
        ' Swapping these two calls would change the order of keys within the section.
        SaveWorkspaceSymbPref(TmpFile)
        TmpFile.WriteLine()

        TEMPS = ""
        Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
            TEMPS = INIFile.ReadLine()
        Loop
        If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
            TmpFile.WriteLine(TEMPS)
            TEMPS = ""
            Do Until INIFile.EndOfStream
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
        End If

        'End of special rewrite code

        Finally
            TmpFile.Close()
            If INIFile IsNot Nothing Then INIFile.Close()
        End Try

        FileCopy(TmpFileName, INI_FileName)
        Kill(TmpFileName)
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
    End Sub


    ''' <summary>
    ''' Rewrites the literal [Tab Style Preferences] section, with the body written by
    ''' FORMMenus.WriteMDIStyle. As in the recent-fluid routine, errors are caught and shown to the
    ''' user. This handler writes no debug lines and does not clear Err.
    ''' </summary>
    Friend Sub Write_INI_VisualStyle()

        Dim ErMsg As String
        Dim TmpFileName As String
        Dim TmpFile As StreamWriter
        Dim INIFile As StreamReader
        Dim TEMPS As String

        Try

            TmpFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
            TmpFile = New StreamWriter(TmpFileName, False, System.Text.Encoding.Default)

            'Re-Write the ini file - this technique copies the original file up to the proper
            'section, rewrites this section with current values, and then copies the rest of the file.

            INIFile = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            TEMPS = ""
            Do Until TEMPS = "[Tab Style Preferences]" Or (INIFile.EndOfStream)
                TEMPS = INIFile.ReadLine().Trim()
                TmpFile.WriteLine(TEMPS)
            Loop
            If INIFile.EndOfStream AndAlso TEMPS <> "[Tab Style Preferences]" Then
                TmpFile.WriteLine()
                TmpFile.WriteLine("[Tab Style Preferences]")
            End If

            ' WriteMDIStyle writes into the temp stream right after the header.
            FORMMenus.WriteMDIStyle(TmpFile)
            TmpFile.WriteLine()

            TEMPS = ""
            Do Until (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Or INIFile.EndOfStream
                TEMPS = INIFile.ReadLine()
            Loop
            If (Not String.IsNullOrEmpty(TEMPS)) AndAlso TEMPS.Substring(0, 1) = "[" Then
                TmpFile.WriteLine(TEMPS)
                TEMPS = ""
                Do Until INIFile.EndOfStream
                    TEMPS = INIFile.ReadLine().Trim()
                    TmpFile.WriteLine(TEMPS)
                Loop
            End If

            'End of special rewrite code

            TmpFile.Close()
            INIFile.Close()

            FileCopy(TmpFileName, INI_FileName)
            Kill(TmpFileName)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)


        Catch ex As Exception
            Dim NewINIFile As StreamWriter
            ' An empty INI file is created only when the reader never opened and no INI file exists.
            If INIFile IsNot Nothing Then
                INIFile.Close()
            ElseIf Not FileExists(INI_FileName) Then
                NewINIFile = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                NewINIFile.Close()
            End If
            ' The message text names the general preferences and is built from the Err object
            ' filled by the caught exception.
            ErMsg = "Error updating initialization file general preferences. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(ErMsg)
            ' The temp writer is closed before the delete so the file is not held open.
            If TmpFile IsNot Nothing Then TmpFile.Close()
            If FileExists(TmpFileName) Then Kill(TmpFileName)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the temp path for a rewrite by passing the name arotemp.fil, location 99 and the
    ''' path type to BuildFilePath. With file-redirect debugging on, it also logs the path.
    ''' </summary>
    Friend Function GetTempFileName(ByRef PathObjType As FilePathObj.pathtypeEnum) As String

        ' Assigning to the function name sets the return value, and the debug line below reads
        ' that same value back.
        GetTempFileName = BuildFilePath("arotemp.fil", 99, CInt(PathObjType))
        If GeneralDebugFlag = gendebugEnum.gendebugFileRedirect Then
            WriteDebugLineToFile("Temp File: " & GetTempFileName)
        End If
    End Function
End Module
