' Reads user option values from the INI_FileName text file into the shared preference objects
' (GeneralPref, SizingPrefs) and holds the routines that reset those objects and related
' workspace, unit and grid settings to their install defaults. Each loader opens the file on a
' FreeFile handle, asks LoadHeadingData to locate its section, then pulls named keys one after
' another through GetInputLine, writing a field only when a value comes back. When the section
' heading is absent, the loader jumps to ErrorExit, applies the matching LoadDefaultPrefs routine,
' reports the problem with ShowMessage and closes the file. Some values take effect as soon as
' they are read: the default folder can change the process working directory, and the autosave
' flag starts or stops AutoSaveObj. The default routines write fixed values and push some of them
' on to Workspace_Mod, FORMMenus and the workspace toolbox.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Xml.XPath
Imports System.Collections.Generic
Imports System.Management
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraBars

Partial Friend Class UserOptions_Form
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   This partial file holds the code for loading and setting the default values of the user options
    '   Stored in the .ini file
    '------------------------------------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   LoadUserOptions_File_Locations
    '   Loads the default folders and file locations
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    Friend Sub LoadUserOptions_File_Locations()
        Dim InComma As Integer
        Dim Success As Boolean
        Dim ErrString As String
        Dim MsgString As String
        Dim FileNum As Integer
        Dim VariableString As String
        Dim HeadingString As String
        Dim LineString As String
        Dim i, NumLines As Integer

        ErrString = "Opening " + INI_FileName
        ' FreeFile returns an unused file number, and FileOpen opens the file read-only on it.
        ' Both the normal exit and ErrorExit call FileClose on this number. There is no On Error
        ' handler in this routine, so if FileOpen throws (for example, because the file is
        ' missing), the exception goes to the caller and ErrorExit does not run.
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input)

        'Find the [General Preferences] heading
        HeadingString = "[General Preferences]"
        ' LoadHeadingData positions the handle at the named section and reports NumLines. The code
        ' treats a zero NumLines as a missing heading and sends control to ErrorExit instead of
        ' reading any keys.
        LoadHeadingData(FileNum, HeadingString, NumLines)
        If NumLines <> 0 Then
            Success = False
            With GeneralPref
                ' Get the default folder preference
                VariableString = "DefaultFolder"
                ' GetInputLine looks up the named key and returns InComma and LineString. A field
                ' is assigned only when InComma is positive, so a key that is not found leaves the
                ' field at whatever value it already held, either from an earlier load or from the
                ' defaults.
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .DefaultFolder = LineString.Trim
                End If

                ' The trimmed folder becomes the process working directory only when it is
                ' non-empty and the directory exists on disk. A stale path is ignored but still
                ' kept in DefaultFolder. Changing Environment.CurrentDirectory affects how
                ' relative paths resolve for later file operations anywhere in the process.
                If Not EmptyString(.DefaultFolder) Then
                    If System.IO.Directory.Exists(.DefaultFolder) Then
                        Environment.CurrentDirectory = .DefaultFolder
                    End If
                End If

                'Number of defined default folders
                VariableString = "NumDefaultFolders"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' The count is read before the array is sized, because the following ReDim and
                    ' loop both use it as their upper bound.
                    .NumDefaultFolders = CInteger(LineString)
                End If

                'Set the array to store the defined default folders
                If .NumDefaultFolders > 0 Then
                    ' ReDim with upper bound N creates N+1 slots (indexes 0 to N), and the loop
                    ' fills only 1 to N, so slot 0 stays Nothing. For example, NumDefaultFolders =
                    ' 3 gives indexes 0 to 3, and the keys DefaultFolders plus ToSTR(1), ToSTR(2)
                    ' and ToSTR(3) fill slots 1 to 3. Because ReDim here has no Preserve, every
                    ' slot starts as Nothing, so a missing key leaves its slot Nothing.
                    ReDim .DefaultFolders(.NumDefaultFolders)
                Else
                    ' For a zero or negative count, the array is set to Nothing and the For 1 To
                    ' count loop body never runs, so nothing indexes into the empty array.
                    .DefaultFolders = Nothing
                End If

                For i = 1 To .NumDefaultFolders
                    VariableString = "DefaultFolders" + ToSTR(i)
                    GetInputLine(VariableString, InComma, LineString, ErrString)
                    If InComma = 0 And Success Then
                        GoTo ErrorExit
                    ElseIf InComma > 0 Then
                        ' Folder list entries are stored exactly as read. Unlike DefaultFolder,
                        ' they are not trimmed and not checked for existence.
                        .DefaultFolders(i) = LineString
                    End If
                Next i

                'number of pre-defined databases
                VariableString = "NumDatabases"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NumDatabaseLocations = CInteger(LineString)
                End If

                If .NumDatabaseLocations > 0 Then
                    ' Uses the same 1-based layout as the folder list. With NumDatabases = 2,
                    ' slots 1 and 2 are filled from the keys Database plus ToSTR(1) and ToSTR(2).
                    ReDim .DatabaseLocations(.NumDatabaseLocations)
                Else
                    .DatabaseLocations = Nothing
                End If

                For i = 1 To .NumDatabaseLocations
                    VariableString = "Database" + ToSTR(i)
                    GetInputLine(VariableString, InComma, LineString, ErrString)
                    If InComma = 0 And Success Then
                        GoTo ErrorExit
                    ElseIf InComma > 0 Then
                        .DatabaseLocations(i) = LineString
                    End If
                Next i

                'Number of pre-defined config files
                VariableString = "NumConfigFileLocations"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NumConfigFileLocations = CInteger(LineString)
                End If

                If .NumConfigFileLocations > 0 Then
                    ' Uses the same 1-based layout again, filled from the ConfigFileLocations plus
                    ' ToSTR(i) keys. Slot 0 is left unused.
                    ReDim .ConfigFileLocations(.NumConfigFileLocations)
                Else
                    .ConfigFileLocations = Nothing
                End If

                For i = 1 To .NumConfigFileLocations
                    VariableString = "ConfigFileLocations" + ToSTR(i)
                    GetInputLine(VariableString, InComma, LineString, ErrString)
                    If InComma = 0 And Success Then
                        GoTo ErrorExit
                    ElseIf InComma > 0 Then
                        .ConfigFileLocations(i) = LineString
                    End If
                Next i
            End With
        Else
            ' The heading message replaces the earlier "Opening" text, so the error dialog names
            ' the missing section.
            ErrString = "Can't find [General Preferences] heading"
            GoTo ErrorExit
        End If
        ' The normal path closes the handle and leaves before ErrorExit, so defaults are applied
        ' only on the error path.
        FileClose(FileNum)
        Exit Sub
        'Cant find heading
