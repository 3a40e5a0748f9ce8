' Builds lists of the engineering and energy-cost library files a user may open, and adds custom
' components and fluids to library files. The list builders read two index files, one for the
' network level and one for the network-user level, find a category heading in each, and collect
' every listed path that exists. The two writers copy a library file line by line into a temporary
' file, raise the section's "Number=" count by one, write the new record at the end of that
' section, then copy the temporary file back over the original. Option Compare Text makes every
' string "=" and "<>" here case-insensitive, including the file-name duplicate checks and the
' heading matches.
Option Compare Text
Partial Module DBCustom_Mod

    ''' <summary>
    ''' Fills the caller's list by appending to it; existing entries are kept. An internal library
    ''' entry is added only when the level is exactly Internal, and a local user entry is added when
    ''' the level is at or below NetworkUser. Each index file whose level is at or above
    ''' ShowDBSourceLevel is then read. When EXE_Mode is set, any runtime error jumps to ErrHand,
    ''' which just exits and leaves the entries gathered so far in place.
    ''' </summary>
    Friend Sub LoadAvailableEngLibraries(ByRef ShowDBSourceLevel As DatabaseObject.dbsourcetypeEnum, ByRef LibraryInfoIn As List(Of LibraryBrowser_UC.EngineeringLibraryInfo))
        'Load all available databases, given the current user level
        '*****  Smaller set saved and faster if install once (no network) and user
        '   Do already direct to each, and select whether need to look...***
        '********************************************
        'Warning: changes here need to be coordinated (if possible and applicable) with 
        '       LoadAvailableEnergyCostDBs
        '       ChangeMode
        'And possibly with those routines that scan for all available files - FillComponentNameArrays
        '********************************************

        If EXE_Mode Then On Error GoTo ErrHand
        'Load any of interest for the current user level
        Dim AvailFileName As String
        Dim AvailUnit As Integer
        Dim Num As Integer
        Dim DataStr As String
        Dim i As Integer
        Dim FoundItem As Integer
        Dim LibIndex As Integer

        If ShowDBSourceLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Then
            'Add internal library file too
            LibraryInfoIn.Add(New LibraryBrowser_UC.EngineeringLibraryInfo())
            With LibraryInfoIn(LibraryInfoIn.Count - 1)
                .Filename = DefInternalDBFile
                .Description = GetDBName(DefInternalDBFile, False)
                .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
                .IsPipeMatType = False
            End With
        End If
        ' Falls back to a fixed label when the user file yields no name. IsNullOrWhiteSpace
        ' already covers the empty case, and Or evaluates both tests.
        If ShowDBSourceLevel <= DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
            LibraryInfoIn.Add(New LibraryBrowser_UC.EngineeringLibraryInfo())
            With LibraryInfoIn(LibraryInfoIn.Count - 1)
                .Filename = UserData_FileName
                .Description = GetDBName(UserData_FileName, False)
                If String.IsNullOrEmpty(.Description) Or String.IsNullOrWhiteSpace(.Description) Then .Description = "LOCAL USER LIBRARY"
                .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                .IsPipeMatType = False
            End With
        End If
        ' Walks the enum by value from Network up to NetworkUser inclusive, so any member whose
        ' value lies between them is visited too. It takes an index file only for those two
        ' members.
        For FileLevelIt As DatabaseObject.dbsourcetypeEnum = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
            ' With a Network level both index files are read, and with NetworkUser only the user
            ' index is read.
            If FileLevelIt >= ShowDBSourceLevel Then
                'Load main directory
                If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then AvailFileName = NetworkAvailDBFileName
                If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then AvailFileName = UserAvailDBFileName

                ' FreeFile gives an unused unit number. The unit is closed after the If block
                ' whether or not the file was opened.
                AvailUnit = FreeFile()
                If FileExists(AvailFileName) Then
                    FileOpen(AvailUnit, AvailFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    'NOTE: do not use load related functions to avoid recursion issues
                    FindHeading(AvailUnit, ComponentData.DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEngineering), FoundItem, False, False)
                    If FoundItem = 0 Then
                        ' Reads the "Number" line that follows the heading. A zero FoundItem again
                        ' means success, and Num is the count of path lines that come next.
                        ReadNumberOfItems(AvailUnit, "Number", Num, FoundItem, False)
                        If FoundItem = 0 Then
                            ' Reads exactly Num lines, so any lines after them in the section are
                            ' never seen.
                            For i = 1 To Num
                                DataStr = LineInput(AvailUnit)
                                ' A leading "." marks a path relative to the program location,
                                ' which BuildFilePath turns into a full path before the existence
                                ' check.
                                If DataStr.Substring(0, 1) = "." Then '.dbs
                                    DataStr = BuildFilePath(DataStr, 1, 0)

                                End If
                                ' Only files that exist are listed, so a path to a missing file is
                                ' dropped without notice.
                                If FileExists(DataStr) Then
                                    'Verify is not already in list
                                    FoundItem = 0
                                    For Each LibIt As LibraryBrowser_UC.EngineeringLibraryInfo In LibraryInfoIn
                                        If LibIt.Filename = DataStr Then
                                            FoundItem = 1
                                            Exit For
                                        End If
                                    Next
                                    If FoundItem = 0 Then
                                        LibraryInfoIn.Add(New LibraryBrowser_UC.EngineeringLibraryInfo())
                                        With LibraryInfoIn(LibraryInfoIn.Count - 1)
                                            .Filename = DataStr
                                            .Description = GetDBName(DataStr, False)
                                            ' Records the level of the index file the entry came
                                            ' from, for example Network for a path listed in the
                                            ' network index.
                                            .SourceType = FileLevelIt
                                            .IsPipeMatType = False
                                        End With
                                    End If
                                End If
                            Next i
                        End If
                    Else
                        'Do for entire file
                        Do Until EOF(AvailUnit)
                            'Get the file name and if it exists add to list
                            DataStr = LineInput(AvailUnit)
                            ' When there is no heading, every line of the index is taken as a full
                            ' path. These lines are checked only for existence, with no
                            ' relative-path step and no duplicate check.
                            If FileExists(DataStr) Then
                                LibraryInfoIn.Add(New LibraryBrowser_UC.EngineeringLibraryInfo())
                                With LibraryInfoIn(LibraryInfoIn.Count - 1)
                                    .Filename = DataStr
                                    .Description = GetDBName(DataStr, False)
                                    .SourceType = FileLevelIt
                                    .IsPipeMatType = False
                                End With
                            End If
                        Loop
                    End If
                End If
                FileClose(AvailUnit)
            End If
        Next

Exit Sub
ErrHand:

    End Sub

    ''' <summary>
    ''' Fills parallel one-based arrays in which element 0 is never written, and returns the count
    ''' through NumEnergyCostDBs. Both index files are read whatever ShowDBSourceLevel holds, and
    ''' only paths under the energy-cost heading are used. As in the engineering loader, in EXE_Mode
    ''' an error exits quietly with the partial result.
    ''' </summary>
    Friend Sub LoadAvailableEnergyCostDBs(ByRef ShowDBSourceLevel As DatabaseObject.dbsourcetypeEnum, ByRef NumEnergyCostDBs As Integer, ByRef EnergyDBFilename() As String, ByRef EnergyDBDescription() As String, ByRef EnergyDBLibFile() As DatabaseObject.dbsourcetypeEnum)
        'Load all available databases, given the current user level
        '*****  Smaller set saved and faster if install once (no network) and user
        '   Do already direct to each, and select whether need to look...***
        '********************************************
        'Warning: changes here need to be coordinated (if possible and applicable) with 
        '       ChangeMode
        '       LoadAvailableEngLibraries
        'And possibly with those routines that scan for all available files - FillComponentNameArrays
        '********************************************

        If EXE_Mode Then On Error GoTo ErrHand
        'Load any of interest for the current user level
        Dim AvailFileName As String
        Dim AvailUnit As Integer
        Dim Num As Integer
        Dim DataStr As String
        Dim i As Integer
        Dim FoundItem As Integer
        Dim LibIndex As Integer

        ' Resetting the count makes earlier array contents beyond the new count unreachable. The
        ' arrays themselves are only resized as entries are added.
        NumEnergyCostDBs = 0
        For FileLevelIt As DatabaseObject.dbsourcetypeEnum = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
            'Load main directory
            If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then AvailFileName = NetworkAvailDBFileName
            If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then AvailFileName = UserAvailDBFileName

            AvailUnit = FreeFile()
            If FileExists(AvailFileName) Then
                FileOpen(AvailUnit, AvailFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                'NOTE: do not use load related functions to avoid recursion issues
                FindHeading(AvailUnit, ComponentData.DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost), FoundItem, False, False)
                If FoundItem = 0 Then
                    ReadNumberOfItems(AvailUnit, "Number", Num, FoundItem, False)
                    If FoundItem = 0 Then
                        For i = 1 To Num
                            DataStr = LineInput(AvailUnit)
                            ' For example, a line such as ".\Energy.dbs" is made into a full path.
                            ' An empty line would reach Substring here, so each counted line is
                            ' expected to hold text.
                            If DataStr.Substring(0, 1) = "." Then '.dbs
                                DataStr = BuildFilePath(DataStr, 1, 0)
                            End If
                            If FileExists(DataStr) Then
                                'Verify is not already in list
                                FoundItem = 0
                                ' A linear, case-insensitive search over the names added so far.
                                ' FoundItem takes the matching one-based index, so any nonzero
                                ' value means the file is a duplicate.
                                For LibIt As Integer = 1 To NumEnergyCostDBs
                                    If DataStr = EnergyDBFilename(LibIt) Then
                                        FoundItem = LibIt
                                        Exit For
                                    End If
                                Next
                                If FoundItem = 0 Then
                                    NumEnergyCostDBs += 1
                                    ' Each ReDim Preserve grows all three arrays by one slot and
                                    ' keeps existing data, so after three new files the arrays
                                    ' have bounds 0 to 3 and hold the data in slots 1 to 3.
                                    ReDim Preserve EnergyDBFilename(NumEnergyCostDBs)
                                    ReDim Preserve EnergyDBDescription(NumEnergyCostDBs)
                                    ReDim Preserve EnergyDBLibFile(NumEnergyCostDBs)
                                    EnergyDBFilename(NumEnergyCostDBs) = DataStr
                                    EnergyDBDescription(NumEnergyCostDBs) = GetDBName(DataStr, False)
                                    EnergyDBLibFile(NumEnergyCostDBs) = FileLevelIt
                                End If
                            End If
                        Next i
                    End If
                Else
                    'Not permitted for the database
                End If
            End If
            ' Closes the unit for each level even when its index file was absent and never opened.
            FileClose(AvailUnit)
        Next

Exit Sub
ErrHand:

    End Sub

    ''' <summary>
    ''' Appends energy-cost libraries from both index files to the caller's list and keeps any
    ''' entries already in it. IsPipeMatType is not assigned here, so new entries keep whatever
    ''' value the constructor gives them. Index files without the energy-cost heading add nothing,
    ''' and in EXE_Mode an error exits with a partial list.
    ''' </summary>
    Friend Sub LoadAvailableEnergyCostLibraries(ByRef LibraryInfoIn As List(Of LibraryBrowser_UC.EngineeringLibraryInfo))
        'Load all available databases, given the current user level
        '*****  Smaller set saved and faster if install once (no network) and user
        '   Do already direct to each, and select whether need to look...***
        '********************************************
        'Warning: changes here need to be coordinated (if possible and applicable) with 
        '       LoadAvailableEnergyCostDBs
        '       ChangeMode
        'And possibly with those routines that scan for all available files - FillComponentNameArrays
        '********************************************

        If EXE_Mode Then On Error GoTo ErrHand
        'Load any of interest for the current user level
        Dim AvailFileName As String
        Dim AvailUnit As Integer
        Dim Num As Integer
        Dim DataStr As String
        Dim i As Integer
        Dim FoundItem As Integer
        Dim LibIndex As Integer

        For FileLevelIt As DatabaseObject.dbsourcetypeEnum = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
            'Load main directory
            If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then AvailFileName = NetworkAvailDBFileName
            If FileLevelIt = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then AvailFileName = UserAvailDBFileName

            AvailUnit = FreeFile()
            If FileExists(AvailFileName) Then
                FileOpen(AvailUnit, AvailFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                'NOTE: do not use load related functions to avoid recursion issues
                FindHeading(AvailUnit, ComponentData.DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost), FoundItem, False, False)
                If FoundItem = 0 Then
                    ReadNumberOfItems(AvailUnit, "Number", Num, FoundItem, False)
                    If FoundItem = 0 Then
                        For i = 1 To Num
                            DataStr = LineInput(AvailUnit)
                            If DataStr.Substring(0, 1) = "." Then '.dbs
                                DataStr = BuildFilePath(DataStr, 1, 0)
                            End If
                            If FileExists(DataStr) Then
                                'Verify is not already in list
                                FoundItem = 0
                                For Each LibIt As LibraryBrowser_UC.EngineeringLibraryInfo In LibraryInfoIn
                                    If DataStr = LibIt.Filename Then
                                        ' True converts to -1 when stored in an Integer. Any
                                        ' nonzero value marks a duplicate for the test that
                                        ' follows.
                                        FoundItem = True
                                        Exit For
                                    End If
                                Next
                                If FoundItem = 0 Then
                                    LibraryInfoIn.Add(New LibraryBrowser_UC.EngineeringLibraryInfo())
                                    With LibraryInfoIn(LibraryInfoIn.Count - 1)
                                        .Filename = DataStr
                                        .Description = GetDBName(DataStr, False)
                                        .SourceType = FileLevelIt
                                    End With
                                End If
                            End If
                        Next i
                    End If
                Else
                    'Not permitted for the database
                End If
            End If
            FileClose(AvailUnit)
        Next

Exit Sub
ErrHand:

    End Sub

    ''' <summary>
    ''' Rewrites the library at DBIndex so that the custom-component section for the junction's type
    ''' gains one record. The section is created at the end of the file if it is missing. When
    ''' LocalCustomJctIndex is 0, the component is also added to the in-memory custom list.
    ''' ErrorCode is 0 on success and -1 when the section count cannot be read. No On Error handler
    ''' is set, so other runtime errors go to the caller.
    ''' </summary>
    Friend Sub AddCustomCompData(ByRef DBIndex As Integer, ByRef JctIndex As Integer, ByRef CompName As String, ByRef LocalCustomJctIndex As Integer, ByRef ErrorCode As Integer)
        '********************************************
        'Warning: changes here need to be coordinated (if possible and applicable) with 
        '      GenericComponentSelection support DatabaseObject.AddGlobalCustomComponent
        '********************************************

        ErrorCode = 0
        Dim JctType As Integer = JctObj(JctIndex).JctType
        ' The cleaned name is written back through ByRef, so the caller sees the same name that is
        ' stored in the file.
        CompName = Clean_String(CompName)

        'Place new custom component alphebetically, with case insensitive compare
        Dim JunctionName As String, IsUserData As Boolean
        Dim SearchDataName As String = ""
        Dim i As Integer
        Dim NewFileName As String
        NewFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
        Dim FileUnit As Integer = FreeFile()
        FileOpen(FileUnit, NewFileName, OpenMode.Output)
        Dim ReadUnit As Integer = FreeFile()
        FileOpen(ReadUnit, ComponentData.DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' Copies each trimmed line, including the matching header, until the custom header for
        ' this junction type is met or the file ends. The match ignores case.
        Do Until SearchDataName.Trim = AllJctTypeObj.GetCustomHeader(JctType) Or EOF(ReadUnit)
            SearchDataName = LineInput(ReadUnit)
            SearchDataName = SearchDataName.Trim
            PrintLine(FileUnit, SearchDataName)
        Loop
        ' Reaching the end means no section was found. A blank separator line is written unless
        ' the last line copied was empty, and then a new header with a count of 1 is added.
        If EOF(ReadUnit) Then
            If Not String.IsNullOrEmpty(SearchDataName) Then PrintLine(FileUnit, " ")
            PrintLine(FileUnit, AllJctTypeObj.GetCustomHeader(JctType))
            PrintLine(FileUnit, "Number= 1")
        Else
            Dim Num As Integer
            ' Consumes the old count line so that it is replaced rather than copied. A nonzero
            ' ErrorCode goes to the cleanup and message code.
            ReadNumberOfItems(ReadUnit, "Number", Num, ErrorCode, False)
            If ErrorCode Then GoTo ErrorPlaceAdd
            ' For example, a section holding 3 records is rewritten as "Number= 4".
            PrintLine(FileUnit, "Number= " & ToSTR(Num + 1))
            ' Copies the existing records unchanged, so the new record is written after them at
            ' the end of the section.
            For i = 1 To Num
                SearchDataName = LineInput(ReadUnit)
                PrintLine(FileUnit, SearchDataName.Trim)
            Next
        End If

        'Add
        If LocalCustomJctIndex = 0 Then
            NumCustomJcts += 1
            ReDim Preserve CustomJctObj(NumCustomJcts)
            CustomJctObj(NumCustomJcts) = New CustomJct
            With CustomJctObj(NumCustomJcts)
                .JctType = JctType
                .CustomName = CompName
                .DBSourceNum = DBIndex
            End With
        Else
            'Update
        End If
        ' Print writes no line end, so name, program version, data version, data-set fields and
        ' the junction data all form one line. The line is ended by the PrintLine that follows.
        Print(FileUnit, CompName & "," & AppVersion & "," & JctObj(JctIndex).JctDataVersion)
        ' Junction type 17 stores a configuration count and then one field per configuration: the
        ' built data set, or "None" when the configuration has no data-set name or no loaded set
        ' matches it.
        If JctType = 17 Then
            'Write all configs
            With JctObj(JctIndex).JPump
                Print(FileUnit, "," & ToSTR(.NumConfigs))
                'Loop through and save each config
                For i = 1 To .NumConfigs
                    With .PumpConfig(i)
                        If Not EmptyString(.RawDataFileName) Then
                            Dim DataSetIndex As Integer = RawDataManager.GetDataSetIndex(.RawDataFileName)
                            If DataSetIndex > 0 Then
                                Print(FileUnit, "," & RawDataManager.RawDataSet(DataSetIndex).BuildDataSetData(True))
                            Else
                                Print(FileUnit, ",None")
                            End If
                        Else
                            Print(FileUnit, ",None")
                        End If
                    End With
                Next
            End With
        ElseIf JctObj(JctIndex).RawDataFileName <> "None" AndAlso RawDataManager.GetDataSetIndex(JctObj(JctIndex).RawDataFileName) > 0 Then
            ' A non-pump junction carries at most one data set and records it with a count of 1. A
            ' count of 0 below means no data set follows, as when the name is blank or no loaded
            ' data set has it.
            Print(FileUnit, "," & ToSTR(1))
            Dim DataSetIndex As Integer = RawDataManager.GetDataSetIndex(JctObj(JctIndex).RawDataFileName)
            Print(FileUnit, "," & RawDataManager.RawDataSet(DataSetIndex).BuildDataSetData(True))
        Else
            Print(FileUnit, "," & ToSTR(0))
        End If
        ' Ends the record line. The blank line after it keeps records separated as the loader
        ' expects.
        PrintLine(FileUnit, JctObj(JctIndex).BuildData(True, False))
        PrintLine(FileUnit, " ")
        ' Copies the rest of the original file after the updated section.
        Do Until EOF(ReadUnit)
            SearchDataName = LineInput(ReadUnit)
            PrintLine(FileUnit, SearchDataName.Trim)
        Loop

        ' Both units must be closed before the copy so the original file can be overwritten.
        FileClose(FileUnit)
        FileClose(ReadUnit)
        'Replace file with new one
        FileCopy(NewFileName, ComponentData.DatabaseObj(DBIndex).FileName)
        Kill(NewFileName)

        'Mark modified
        ComponentData.DatabaseObj(DBIndex)(2) = 1

Exit Sub
' Reached only from the failed count read. It releases both units, rebuilds the indexes, restores
' the cursor and reports the error. The original library has not been replaced at this point.
ErrorPlaceAdd:
        FileClose(FileUnit)
        FileClose(ReadUnit)
        Call RebuildIndexes()
        Cursor.Current = Cursors.Default
        Dim MessageText As String = "Error adding custom component to library:" & vbCrLf &
            vbCrLf & ErrorToString(Err.Number)
        Call ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        ErrorCode = -1
    End Sub

    ''' <summary>
    ''' Adds the fluid as one record in the fluid section of its source library, or of the user
    ''' library when it has no source. The fluid is always added to the in-memory custom fluid list,
    ''' and the target index is written back to the caller's object. A failed count read shows a
    ''' message but returns no code to the caller.
    ''' </summary>
    Friend Sub AddCustomFluid(ByRef FluidObj As Fluid)

        'Place new custom component alphebetically, with case insensitive compare
        Dim FluidName As String = ""
        Dim i As Integer
        Dim NewFileName As String
        NewFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
        Dim FileUnit As Integer = FreeFile()
        FileOpen(FileUnit, NewFileName, OpenMode.Output)
        Dim UserDataLib As String = GetDBName(UserData_FileName, False)
        ' The user library is looked up by its name. An index of 0 leads to falling back to the
        ' user data file path.
        Dim UserLibPos As Integer = GetDBIndex(UserDataLib)
        ' Creates an empty user data file so that opening it for input below cannot fail on a
        ' missing file. An empty file then makes the loop hit end of file and start a new section.
        If Not FileExists(UserData_FileName) Then
            'Create the file
            Dim CreateUnit As Integer = FreeFile()
            FileOpen(CreateUnit, UserData_FileName, OpenMode.Output)
            FileClose(CreateUnit)
        End If
        ' A fluid already tied to a library is written back to that library instead of the user
        ' one.
        If FluidObj.DBSourceNum > 0 Then UserLibPos = FluidObj.DBSourceNum
        Dim TargetFile As String = If(UserLibPos > 0, ComponentData.DatabaseObj(UserLibPos).FileName, UserData_FileName)
        Dim ReadUnit As Integer = FreeFile()
        FileOpen(ReadUnit, TargetFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' Copies lines until the first section header is met. The header is taken from the first
        ' database object and compared without regard to case.
        While FluidName.Trim <> ComponentData.DatabaseObj(1).GetDBSectionHeader(1, False) And Not EOF(ReadUnit)
            FluidName = LineInput(ReadUnit)
            FluidName = FluidName.Trim
            PrintLine(FileUnit, FluidName)
        End While
        ' A missing section is appended with a count of 1, after a blank line if the last line
        ' copied was not empty.
        If EOF(ReadUnit) Then
            If Not String.IsNullOrEmpty(FluidName) Then PrintLine(FileUnit, " ")
            PrintLine(FileUnit, ComponentData.DatabaseObj(1).GetDBSectionHeader(1, False))
            PrintLine(FileUnit, "Number= 1")
        Else
            Dim Num As Integer
            Dim ErrorCode As Integer
            ReadNumberOfItems(ReadUnit, "Number", Num, ErrorCode, False)
            If ErrorCode Then GoTo ErrorPlaceAdd
            ' The old count is replaced. For example, 5 existing fluids become "Number= 6", and
            ' the new fluid is written after the 5 copied records.
            PrintLine(FileUnit, "Number= " & ToSTR(Num + 1))
            For i = 1 To Num
                FluidName = LineInput(ReadUnit)
                PrintLine(FileUnit, FluidName.Trim)
            Next
        End If

        'Add
        NumCustomFluids += 1
        ReDim Preserve CustomFluidObj(NumCustomFluids)
        CustomFluidObj(NumCustomFluids) = New Fluid
        With CustomFluidObj(NumCustomFluids)
            .CopyMeFromBasicData(FluidObj)
            .DBSourceNum = UserLibPos
        End With
        ' The caller's object now records the library it was written to, so a later call writes to
        ' the same file.
        FluidObj.DBSourceNum = UserLibPos
        PrintLine(FileUnit, FluidObj.BuildData(False, False))
        PrintLine(FileUnit, " ")
        Do Until EOF(ReadUnit)
            FluidName = LineInput(ReadUnit)
            PrintLine(FileUnit, FluidName.Trim)
        Loop

        FileClose(FileUnit)
        FileClose(ReadUnit)
        'Replace file with new one
        FileCopy(NewFileName, TargetFile)
        Kill(NewFileName)
        ' Makes a backup of the user data area once the new content is in place.
        Call BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
        Exit Sub

ErrorPlaceAdd:
        FileClose(FileUnit)
        FileClose(ReadUnit)
        Call RebuildIndexes()
        Cursor.Current = Cursors.Default
        Dim MessageText As String = "Error adding custom fluid to library:" & vbCrLf &
            vbCrLf & ErrorToString(Err.Number)
        Call ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub
End Module
