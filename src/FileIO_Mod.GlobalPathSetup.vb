Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

Partial Module FileIO_Mod

    '======================================================================================================
    '   This module can be conditionally compiled 
    '   Core functions are always included.  Imports and exports are optional, depending on the 
    '   conditional compilation constants
    '
    '   Core functions include:  
    '           Install Setup, removing of files on Uninstall, packaging with customizations, 
    '           creating default ARRW file 
    '           runtime path determination, 
    '           creation and management of User Prefs (defaults, user-specific), 
    '           creation and management of scenario files (.ARRW), backup files, model template locations
    '======================================================================================================

#Disable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Set Up file path object and full path
    ''' </summary>
    ''' <remarks> Call this Sub once per study at start.  Sets up GlobalDeclarations.PathObj Object
    ''' </remarks>

    Friend Sub SetupGlobalPaths()

        '----------------------- Create Object instances to hold information on individual files needed by the program

        ReDim GlobalDeclarations.PathObj(19)  'A Global variable sized here rather than using Redim Preserve
        '  in functions where the paths are actually determined.  Determine path information for all paths:  
        '  use FilePathIndex to control whether to check for existence or set search in order, modify path etc. (See Class Module FilePath)

        ' Paths that need to be determined at run time, so object is set not to check for file existence
        GlobalDeclarations.PathObj(0) = New FilePathObj
        GlobalDeclarations.PathObj(7) = New FilePathObj

        ' Paths that are same for all applications with some path info that depends on the application:  (path to EXE and path to Local Settings application data file)
        SetupAppSpecificPathObj()

        ''  EXE file path is application specific
        GlobalDeclarations.PathObj(13) = New FilePathObj
        Dim EXEFileName As String
        Dim fileIndex As Integer
        Dim lineIn As String
        If GlobalDeclarations.EXE_Mode Then
            ' In EXE mode the file name comes from the running assembly; otherwise it is built
            ' from AppName.
            EXEFileName = My.Application.Info.AssemblyName & "." & "exe"
        Else
            'Do this here instead of in GetEXEPathOnly to avoid circular references (EXEFileName is filled in when creating PathObj(13)
            EXEFileName = GlobalDeclarations.AppName & "." & "exe"
        End If

        With GlobalDeclarations.PathObj(13)  'Path to executable file (actually folder that folder is in + name of exe file
            .SetUpPathObj("None", EXEFileName, BuildFilePath("", 1, 0))
        End With

        ' This runs before the control file is read, so only a GeneralDebugFlag value set earlier
        ' can trigger this log line.
        If GlobalDeclarations.GeneralDebugFlag = GlobalDeclarations.gendebugEnum.gendebugMatLib Then
            lineIn = "EXEFileName = " & EXEFileName
            WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
        End If

        'Application specific Paths, Registry keys, and Aliases
        GlobalDeclarations.PathObj(9) = New FilePathObj   ' path to ChempakDataFile CP0.DTR (token letters are same for all apps)
        GlobalDeclarations.PathObj(10) = New FilePathObj  ' path to ChempakTokenFile (ccpk.dll) - has application specific encrypted info
        GlobalDeclarations.PathObj(8) = New FilePathObj  'Registry keys for program Customer Data

        With GlobalDeclarations.PathObj(9)  ' ChempakDatafile path (folder, does not have to exist)
            ' The Chempak data, token and key files all default to the same folder under local
            ' application data. None of them can be redirected by the control file.
            .SetUpPathObj("ChempakDataPath", "CP0.DTR", Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Mimerix\Chempak Data")
        End With

        With GlobalDeclarations.PathObj(10)  ' ChempakTokenFile path
            .SetUpPathObj("ChempakTokenPath", "ccpk.dll", Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Mimerix\Chempak Data")
        End With

        With GlobalDeclarations.PathObj(8)  ' Registry keys for program Customer Data
            .SetUpPathObj("ChempakNetKeyPath", "dcpk.dll", Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Mimerix\Chempak Data")
        End With

        GlobalDeclarations.PathObj(19) = New FilePathObj  '' location for REFPROP fluids
        With GlobalDeclarations.PathObj(19)
            ' REFPROP fluid files default to a folder beside the executable.
            .SetUpPathObj("RefpropDataPath", "WATER.FLD", My.Application.Info.DirectoryPath & "\RefProp Fluids")
        End With

        '' usage log file path
        GlobalDeclarations.PathObj(15) = New FilePathObj
        With GlobalDeclarations.PathObj(15)  ' usage log path
            .SetUpPathObj("UsageLogPath", "None", My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\Logs")
        End With


        ''Textbook Files for Examples have the same path for all apps (in case user has installed multiple apps on same computer)
        GlobalDeclarations.PathObj(18) = New FilePathObj
        With GlobalDeclarations.PathObj(18)
            ' Example files use a path under Documents that does not depend on the application, so
            ' several installed applications share it.
            .SetUpPathObj("ExampleFilesPath", "None", GetExampleFilesPath())
        End With

        GlobalDeclarations.PathObj(17) = New FilePathObj  '' Jalbelia's AHEAProps.dll
        With GlobalDeclarations.PathObj(17)
            .SetUpPathObj("JalbeliaDLLPath", "AHEAProps.dll", "C:\Users\modeluser\Models\AWAProps")
        End With

        fileIndex = FreeFile() 'get a free file number

        ''Open file and read in
        Dim controlPath As String
        ' Control.aft is looked for first through search index 1, then in local application data.
        ' If neither copy exists, nothing below runs and every flag keeps whatever value it
        ' already had; no defaults are applied.
        Dim arrwFilePath As String = BuildFilePath("Control.aft", 1, 0)
        If Not FileExists(arrwFilePath) Then
            arrwFilePath = BuildFilePath("Control.aft", FileSearchIndexEnum.index8LocalAppData, 0) 'Look in local application data path
        End If
        If FileExists(arrwFilePath) Then
            FileOpen(fileIndex, arrwFilePath, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

            Dim numElements As Integer
            Dim controlFlag As Integer
            Dim dataOut As String
            Dim errString As String
            controlPath = "[CONTROL FLAGS]"
            LoadHeadingData(fileIndex, controlPath, numElements, False, False)
            ' An empty or absent [CONTROL FLAGS] section also skips the defaults in the Else
            ' branches, so those globals keep their prior values.
            If numElements > 0 Then
                Dim SearchStr As String
                SearchStr = "ProtectionType"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.ProtectionCheckType = CInteger(dataOut, False)
                Else
                    GlobalDeclarations.ProtectionCheckType = GlobalDeclarations.protectmodeEnum.protectmodeNoProtection
                End If

                SearchStr = "ChempakProtectionType"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.ChempakProtectionCheckType = CInteger(dataOut, False)
                Else
                    ' With no ChempakProtectionType key, this copies ProtectionCheckType, so
                    ' ProtectionType must be read before this point.
                    GlobalDeclarations.ChempakProtectionCheckType = GlobalDeclarations.ProtectionCheckType
                End If

                SearchStr = "DebugTokens"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.DebugTokens = CBoolean(dataOut)
                Else
                    ' DebugTokens defaults to True when the key is absent, unlike the other
                    ' Boolean flags here.
                    GlobalDeclarations.DebugTokens = True
                End If


                SearchStr = "USBIdleTime"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.USBNetworkIdleTimeMin = CInteger(dataOut, False)
                Else
                    GlobalDeclarations.USBNetworkIdleTimeMin = 720
                End If


                SearchStr = "DebugCheckTime"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.DebugCheckTime = CBoolean(dataOut)
                Else
                    GlobalDeclarations.DebugCheckTime = False
                End If

                SearchStr = "GeneralDebugFlag"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.GeneralDebugFlag = CInteger(dataOut, False)
                Else
                    GlobalDeclarations.GeneralDebugFlag = GlobalDeclarations.gendebugEnum.gendebugNone
                End If

                SearchStr = "GeneralDebugValue"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.GeneralDebugValue = CSingle(dataOut, False, False)
                Else
                    GlobalDeclarations.GeneralDebugValue = 0
                End If

                SearchStr = "CheckTokenOnlyAtStart"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.CheckTokenOnlyAtStart = CBoolean(dataOut)
                Else
                    GlobalDeclarations.CheckTokenOnlyAtStart = False
                End If

                ' These two are reset before the lookup. Without a SeminarCode key, SeminarInstall
                ' stays False and SemRD stays "00000000".
                GlobalDeclarations.SeminarInstall = False
                GlobalDeclarations.SemRD = "00000000"
                SearchStr = "SeminarCode"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.SemRD = Encryption.Crypt("D", "SEMRD1", dataOut)
                    ' SeminarInstall is set only when the decrypted text is exactly 8 characters
                    ' and starts with "202". Any other decrypted text is still kept in SemRD.
                    If GlobalDeclarations.SemRD.Length = 8 Then
                        If GlobalDeclarations.SemRD.Substring(0, 3) = "202" Then
                            GlobalDeclarations.SeminarInstall = True
                        End If
                    End If
                End If

                SearchStr = "AllowAFTAPI"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.AllowAFTAPI = CBoolean(dataOut)
                Else
                    GlobalDeclarations.AllowAFTAPI = False
                End If

                ' The default is set first. Any value other than FIRST or ASK, in any letter case,
                ' leaves it in place.
                GlobalDeclarations.StartPulsePak = GlobalDeclarations.startpulsepakEnum.startpulsepakDefault
                SearchStr = "StartPulsePak"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    If dataOut.ToUpper = "FIRST" Then
                        GlobalDeclarations.StartPulsePak = GlobalDeclarations.startpulsepakEnum.startpulsepakFirst
                    ElseIf dataOut.ToUpper = "ASK" Then
                        GlobalDeclarations.StartPulsePak = GlobalDeclarations.startpulsepakEnum.startpulsepakAskIfBothFound
                    End If
                End If

                SearchStr = "HidePrereleaseNote"
                GetInputLine(SearchStr, controlFlag, dataOut, errString)
                If controlFlag > 0 Then
                    GlobalDeclarations.HidePrereleaseNote = CBoolean(dataOut)
                    ' Hiding the note also clears IsPrerelease. A False value leaves IsPrerelease
                    ' as it was.
                    If GlobalDeclarations.HidePrereleaseNote Then GlobalDeclarations.IsPrerelease = False
                Else
                    GlobalDeclarations.HidePrereleaseNote = False
                End If


            End If


            ' GeneralDebugFlag may have just been read from this same file, so the control file's
            ' own flag decides whether this redirect logging happens.
            If GlobalDeclarations.GeneralDebugFlag = GlobalDeclarations.gendebugEnum.gendebugFileRedirect Then
                lineIn = "Using" & arrwFilePath
                WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
            End If

            Dim pathString As String
            pathString = "[SEARCH PATHS]"

            LoadHeadingData(fileIndex, pathString, numElements, False, False)
            If numElements > 0 Then
                Dim i As Integer
                Dim atPathIndex As Integer
                ' Runs over every slot of the 0..19 array sized at the top; slots never assigned
                ' are skipped by the Nothing check. Entries whose key contains "Chempak" (8, 9,
                ' 10) are never overridden here and keep their defaults.
                For i = 0 To 19
                    If GlobalDeclarations.PathObj(i) IsNot Nothing Then
                        If GlobalDeclarations.PathObj(i).FileKeyWord Is Nothing OrElse Not (GlobalDeclarations.PathObj(i).FileKeyWord.Contains("Chempak")) Then
                            GetInputLine(GlobalDeclarations.PathObj(i).FileKeyWord, controlFlag, dataOut, errString)
                            If GlobalDeclarations.GeneralDebugFlag = GlobalDeclarations.gendebugEnum.gendebugFileRedirect Then
                                If controlFlag > 0 Then
                                    lineIn = "Found Key" & ": " & GlobalDeclarations.PathObj(i).FileKeyWord
                                    WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
                                Else
                                    lineIn = "Key Not Found" & ": " & GlobalDeclarations.PathObj(i).FileKeyWord
                                    WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
                                End If
                            End If
                            If controlFlag > 0 Then  'Path read in
                                With GlobalDeclarations.PathObj(i)
                                    ' The trimmed value from the control file replaces the default
                                    ' path set when the object was created.
                                    .FullPathString = dataOut.Trim  'leave first file control element for AllFileSearchPaths Path
                                    ' Only slots 1, 2, 3, 5, 6 and 15 pass True to FindPathToFile;
                                    ' every other overridden path passes False.
                                    If i = 1 OrElse i = 2 OrElse i = 3 OrElse i = 5 OrElse i = 6 OrElse i = 15 Then
                                        atPathIndex = .FindPathToFile(1, True)
                                    Else
                                        atPathIndex = .FindPathToFile(1, False)
                                    End If
                                    If GlobalDeclarations.GeneralDebugFlag = GlobalDeclarations.gendebugEnum.gendebugFileRedirect Then
                                        lineIn = "Full Path: " & .FullPathString
                                        WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
                                        lineIn = "Obj Path Index: " & .PathIndex
                                        WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
                                        lineIn = "Local Path Index: " & atPathIndex
                                        WriteDebugLineToFile(lineIn, 0, "", 8, 0, False)
                                    End If
                                End With
                            End If
                        End If
                    End If
                Next i
            End If
            ' The file is only opened when it exists, so the close stays inside the same If.
            FileClose(fileIndex)

        End If

    End Sub


    Friend Function GetExampleFilesPath() As String

        ' The first existing folder wins: Documents\Mimerix\<version>\Examples, then
        ' Documents\Mimerix\<version>, then Documents\Mimerix, then Documents, and finally the
        ' current directory.
        If Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\Mimerix\" & GetAppVersionString(6) & "\Examples") Then
            GetExampleFilesPath = FileIO.SpecialDirectories.MyDocuments & "\Mimerix\" & GetAppVersionString(6) & "\Examples"
        ElseIf Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\Mimerix\" & GetAppVersionString(6)) Then
            GetExampleFilesPath = FileIO.SpecialDirectories.MyDocuments & "\Mimerix\" & GetAppVersionString(6)
        ElseIf Directory.Exists(FileIO.SpecialDirectories.MyDocuments & "\Mimerix") Then
            GetExampleFilesPath = FileIO.SpecialDirectories.MyDocuments & "\Mimerix"
        ElseIf Directory.Exists(FileIO.SpecialDirectories.MyDocuments) Then
            GetExampleFilesPath = FileIO.SpecialDirectories.MyDocuments
        Else
            GetExampleFilesPath = Environment.CurrentDirectory
        End If

    End Function

#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Sets up path object information for files where path changes by application
    ''' </summary>
    ''' <remarks>ini file is local user specific 
    ''' these paths are handled independently of other paths (since they're application specific
    ''' description is filled in in class property when class object is created</remarks>
    Private Sub SetupAppSpecificPathObj()
        Dim baseProgGroupName As String
        Dim shortProgName As String
        Dim progUserDataPath As String
        Dim intAppNum As Integer

        'Registry information is independent of path information

        'Determine default path information
        If GetAppNumber("") = 1 Then
            baseProgGroupName = "Fathom"
            shortProgName = "Fth"
        ElseIf GetAppNumber("") = 6 Then
            baseProgGroupName = "Arrow"
            shortProgName = "Aro"
        ElseIf GetAppNumber("") = 9 Then
            baseProgGroupName = "Impulse"
            shortProgName = "Imp"
        ElseIf GetAppNumber("") = 20 Then
            baseProgGroupName = "xStream"
            shortProgName = "xtr"
        End If

        ' intAppNum is the current version number used in the new file names, and i is one less,
        ' used for the previous version's files. For example, app number 6 with version 10 gives
        ' "Aro_User10.DAT" here and "Aro_User9.DAT" for the old copy.
        intAppNum = CInt(Application.ProductVersion)
        Dim i As Integer = intAppNum - 1

        progUserDataPath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        progUserDataPath = GetFolderPathOnly(progUserDataPath)
        progUserDataPath = progUserDataPath.Substring(0, progUserDataPath.IndexOf("Roaming") + 8)
        progUserDataPath = progUserDataPath & "Sample Software Co\AFT " & baseProgGroupName  'Use old version number in folder path
        progUserDataPath = progUserDataPath & "\" & CStr(i)


        ' Paths that need to be determined at run time, so object is set not to check for file existence
        GlobalDeclarations.PathObj(1) = New FilePathObj   ''ini file location
        With GlobalDeclarations.PathObj(1)
            .SetUpPathObj("LocalUserDataPath", shortProgName & "_User" & intAppNum & ".DAT", BuildFilePath("", FileSearchIndexEnum.index8LocalAppData, 0))
        End With

        GlobalDeclarations.PathObj(16) = New FilePathObj     'LocalOldUserDBOPath : Used for exporting installation information from previous version (until we drop that option)
        With GlobalDeclarations.PathObj(16)
            ' The previous version's user file is looked for under the roaming folder built above.
            ' The current one (slot 1) is in local application data.
            .SetUpPathObj("LocalUserDBOPathOld", shortProgName & "_User" & i & ".DAT", progUserDataPath)
        End With


        GlobalDeclarations.PathObj(2) = New FilePathObj   ' path to DATABASE.LIB in application folder
        With GlobalDeclarations.PathObj(2)
            .SetUpPathObj("DatabaseLibPath", "DATABASE.LIB", My.Application.Info.DirectoryPath)
        End With

        GlobalDeclarations.PathObj(3) = New FilePathObj    ' LocalDBConnectPath
        With GlobalDeclarations.PathObj(3)
            .SetUpPathObj("LocalDBConnectPath", shortProgName.ToUpper & "_DBUSER.LIB", BuildFilePath("", FileSearchIndexEnum.index8LocalAppData, 0))
        End With

        GlobalDeclarations.PathObj(4) = New FilePathObj
        With GlobalDeclarations.PathObj(4)
            .SetUpPathObj("InternalDBPath", baseProgGroupName & CStr(intAppNum) & ".dat", My.Application.Info.DirectoryPath)
        End With

        GlobalDeclarations.PathObj(5) = New FilePathObj
        With GlobalDeclarations.PathObj(5)
            .SetUpPathObj("INIFilePath", baseProgGroupName & CStr(intAppNum) & ".ini", BuildFilePath("", FileSearchIndexEnum.index8LocalAppData, 0))
        End With

        GlobalDeclarations.PathObj(11) = New FilePathObj ''Path for old INI File, for copying
        With GlobalDeclarations.PathObj(11)
            .SetUpPathObj("INIFilePathOld", baseProgGroupName & CStr(i) & ".ini", progUserDataPath)
        End With

        ''Custom Tool Palette.
        GlobalDeclarations.PathObj(6) = New FilePathObj
        With GlobalDeclarations.PathObj(6)
            .SetUpPathObj("CustomTBPath", shortProgName & "User" & intAppNum & ".tb", BuildFilePath("", FileSearchIndexEnum.index8LocalAppData, 0))
        End With

        ''Internal Tool Palette (can be overwritten each version).
        GlobalDeclarations.PathObj(12) = New FilePathObj         ''InternalTBPath
        With GlobalDeclarations.PathObj(12)
            .SetUpPathObj("InternalTBPath", baseProgGroupName & CStr(intAppNum) & ".tb", BuildFilePath("", FileSearchIndexEnum.index1AppPath, 0))
        End With
    End Sub

    ''' <summary>
    ''' Write all preferences to the ini file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Write_INI_ToolboxPreferences()

        Dim lineIn As String

        Dim tempFilePath As String = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        ' Reader and writer both use Encoding.Default, the system ANSI code page, so copied lines
        ' keep their characters.
        Dim INIFileWrite As New System.IO.StreamWriter(tempFilePath, False, System.Text.Encoding.Default)

        Dim INIFileRead As New System.IO.StreamReader(GlobalDeclarations.INI_FileName, System.Text.Encoding.Default)

        ' Preallocate these variables
        lineIn = ""

        'Preserve the header info from the original
        Do While Not (lineIn = ComponentData.DatabaseObj(1).GetDBSectionHeader(6, False) Or INIFileRead.EndOfStream)
            ''Read in each line of the INI file and copy it
            lineIn = INIFileRead.ReadLine()
            lineIn = lineIn.Trim
            INIFileWrite.WriteLine(lineIn)
        Loop

        ' When the copy loop ran to the end of the file without finding the header, the section
        ' header is written here so that the preferences always follow one.
        If INIFileRead.EndOfStream AndAlso lineIn <> ComponentData.DatabaseObj(1).GetDBSectionHeader(6, False) Then
            INIFileWrite.WriteLine()
            INIFileWrite.WriteLine(ComponentData.DatabaseObj(1).GetDBSectionHeader(6, False))
        End If

        'Save all preferences to the INI file.
        Call Dialog_Mod.SaveToolboxPref(INIFileWrite)

        'Write one last blank line
        INIFileWrite.WriteLine()

        'Ignore all lines until we've found the next section of the INI file.
        lineIn = ""
        ' This discards the old toolbox lines up to the next section header. The empty check comes
        ' before Substring so blank lines do not fail. These lines are not trimmed, so only a "["
        ' in the first column ends the skip.
        Do While (String.IsNullOrEmpty(lineIn) OrElse Not (lineIn.Substring(0, 1) = "[")) And Not INIFileRead.EndOfStream

            ''Read in each line of the INI file and throw it out
            lineIn = INIFileRead.ReadLine
        Loop
        'Write the next section header
        If Not String.IsNullOrEmpty(lineIn) AndAlso lineIn.Substring(0, 1) = "[" Then

            INIFileWrite.WriteLine(lineIn)

            'Write the rest of the file.
            lineIn = ""
            Do While Not INIFileRead.EndOfStream
                ''Read in each line of the INI file and copy it
                lineIn = INIFileRead.ReadLine
                lineIn = lineIn.Trim
                INIFileWrite.WriteLine(lineIn)
            Loop
        End If

        INIFileWrite.Close() 'close the output file
        INIFileRead.Close()

        ' Rename tmp file to be the INI file
        FileCopy(tempFilePath, GlobalDeclarations.INI_FileName)
        Kill(tempFilePath)

        ' The backup is made after the INI has been replaced.
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    Friend Sub SetPipeMaterialDBConnect(ByRef NumPipeMatDBsConnected As Integer)

        '' Helps speed program startup by putting only 2 RTN files (Cast Iron and Asphalt Coated cast iron) in default.MDB 
        '' so there's no need to decrypt the others. Instead, decrypt the MDBDES1.FFM file for the rest of the material DB's
        ''this Sub sorts the component database; then searches for any other databases needing to be found at startup.
        ''It then sets up the INMAttached (TOvWkOnlineDB??) object arrays and  adds those databases to them.

        NumPipeMatDBsConnected = 0

        Dim numDBs As Integer
        Dim dbpaths() As String
        Dim dbNames() As String
        Dim dbSourceTypes() As DatabaseObject.dbsourcetypeEnum
        Dim DBConnect() As Boolean
        DBCustom_Mod.FindMaterialDBs(numDBs, dbpaths, dbNames, dbSourceTypes, DBConnect)

        If Not numDBs = 0 Then

            ' The array is grown once to hold all found databases. Entries are 1-based and are
            ' filled at NumDatabases after it is incremented.
            ReDim Preserve ComponentData.DatabaseObj(numDBs + ComponentData.NumDatabases) 'Reserve space for all databases

            ' INMAttach is called from here for startup tasks. 
            '  so don't do it again later.  
            'Other databases that need to be attached during startup 
            'tasks (i.e. the rest of the pipe material DB's
            Dim dbenter As String
            Dim dbIndex As Integer
            ' The arrays returned by FindMaterialDBs are read from index 1 to numDBs.
            For dbIndex = 1 To numDBs

                NumPipeMatDBsConnected += 1

                ComponentData.NumDatabases += 1
                ComponentData.DatabaseObj(ComponentData.NumDatabases) = New DatabaseObject
                ' This builds the comma-separated record that ParseDBInfo reads: three fixed
                ' fields, the database name, two formatted numbers, then "None".
                dbenter = "1," & CStr(3) & ",1"
                dbenter &= "," & DBCustom_Mod.GetDBName(dbpaths(dbIndex), False)
                dbenter &= "," & ToSTR(1)
                dbenter &= "," & ToSTR(7)
                dbenter &= ",None"
                ComponentData.DatabaseObj(ComponentData.NumDatabases).ParseDBInfo(dbenter, dbpaths(dbIndex), False)

                'Check DBReadOnly property and store
                ComponentData.DatabaseObj(ComponentData.NumDatabases).DBReadOnly = CheckDatbaseReadOnly(dbpaths(dbIndex)) 'retrieves true or false

            Next

            If Not numDBs = NumPipeMatDBsConnected Then
                ReDim Preserve ComponentData.DatabaseObj(ComponentData.NumDatabases)
            End If

        End If
    End Sub

    Friend Function CheckDatbaseReadOnly(ByRef FilePathName As String) As Boolean
        '------------------------------------------------------------------------------------------
        'For Pipe Materials, gets whether or not file is ReadOnly
        'Based on DBGetAutoConnect, but extends use beyond component databases (adds read only for types greater than 1
        '   for Database.ini files (new location for database disk locations of database files)
        '------------------------------------------------------------------------------------------
        Dim retvalue As Integer
        Dim sTmpBuf As New StringBuilder(128)

        Try
            If FileExists(FilePathName) Then                          ' Only read  ini file is the mdb exists
                ' This reads "Read Only" from the [Reference Info] section of the file itself,
                ' with "FALSE" as the default when the key is missing. At most 128 characters are
                ' read.
                retvalue = GetPrivateProfileString("Reference Info",
                                "Read Only", "FALSE", sTmpBuf, sTmpBuf.Capacity, FilePathName)
                ' Only "TRUE", in any letter case, counts as read-only. Any other text, a missing
                ' file or an exception all return False.
                If ToUpperAFT(sTmpBuf.ToString) = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend Function CheckDatbaseAutoConnect_KEEP(ByRef FilePathName As String) As Boolean
    End Function


End Module
