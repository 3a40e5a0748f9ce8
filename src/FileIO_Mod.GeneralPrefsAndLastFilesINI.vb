' Loads the program's INI options file (INI_FileName) into the global GeneralPref and
' GuideSettings structures and into the LastFile recent-files list. Each section reader works the
' same way. It loads defaults, opens the file for shared input, finds its heading with
' LoadHeadingData, then reads one key at a time with GetInputLine, overwriting a field only when
' its key is found. If the error path is reached with the file at its end, the matching Write_INI
' routine writes the defaults back; an error partway through shows a message and keeps defaults.
' The recent-files reader fills LastFile(1..4), closes up the gaps left by files that no longer
' exist, and then refreshes the menus.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Arrow.GlobalDirectives
Imports Arrow.Scenarios
Imports DevExpress.Utils.Frames
Imports System.IO
Imports System.Windows.Forms

Partial Module FileIO_Mod

    ''' <summary>
    ''' LoadSpecifiedItems picks how defaults are loaded: LoadAllItems loads them with False, 1
    ''' loads them with True, and any other value loads none, so existing GeneralPref values stay
    ''' unless the file overrides them. Only a full load starts or stops the autosave timer.
    ''' </summary>
    Public Sub Read_INI_GeneralPref(Optional ByRef LoadSpecifiedItems As Integer = LoadAllItems)
        '------------------------------------------------------------------------------------
        'Read_INI_GeneralPref 'General Preferences Tab in Program Options form
        '--------------------------------------------------------------------------------------
        Dim ErrorString As String
        Dim ItemFound, SectionValue As Integer
        Dim ItemRequired As Integer
        Dim InputValue As String
        Dim FileNum As Integer
        Dim NumFolder As Integer
        Dim NumDefault As Integer
        Dim TempGraphMaxTotalPoints As Integer
        'NOTE Following parameters in the [General Preferences] area are either never seen
        '    in the ScenarioOptions.txt file (just for short period IN 4.1.3 only) or are read/write in
        '     ProgOptionsFileIO_Mod) so are NOT read in this routine
        '                "PromptNumBackups" 
        '                "AutoStartScenario",
        '                "AutoStartVisForm",
        '                "AutoMinimizeReport",
        '                "RegressionRecovery",
        '                "RestartMinutes", 
        Select Case LoadSpecifiedItems
            ' Defaults are loaded first so that any key missing from the file still leaves a
            ' usable value in GeneralPref.
            Case LoadAllItems
                LoadGeneralPrefDefaults(False)
            Case 1
                LoadGeneralPrefDefaults(True)
        End Select
        Select Case LoadSpecifiedItems
            Case LoadAllItems
                LoadGeneralPrefDefaults(False)
            Case 1
                LoadGeneralPrefDefaults(True)
        End Select
        ' ErrorString carries context into the ReadError message; it is also passed to every
        ' GetInputLine call.
        ErrorString = "Opening " & INI_FileName
        ' FreeFile returns an unused legacy file number, and shared input mode lets other code
        ' open the same file while it is being read.
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' SectionValue comes back zero when the [General Preferences] heading is not found; the
        ' GetInputLine calls that follow read keys from that section.
        ModelFileRead_Mod.LoadHeadingData(FileNum, "[General Preferences]", SectionValue, False, False)
        If SectionValue = 0 Then
            ErrorString = "Can't find [General Preferences] heading"
            GoTo ReadError
        End If
        ' With ItemRequired at zero, every "ItemFound = 0 And ItemRequired" test is False: the
        ' Boolean becomes 0 or -1 and is bitwise-Anded with 0. So every key is optional, and a
        ' missing key just keeps its default.
        ItemRequired = 0

        With GeneralPref
            ' Each key follows the same three steps: look it up, apply the (here inactive)
            ' required check, and convert and assign only when ItemFound is positive.
            ModelFileRead_Mod.GetInputLine("FileEncoding", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .FilesInUnicode = CBoolean(InputValue)

            ModelFileRead_Mod.GetInputLine("AutoSave", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .AutoSave = CInteger(InputValue, False)

            ModelFileRead_Mod.GetInputLine("AutoSaveTime", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .AutoSaveMinutes = CInteger(InputValue, False)

            ModelFileRead_Mod.GetInputLine("NumberOfBackups", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .NumBackups = CInteger(InputValue, False)
            ModelFileRead_Mod.GetInputLine("BackupRecoveryFolder", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .BackupLocation = InputValue.Trim
            ' A non-empty backup path that is not an existing directory is replaced by the literal
            ' "None"; an empty path is left as it is.
            If Not EmptyString(.BackupLocation) Then 'check for valide directory path in BackupFolder
                If Not System.IO.Directory.Exists(.BackupLocation) Then .BackupLocation = "None"
            End If
            ModelFileRead_Mod.GetInputLine("RecoveryFileEnabled", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .RecoveryFileEnabled = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("RecoveryFileMinutes", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .RecoveryFileMinutes = CInteger(InputValue, False)
            ' AutoSave is an Integer tested as a Boolean, so any nonzero value sets the autosave
            ' interval and starts the timer. A partial load (1) leaves the timer exactly as it
            ' was.
            If LoadSpecifiedItems = LoadAllItems Then
                If .AutoSave Then ' from config file
                    AutoSaveObj.NumMinuesToAutoSave = .AutoSaveMinutes
                    AutoSaveObj.StartAutoSave()
                Else
                    AutoSaveObj.StopAutoSave()
                End If
            End If
            ModelFileRead_Mod.GetInputLine("DefaultFolder", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .DefaultFolder = InputValue.Trim
            ' When the default folder exists it becomes the process's current directory, so
            ' relative paths opened afterwards resolve against it.
            If Not EmptyString(.DefaultFolder) Then
                NumFolder = 0
                If System.IO.Directory.Exists(.DefaultFolder) Then
                    System.Environment.CurrentDirectory = .DefaultFolder
                End If
            End If

            ModelFileRead_Mod.GetInputLine("NumDefaultFolders", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .NumDefaultFolders = CInteger(InputValue, False)
            ' The list is sized 0..N, with index 0 unused and keys
            ' DefaultFolders1..DefaultFoldersN filling 1..N. A count of zero or less sets the
            ' array to Nothing and the loop does not run. A missing numbered key leaves its slot
            ' Nothing.
            If .NumDefaultFolders > 0 Then
                ReDim .DefaultFolders(.NumDefaultFolders)
            Else
                .DefaultFolders = Nothing
            End If
            For NumDefault = 1 To .NumDefaultFolders
                ModelFileRead_Mod.GetInputLine("DefaultFolders" & ToSTR(NumDefault), ItemFound, InputValue, ErrorString)
                If ItemFound = 0 And ItemRequired Then GoTo ReadError
                If ItemFound > 0 Then .DefaultFolders(NumDefault) = InputValue
            Next NumDefault

            ModelFileRead_Mod.GetInputLine("SaveLastScenario", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .SaveLastScenario = CInteger(InputValue, False)
            ' At ComplexityLevel 100 or higher, SaveLastScenario is forced to 0 whatever the file
            ' says; below 100 the value read is kept.
            If ComplexityLevel < 100 Then
            Else
                GeneralPref.SaveLastScenario = 0
            End If

            ModelFileRead_Mod.GetInputLine("PromptForScenario", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .PromptWhenOpening = CInteger(InputValue, False)
            ' The same ComplexityLevel rule applies here: at 100 or higher PromptWhenOpening is
            ' forced to 0.
            If ComplexityLevel < 100 Then
            Else
                GeneralPref.PromptWhenOpening = 0
            End If

            ModelFileRead_Mod.GetInputLine("NumDatabases", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .NumDatabaseLocations = CInteger(InputValue, False)
            ' Database locations use the same 1-based layout as the default folders, read from
            ' keys Database1..DatabaseN.
            If .NumDatabaseLocations > 0 Then
                ReDim .DatabaseLocations(.NumDatabaseLocations)
            Else
                .DatabaseLocations = Nothing
            End If
            For NumDefault = 1 To .NumDatabaseLocations
                ModelFileRead_Mod.GetInputLine("Database" & ToSTR(NumDefault), ItemFound, InputValue, ErrorString)
                If ItemFound = 0 And ItemRequired Then GoTo ReadError
                If ItemFound > 0 Then .DatabaseLocations(NumDefault) = InputValue
            Next NumDefault

            ModelFileRead_Mod.GetInputLine("NumConfigFileLocations", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .NumConfigFileLocations = CInteger(InputValue, False)
            ' Config file locations use the same 1-based layout, read from keys
            ' ConfigFileLocations1..ConfigFileLocationsN.
            If .NumConfigFileLocations > 0 Then
                ReDim .ConfigFileLocations(.NumConfigFileLocations)
            Else
                .ConfigFileLocations = Nothing
            End If
            For NumDefault = 1 To .NumConfigFileLocations
                ModelFileRead_Mod.GetInputLine("ConfigFileLocations" & ToSTR(NumDefault), ItemFound, InputValue, ErrorString)
                If ItemFound = 0 And ItemRequired Then GoTo ReadError
                If ItemFound > 0 Then .ConfigFileLocations(NumDefault) = InputValue
            Next NumDefault
            '------------------------------------------------
            ModelFileRead_Mod.GetInputLine("ShowNewVersionWelcomeAtStartup", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ShowNewVersionWelcomeAtStartup = CInteger(InputValue, False)

            ModelFileRead_Mod.GetInputLine("ShowVisualReportWindow", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ShowVisualReportWindow = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("MaxDataPointsInTables", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .MaxDataPointsInTables = CInteger(InputValue, False)
            ' A count of zero or less, whether read from the file or left by the defaults, is
            ' replaced by 50.
            If .MaxDataPointsInTables <= 0 Then .MaxDataPointsInTables = 50
            ModelFileRead_Mod.GetInputLine("ConfirmClear", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ConfirmClearOutput = CInteger(InputValue, False)

            ModelFileRead_Mod.GetInputLine("Highlight", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .HighlightRequired = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("HighlightColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            ' The color is stored as an integer OLE color value and turned into a Color by
            ' ColorTranslator.FromOle.
            If ItemFound > 0 Then .HighlightColor = ColorTranslator.FromOle(CInteger(InputValue, False))

            ModelFileRead_Mod.GetInputLine("Exrapolate", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ExtrapolateData = CInteger(InputValue, False)
            ModelFileRead_Mod.GetInputLine("NumFlashes", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .NumFlashes = CInteger(InputValue, False)
            ModelFileRead_Mod.GetInputLine("EnterToCloseForm", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .EnterToCloseForm = CBoolean(InputValue)

            ModelFileRead_Mod.GetInputLine("ShowStartupWindow", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ShowStartUpWindow = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("ActivateModulesStartup", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ShowActivateModulesStartup = CBoolean(InputValue)


            ModelFileRead_Mod.GetInputLine("ShowOrthoTips", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ShowOrthoTips = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("ShowASFluidAccuracy", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            ' The value is stored as an integer, and any nonzero value makes the flag True.
            If ItemFound > 0 Then .ShowASFluidAccuracy = CInteger(InputValue, False) <> 0


            ModelFileRead_Mod.GetInputLine("GraphAnimationFilePreference", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .GraphAnimationFilePreference = InputValue
            ModelFileRead_Mod.GetInputLine("LockAfterRun", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .LockAfterRun = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("ScenarioCompareShowAllObjs", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ScenCompareShowAllObjs = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("ScenarioCompareShowAllParams", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ScenCompareShowAllParams = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("ScenarioCompareColorDifferences", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .ScenCompareColorDifferences = CBoolean(InputValue)

        End With
        ' GraphMaxTotalPoints is a module-level global outside GeneralPref, read from the same
        ' section. If the key is missing, its previous value is kept.
        ModelFileRead_Mod.GetInputLine("GraphMaxTotalPoints", ItemFound, InputValue, ErrorString)
        If ItemFound = 0 And ItemRequired Then GoTo ReadError
        If ItemFound > 0 Then
            ' Convert.ToInt32 throws on non-numeric text; that exception leaves the routine and
            ' does not reach ReadError.
            TempGraphMaxTotalPoints = Convert.ToInt32(InputValue)
            ' The value is clamped: below 10000 it becomes 500000 rather than 10000, and above
            ' 1000000 it becomes 1000000. For example, 5000 gives 500000, 2000000 gives 1000000,
            ' and 250000 is kept as it is.
            If TempGraphMaxTotalPoints < 10000 Then
                GraphMaxTotalPoints = 500000
            ElseIf TempGraphMaxTotalPoints > 1000000 Then
                GraphMaxTotalPoints = 1000000
            Else
                GraphMaxTotalPoints = TempGraphMaxTotalPoints
            End If
        End If

        '--------------------------------------------------------------------
        FileClose(FileNum)
        Exit Sub
' EOF tells the two failures apart. If the file is not at its end, the failure happened partway
' through the section. If it is at its end, the section heading was never found.
ReadError:
        If Not EOF(FileNum) Then
            ' After a mid-file failure the full defaults are reloaded with False whatever
            ' LoadSpecifiedItems asked for, so values read before the failure are discarded.
            LoadGeneralPrefDefaults(False)
            InputValue = "Error reading " & INI_FileName & " General Preferences. "
            InputValue = InputValue & AppName & " default preferences were used."
            If Not String.IsNullOrEmpty(ErrorString) Then
                InputValue = InputValue & vbCrLf & ErrorString
            End If
            ShowMessage(InputValue, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            FileClose(FileNum)
        Else 'use file without this category
            ' With the section absent, defaults are loaded according to the requested mode. The
            ' file is closed before Write_INI_GeneralPref runs because it is still open for input,
            ' and that write adds the section so the next read can find it.
            Select Case LoadSpecifiedItems
                Case LoadAllItems
                    LoadGeneralPrefDefaults(False)
                Case 1
                    LoadGeneralPrefDefaults(True)
            End Select
            FileClose(FileNum)
            Call Write_INI_GeneralPref()
        End If
    End Sub
    '----------------------------------------------------------------------------------


    Public Sub Read_INI_GuideSettings(Optional ByRef LoadSpecifiedItems As Integer = LoadAllItems)
        ' Reads the [Guide Settings] section into GuideSettings using the same lookup, ReadError
        ' and rewrite pattern as the General Preferences reader.
        Dim ErrorString As String
        Dim ItemFound, SectionValue As Integer
        Dim ItemRequired As Integer
        Dim InputValue As String
        Dim FileNum As Integer

        ' The first Case leaves the defaults unloaded for any partial mode; only LoadAllItems
        ' loads them, with False.
        Select Case LoadSpecifiedItems
            Case Is <> LoadAllItems
            Case Else
                LoadGuideSettingsDefaults(False)
        End Select
        ErrorString = "Opening " & INI_FileName
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ModelFileRead_Mod.LoadHeadingData(FileNum, "[Guide Settings]", SectionValue, False, False)
        If SectionValue = 0 Then
            ErrorString = "Can't find [Guide Settings] heading"
            GoTo ReadError
        End If
        ' As in the General Preferences reader, ItemRequired at zero makes every key optional.
        ItemRequired = 0
        With GuideSettings
            ModelFileRead_Mod.GetInputLine("AutoShowGraphGuide", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .AutoShowGraphGuide = CBoolean(InputValue)
            ModelFileRead_Mod.GetInputLine("DirectionBubbleBackColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            ' Each guide color is stored as an integer OLE color and converted with
            ' ColorTranslator.FromOle.
            If ItemFound > 0 Then .DirectionBubbleBackColor = ColorTranslator.FromOle(CInteger(InputValue, False))
            ModelFileRead_Mod.GetInputLine("DirectionBubbleTextColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .DirectionBubbleTextColor = ColorTranslator.FromOle(CInteger(InputValue, False))
            ModelFileRead_Mod.GetInputLine("DirectionBubbleArrowColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .DirectionBubbleArrowColor = ColorTranslator.FromOle(CInteger(InputValue, False))
            ModelFileRead_Mod.GetInputLine("GuideFirstLevelTileBackColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .GuideFirstLevelTileBackColor = ColorTranslator.FromOle(CInteger(InputValue, False))
            ModelFileRead_Mod.GetInputLine("GuideSecondLevelTileBackColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .GuideSecondLevelTileBackColor = ColorTranslator.FromOle(CInteger(InputValue, False))
            ModelFileRead_Mod.GetInputLine("GuideThridLevelTileBackColor", ItemFound, InputValue, ErrorString)
            If ItemFound = 0 And ItemRequired Then GoTo ReadError
            If ItemFound > 0 Then .GuideThridLevelTileBackColor = ColorTranslator.FromOle(CInteger(InputValue, False))
        End With
        '--------------------------------------------------------------------
        FileClose(FileNum)
        Exit Sub
ReadError:
        ' A mid-file failure reloads the defaults and shows an error. If the file is at its end,
        ' the defaults are loaded and Write_INI_GuideSettings writes the section back once the
        ' file is closed.
        If Not EOF(FileNum) Then
            LoadGuideSettingsDefaults(False)
            InputValue = "Error reading " & INI_FileName & " Guide Settings. "
            InputValue = InputValue & AppName & " default preferences were used."
            If Not String.IsNullOrEmpty(ErrorString) Then
                InputValue = InputValue & vbCrLf & ErrorString
            End If
            ShowMessage(InputValue, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            FileClose(FileNum)
        Else 'use file without this category
            ' Unlike the General Preferences reader, this path always loads the full defaults,
            ' whatever mode was requested.
            LoadGuideSettingsDefaults(False)
            FileClose(FileNum)
            Call Write_INI_GuideSettings()
        End If
    End Sub
    '----------------------------------------------------------------------------------
    Friend Sub Read_INI_ForceSets()
    End Sub
    '----------------------------------------------------------------------
    Public Sub RemoveMissingLastFiles()
        ' Keeps only LastFile entries whose files exist, packed into the lowest slots in their
        ' original order. For example, a, missing b, c and an empty entry become a, c, "", "". An
        ' empty entry fails File.Exists and is dropped.
        Dim FileList As New List(Of String)
        Dim index As Integer
        For index = 1 To 4
            If IO.File.Exists(LastFile(index)) Then FileList.Add(LastFile(index))
            ' Every slot is cleared before the kept names are written back, so slots beyond the
            ' kept count end up empty.
            LastFile(index) = ""
        Next
        For index = 0 To FileList.Count - 1
            LastFile(index + 1) = FileList.Item(index)
        Next index
    End Sub
    '----------------------------------------------------------------------
    Public Sub Read_INI_LastFiles()
        Dim FileNum As Integer
        Dim NextLine As String

        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        NextLine = ""
        ' Lines are skipped until one equals "[Last Files]". Option Compare Text makes this match
        ' ignore case, but surrounding spaces still prevent a match. If the heading is absent the
        ' loop ends at EOF and LastFile is not changed by this read.
        Do Until NextLine = "[Last Files]" Or EOF(FileNum)
            NextLine = LineInput(FileNum)
        Loop

        If Not EOF(FileNum) Then
            NextLine = LineInput(FileNum)
            NextLine = NextLine.Trim
            ' Each entry line begins with its slot digit, and Substring(2) drops the digit plus
            ' one separator character. For example, "1=C:\a.mdl" gives "C:\a.mdl".
            If NextLine.StartsWith("1") Then
                NextLine = NextLine.Substring(2)
                LastFile(1) = NextLine
                ' At EOF the next line becomes "", so later digit checks fail and the remaining
                ' slots keep their earlier values.
                NextLine = If(EOF(FileNum), "", LineInput(FileNum))
                NextLine = NextLine.Trim
            End If

            ' The slots are checked in the order 1 to 4, and a line is consumed only when it
            ' matches. A missing number lets the next one still be read, but a line out of order
            ' is not matched by any later check.
            If NextLine.StartsWith("2") Then
                NextLine = NextLine.Substring(2)
                LastFile(2) = NextLine
                NextLine = If(EOF(FileNum), "", LineInput(FileNum))
                NextLine = NextLine.Trim
            End If

            If NextLine.StartsWith("3") Then
                NextLine = NextLine.Substring(2)
                LastFile(3) = NextLine
                NextLine = If(EOF(FileNum), "", LineInput(FileNum))
                NextLine = NextLine.Trim
            End If

            If NextLine.StartsWith("4") Then
                NextLine = NextLine.Substring(2)
                LastFile(4) = NextLine
                NextLine = If(EOF(FileNum), "", LineInput(FileNum))
                NextLine = NextLine.Trim
            End If
        End If

        ' The file is closed first. Then entries whose files no longer exist are removed, so the
        ' menus built by Update_LastFileOnMenus list only existing files.
        FileClose(FileNum)
        ' check remove last files
        RemoveMissingLastFiles()
        Update_LastFileOnMenus()
    End Sub

End Module