ErrorExit:
        ' Defaults for the whole location group overwrite any values already read in this call.
        ' The message is then built with ErrString appended on a new line when it is not empty,
        ' and the handle is closed last.
        Call LoadDefaultPrefs_File_Locations()
        MsgString = "Error reading " & INI_FileName & " General Preferences. "
        MsgString = MsgString & AppName & " default preferences were used."
        If Not String.IsNullOrEmpty(ErrString) Then MsgString = MsgString & vbCrLf & ErrString
        Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   LoadUserOptions_File_AutoBackup
    '   Loads the autobackup and related options
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    Friend Sub LoadUserOptions_File_AutoBackup()
        Dim InComma As Integer
        Dim Success As Boolean
        Dim ErrString As String
        Dim MsgString As String
        Dim FileNum As Integer
        Dim VariableString As String
        Dim HeadingString As String
        Dim LineString As String
        Dim NumLines As Integer

        ErrString = "Opening " + INI_FileName
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input)

        'Find the [General Preferences] heading
        HeadingString = "[General Preferences]"
        ' This routine reads the same [General Preferences] section as the location loader,
        ' through its own handle, and picks out only the backup and autosave keys.
        LoadHeadingData(FileNum, HeadingString, NumLines)
        If NumLines <> 0 Then
            Success = False
            With GeneralPref

                'Number of backups
                VariableString = "NumberOfBackups"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NumBackups = CInteger(LineString)
                End If

                'Autosave
                VariableString = "AutoSave"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' AutoSave is held as an integer. The check further down treats any nonzero
                    ' value as on.
                    .AutoSave = CInteger(LineString)
                End If

                'Autosave time
                VariableString = "AutoSaveTime"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .AutoSaveMinutes = CInteger(LineString)
                End If

                'Recovery file option
                VariableString = "RecoveryFileEnabled"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .RecoveryFileEnabled = CBoolean(LineString)
                End If

                'Recovery file time
                VariableString = "RecoveryFileMinutes"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .RecoveryFileMinutes = CInteger(LineString)
                End If

                ' This check runs after AutoSaveTime has been read, so the interval is set on
                ' AutoSaveObj before StartAutoSave. For example, AutoSave = 1 with AutoSaveTime =
                ' 15 sets NumMinuesToAutoSave to 15 and starts the timer, while AutoSave = 0 stops
                ' it. The check also runs when both keys are missing, using whatever values
                ' GeneralPref already held.
                If .AutoSave Then
                    AutoSaveObj.NumMinuesToAutoSave = .AutoSaveMinutes
                    AutoSaveObj.StartAutoSave()
                Else
                    AutoSaveObj.StopAutoSave()
                End If

                'Backup/Recovery Folder
                VariableString = "BackupRecoveryFolder"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .BackupLocation = LineString.Trim
                End If

                ' A named backup folder that no longer exists is replaced by the literal "None".
                ' An empty string is left as it is.
                If Not EmptyString(.BackupLocation) Then
                    If Not System.IO.Directory.Exists(.BackupLocation) Then
                        .BackupLocation = "None"
                    End If
                End If

                'Encoding
                VariableString = "FileEncoding"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' The FileEncoding key is read as a boolean and stored in FilesInUnicode.
                    .FilesInUnicode = CBoolean(LineString)
                End If

            End With
        Else
            ErrString = "Can't find [General Preferences] heading"
            GoTo ErrorExit
        End If
        FileClose(FileNum)
        Exit Sub
        'Cant find heading
ErrorExit:
        Call LoadDefaultPrefs_File_AutoBackup()
        MsgString = "Error reading " & INI_FileName & " General Preferences. "
        MsgString = MsgString & AppName & " default preferences were used."
        If Not String.IsNullOrEmpty(ErrString) Then MsgString = MsgString & vbCrLf & ErrString
        Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   LoadUserOptions_Waterhammer
    '   Loads the waterhammer assistant options
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    Friend Sub LoadUserOptions_Waterhammer()
        Dim InComma As Integer
        Dim Success As Boolean
        Dim ErrString As String
        Dim MsgString As String
        Dim FileNum As Integer
        Dim VariableString As String
        Dim HeadingString As String
        Dim LineString As String
        Dim NumLines As Integer

        ErrString = "Opening " + INI_FileName
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input)

        'Find the [General Preferences] heading
        HeadingString = "[General Preferences]"
        LoadHeadingData(FileNum, HeadingString, NumLines)
        If NumLines <> 0 Then
            Success = False
            With GeneralPref
                'Waterhammer assistant
                VariableString = "WaterhammerAssistant"
                ' The WaterhammerAssistant key is stored in WaterhammerAssistantEachRun as an
                ' integer, not as a boolean.
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .WaterhammerAssistantEachRun = CInteger(LineString)
                End If

                'Cavitation Pressure
                VariableString = "CavitationPressureType"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .CavitationPressureType = CInteger(LineString)
                End If

                'Do we extrapolate
                VariableString = "Extrapolate"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .ExtrapolateData = CInteger(LineString)
                End If
            End With
        Else
            ErrString = "Can't find [General Preferences] heading"
            GoTo ErrorExit
        End If
        FileClose(FileNum)
        Exit Sub
        'Cant find heading
ErrorExit:
        ' This falls back to the waterhammer defaults only, so the other preference groups keep
        ' their loaded values.
        Call LoadDefaultPrefs_Waterhammer()
        MsgString = "Error reading " & INI_FileName & " General Preferences. "
        MsgString = MsgString & AppName & " default preferences were used."
        If Not String.IsNullOrEmpty(ErrString) Then MsgString = MsgString & vbCrLf & ErrString
        Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   LoadUserOptions_Inteface_NFPSConfig
    '   Loads the NFPS in the configuration interfaces
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    Friend Sub LoadUserOptions_Inteface_NFPSConfig()
        Dim InComma As Integer
        Dim Success As Boolean
        Dim ErrString As String
        Dim MsgString As String
        Dim FileNum As Integer
        Dim VariableString As String
        Dim HeadingString As String
        Dim LineString As String
        Dim NumLines As Integer

        ErrString = "Opening " & INI_FileName
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input)

        'Find the [General Preferences] heading
        HeadingString = "[General Preferences]"
        LoadHeadingData(FileNum, HeadingString, NumLines)
        If NumLines <> 0 Then
            Success = False
            With GeneralPref
                ' Button Option
                VariableString = "NFPAEnabled"
                ' The NFPAEnabled key is stored in NFPAAccessMode as an integer, so it can hold
                ' more than an on/off value.
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NFPAAccessMode = CInteger(LineString)
                End If
                ' NFPA HW value
                VariableString = "NFPAHWValue"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' The numeric NFPA values are converted with CSingle, while the units key that
                    ' follows is kept as raw, untrimmed text.
                    .NFPAHWValue = CSingle(LineString)
                End If
                ' NFPA Ambient Pressure
                VariableString = "NFPAAmbientPressure"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NFPAAmbientPressure = CSingle(LineString)
                End If
                ' NFPA Ambient Pressure Units
                VariableString = "NFPAAmbientPressureUnits"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .NFPAAmbientPressureUnits = LineString
                End If
            End With
        Else
            ErrString = "Can't find [General Preferences] heading"
            GoTo ErrorExit
        End If
        FileClose(FileNum)
        Exit Sub
        'Cant find heading
ErrorExit:
        ' Only the NFPA group is reset here. The message text uses the same wording as the other
        ' General Preferences loaders.
        Call LoadDefaultPrefs_Inteface_NFPSConfig()
        MsgString = "Error reading " & INI_FileName & " General Preferences. "
        MsgString = MsgString & AppName & " default preferences were used."
        If Not String.IsNullOrEmpty(ErrString) Then MsgString = MsgString & vbCrLf & ErrString
        Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   LoadUserOptions_Sizing_Preferences
    '   Loads the sizing preferences
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    Friend Sub LoadUserOptions_Sizing_Preferences()
        Dim InComma As Integer
        Dim Success As Boolean
        Dim ErrString As String
        Dim MsgString As String
        Dim FileNum As Integer
        Dim VariableString As String
        Dim HeadingString As String
        Dim LineString As String
        Dim NumLines As Integer

        ErrString = "Opening " + INI_FileName
        FileNum = FreeFile()
        FileOpen(FileNum, INI_FileName, OpenMode.Input)

        'Find the [Sizing Preferences] heading
        HeadingString = "[Sizing Preferences]"
        ' This routine reads a different section, [Sizing Preferences], and fills SizingPrefs
        ' instead of GeneralPref.
        LoadHeadingData(FileNum, HeadingString, NumLines)
        If NumLines <> 0 Then
            Success = False
            With SizingPrefs

                'Colors
                VariableString = "ColorSized"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' Colors are stored in the file as OLE color integers, which
                    ' ColorTranslator.FromOle unpacks with red in the low byte. For example, 255
                    ' gives red and 16711680 gives blue.
                    .SizingColors(sizingColorsEnum.scSized) = ColorTranslator.FromOle(CInteger(LineString))
                End If
                VariableString = "ColorCostOnly"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .SizingColors(sizingColorsEnum.scCostOnly) = ColorTranslator.FromOle(CInteger(LineString))
                End If
                VariableString = "ColorNotSized"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .SizingColors(sizingColorsEnum.scNotSized) = ColorTranslator.FromOle(CInteger(LineString))
                End If
                VariableString = "ColorCSG"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .SizingColors(sizingColorsEnum.scinSizingCSG) = ColorTranslator.FromOle(CInteger(LineString))
                End If
                VariableString = "ColorNotInGroup"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' The ColorNotInGroup key fills the scDefault slot, so the key name and the
                    ' enum member differ.
                    .SizingColors(sizingColorsEnum.scDefault) = ColorTranslator.FromOle(CInteger(LineString))
                End If
                VariableString = "ColorOutput"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .SizingColors(sizingColorsEnum.scOutput) = ColorTranslator.FromOle(CInteger(LineString))
                End If

                VariableString = "ShowCandSetContDiscCol"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    .ShowCandSetContDiscCol = CBoolean(LineString)
                End If

                VariableString = "SNPOrientation"
                GetInputLine(VariableString, InComma, LineString, ErrString)
                If InComma = 0 And Success Then
                    GoTo ErrorExit
                ElseIf InComma > 0 Then
                    ' A value of 0 selects bottom and 1 selects top. Any other value matches no
                    ' Case, so SNPOrientation keeps its previous setting.
                    Select Case CInteger(LineString)
                        Case 0
                            .SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientBottom
                        Case 1
                            .SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientTop
                    End Select
                End If
            End With
        Else
            ErrString = "Can't find [Sizing Preferences] heading"
            GoTo ErrorExit
        End If
        FileClose(FileNum)
        Exit Sub
        'Cant find heading
ErrorExit:
        ' The sizing defaults are applied here. The message text still says "General Preferences"
        ' even though the failing section is the sizing one.
        Call LoadDefaultPrefs_Sizing_Preferences()
        MsgString = "Error reading " & INI_FileName & " General Preferences. "
        MsgString = MsgString & AppName & " default preferences were used."
        If Not String.IsNullOrEmpty(ErrString) Then MsgString = MsgString & vbCrLf & ErrString
        Call ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        FileClose(FileNum)
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    '   These routines set the default/install default values 
    '----------------------------------------------------------------------------------------------------------------
    Friend Sub LoadDefaultPrefs_General_Show()
        ' These values are fixed and not read from the file. They are the starting point that the
        ' loaders keep when a key is absent.
        With GeneralPref
            .ShowStartUpWindow = True
            .ShowOrthoTips = True
            .ShowNewVersionWelcomeAtStartup = True
            .ShowVisualReportWindow = False
            .ShowASFluidAccuracy = False
            .ConfirmClearOutput = True
            'Required
            .HighlightRequired = True
            .HighlightColor = Color.LightCyan
            'ExpertMode
            If ComplexityLevel >= 100 Then
                .SaveLastScenario = False
                .PromptWhenOpening = False
            Else
                .SaveLastScenario = True
                .PromptWhenOpening = True
            End If
            ' Force Set Summary
            .ShowForceSetSummaryMessage = True
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_General_VisualOptions()
        ' The MDI style defaults are reset through FORMMenus, and then SetStyles is called.
        Call FORMMenus.SetMDIStyleDefaults()
        Call FORMMenus.SetStyles()
        Dim Head As Color
        Dim FCC As Color
        ' SetGridHeaderColorDefaults supplies one header color and one fixed-column color. The
        ' same pair is given to both MDPref and OutputData, so both grids start with matching
        ' headers.
        Call SetGridHeaderColorDefaults(Head, FCC)
        MDPref.HeaderColor = Head
        MDPref.FixedColColor = FCC
        OutputData.HeaderColor = Head
        OutputData.FixedColColor = FCC
    End Sub
    
    Friend Sub LoadDefaultPrefs_General_Other()
        With GeneralPref
            .MaxDataPointsInTables = 100
            .NumFlashes = 20
            .EnterToCloseForm = False
            ' GraphMaxTotalPoints has no leading dot, so it is a variable outside GeneralPref even
            ' though it sits inside the With block.
            GraphMaxTotalPoints = 500000
        End With
    End Sub

    Friend Sub LoadDefaultPrefs_PrefUnits()
        'Preferred Units
        With ParameterData
            ' UnitSystem and SIDefault must be set before the loop, because GetDefaultUnits takes
            ' them as arguments when picking each preferred unit.
            .UnitSystem = 0
            .SIDefault = False
            .UnitFilter = unitcommonlevelEnum.unitcommonlevelComplete
            .UnitIndustries = New List(Of Integer)
            ' The loop bound is inclusive (0 to NUM_UNITS), so PreferredUnits must have at least
            ' NUM_UNITS + 1 slots.
            For i As Integer = 0 To NUM_UNITS
                .PreferredUnits(i) = GetDefaultUnits(i, .UnitSystem, .SIDefault)
            Next i
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_CustomUnits()
        ' Each unit in every family gets its alternate unit reset to its own name and its source
        ' reset to the table. UnitType is walked from 1 to NumUnits, so a family with a NumUnits
        ' of 0 is skipped.
        For Each X In Units_Mod.UnitFamily
            For j = 1 To X.NumUnits
                X.UnitType(j).AlternateUnit = X.UnitType(j).Name
                X.UnitType(j).Source = ConvertUnitSourceEnum.ConvertUnitSourceTable
            Next j
        Next X
    End Sub

    Friend Sub LoadDefaultPrefs_Workspace_Grid()
        'Grid
        With WorkspacePref
            .PipeDrawMode = PipeDrawModeEnum.Line
            ' Orthogonal drawing is turned off directly in Workspace_Mod. There is no
            ' WorkspacePref field set for it in this routine.
            Call Workspace_Mod.SetOrthogonalState(False)
            .GridSizeIndex = 2
            .ShowGrid = False
            .GridLineStyle = True
            .SnapToGrid = -1
            ' These calls come after the fields are assigned, so Workspace_Mod receives the new
            ' grid and snap values instead of the old ones.
            Call Workspace_Mod.SetShowGrid(.ShowGrid)
            Call Workspace_Mod.SetSnapToState(.SnapToGrid)
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Workspace_Pipe()
        'Pipe
        With WorkspacePref
            .PipeLineThickness = 3
            .VaryThickness = 0
            .ClosedPipeStyle = Drawing2D.DashStyle.Dot
            .ArrowsOnPipes = 150
            .AutoAdjust = True
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Workspace_Jct()
        'Junction
        With WorkspacePref
            .JctIconStyle = JctIconStyleEnum.jcticonstyleTransparent
            .JunctionIconSize = 100

            'Junction Label
            .JctLabelLoc = 0

            'mark closed juncts
            .ShowClosedJctBorder = True
            ' The toolbox is arranged after the junction icon style and size are set, so it is
            ' laid out with the default settings.
            Call ArrangeWorkspaceToolbox()
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Workspace_Labels()
        'Labels
        With WorkspacePref
            .AutoIncPipeLabel = 1
            .AutoIncJctLabel = 1
            .ShowNameNum = 1
            .UseShiftForLabelDrags = 0
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Workspace_ColorsAndFonts()
        'Set colors
        With WorkspacePref
            'Labels
            .JctLabelColor = ColorTranslator.FromOle(RGB(0, 0, 0))
            .PipeLabelColor = ColorTranslator.FromOle(RGB(0, 0, 0))

            'Pipes
            .PipeColor = ColorTranslator.FromOle(RGB(128, 128, 128))
            ' RGB packs the value as red + green*256 + blue*65536, and FromOle reverses that
            ' packing. For example, RGB(128, 128, 128) = 8421504, which gives mid gray.
            .SelectColor = ColorTranslator.FromOle(RGB(255, 0, 0)) 'red

            'Background
            .WorkspaceBaseColor = ColorTranslator.FromOle(RGB(255, 255, 255)) 'white
            ' Color is a structure, so each generation color receives its own copy of white.
            ' Changing WorkspaceBaseColor later does not change these copies.
            .WorkspaceChildColor = .WorkspaceBaseColor
            .WorkspaceGrandChildColor = .WorkspaceBaseColor
            .WorkspaceGen3Color = .WorkspaceBaseColor
            .WorkspaceGen4Color = .WorkspaceBaseColor
            .WorkspaceOptimizedColor = .WorkspaceBaseColor

            'Undefined Color
            .UndefinedColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            .ClosedJctColor = ColorTranslator.FromOle(RGB(255, 0, 0))

            'Grid Color
            .GridColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Workspace_Other()

        'Symbols
        With WorkspacePref
            'Flow Direction
            .UseFlowSymbols = True
            ' The c suffix makes these Char literals, so each symbol is exactly one character.
            .InflowSymbol = "v"c
            .OutflowSymbol = "^"c

            'Closed pipes/Juncts
            .UseClosedSymbols = True
            .ClosedPipeSymbol = "X"c
            .ClosedJctSymbol = "X"c

            'Valves/Connectors/Pumps
            .PipeFittingSymbol = "&"c

            'Special Condtions
            .TransientSpecialConditionSymbol = "#"c
            .TransientExistsSymbol = "T"c

            'GSC
            .GSCVariable = "V"c
            .GSCGoal = "G"c

            'Background Scaling
            .BackgroundPictureScaling = 1
        End With

    End Sub
    Friend Sub LoadDefaultPrefs_Parameters_PipesAndJcts()
        'Pipes and junctions
        With ParameterData
            .UseLastPipeAsDefault = True
            .DefaultMaterial = "None"

            .LossType = 0
            .ElevationSpecified = 2
            .DefaultElevation = 0
            ' This reads PreferredUnits(0), so LoadDefaultPrefs_PrefUnits must run first for the
            ' elevation units to take the default unit. Otherwise, whatever that slot already
            ' holds is copied.
            .DefaultElevationUnits = .PreferredUnits(0)
            .TankDefaultUseElevation = 0
            .ControlValveDefaultAlwaysControl = True
            'Design Factors
            .DesignFactorPipe = 1
            .DesignFactorPipeLosses = 1
            .DesignFactorJct = 1
            .DesignFactorPump = 1
            .DesignFactorHeatTransfer = 1
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_Parameters_ParamTypes()
        With ParameterData
            'Pressure Type
            .PressureType = 1

            'Flow Type
            .FlowType = 1

            'Power/Efficiency
            .PowerEffType = 0
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_File_Locations()
        With GeneralPref
            ' This gives the same empty state that the loader produces for a zero count: counts of
            ' 0 and arrays set to Nothing. Code that loops from 1 to the count therefore does
            ' nothing.
            .NumDefaultFolders = 0
            .DefaultFolder = "None"
            .DefaultFolders = Nothing

            .NumDatabaseLocations = 0
            .DatabaseLocations = Nothing

            .NumConfigFileLocations = 0
            .ConfigFileLocations = Nothing
        End With
    End Sub
    Friend Sub LoadDefaultPrefs_File_AutoBackup()
        With GeneralPref
            .NumBackups = 3
            .AutoSave = 0
            .AutoSaveMinutes = 10
            ' The timer is stopped so that the running state matches AutoSave = 0. The 10-minute
            ' interval is only stored in GeneralPref and is not passed to AutoSaveObj here.
            AutoSaveObj.StopAutoSave()
            .RecoveryFileEnabled = True
            .RecoveryFileMinutes = 5
            'Encoding
            .FilesInUnicode = False
        End With
    End Sub
End Class
