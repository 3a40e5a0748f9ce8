Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Partial Module DBCustom_Mod

    ''' <summary>
    ''' Loads additional loss items from every database with loss data connected and tags each item
    ''' with its source index J. In EXE_Mode an error closes the current file and ends the whole
    ''' load, so later databases are not read. Otherwise errors propagate to the caller.
    ''' </summary>
    Private Sub ReadAddLosses()
        'Called by: ReadDatabases
        'Calls: ReadAddLossesInFile

        Dim AddLossNum As Integer
        Dim J As Integer
        Dim DBFileNum As Integer
        Dim LineData As String
        Dim NumberofDataLines As Integer
        Dim DataLine As Integer
        Dim ErrorCode As Integer
        Dim BypassCode As Integer


        If EXE_Mode Then On Error GoTo ErrHandler


        ' An existing manager is cleared of its database loss items and reused, not recreated.
        If AddLossMgr Is Nothing Then
            AddLossMgr = New CAddLossMgr
        Else
            AddLossMgr.ClearDBLossItems()
        End If

        AddLossMgr.SetCategoryParentMrg(AddLossMgr)

        For J = 1 To NumDatabases
            With DatabaseObj(J)
                'skip it if it doesn't have connected loss data
                If Not .IsDBFieldConnected(DBLoss) Then
                    GoTo NextJ
                End If

                DBFileNum = FreeFile()
                FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                'Additional elements
                Call FindHeading(DBFileNum, DatabaseObj(1).GetDBSectionHeader(DBLoss, False), ErrorCode, False, False)

                ' The section header text always comes from DatabaseObj(1) and is searched for in
                ' file J. A nonzero ErrorCode means file J lacks that section, so it is skipped.
                If ErrorCode = 0 Then
                    'If Heading is found, run:
                    Call ReadNumberOfItems(DBFileNum, "Number", NumberofDataLines, ErrorCode, False)

                    If ErrorCode = 0 Then
                        For DataLine = 1 To NumberofDataLines
                            LineData = LineInput(DBFileNum)

                            ' A result of 0 or less means the line produced no item, so nothing is
                            ' tagged for it.
                            AddLossNum = CType(AddLossMgr, CAddLossMgr).ParseDatabaseLineAndAdd(LineData, 1)

                            If AddLossNum > 0 Then
                                With AddLossMgr.AddLossItem(AddLossNum)
                                    .DBSourceNum = J

                                    ' Items from master or model library sources are read-only.
                                    ' Items from every other source type are editable.
                                    If DatabaseObj(J).DBSourceType = DBMaster Or DatabaseObj(J).DBSourceType = DBLibFromModel Then
                                        .ReadOnly_AddLoss = True
                                    Else
                                        .ReadOnly_AddLoss = False
                                    End If
                                End With
                            Else

                            End If
                        Next DataLine
                    End If

                End If
                FileClose(DBFileNum)

            End With
NextJ:
        Next J

        Exit Sub

ErrHandler:
        FileClose(DBFileNum)
    End Sub

    ''' <summary>
    ''' This sub has no error handler, so a failing open or read raises to the caller. Costs are
    ''' matched against PipeMaterialList, so the materials must be loaded before this runs.
    ''' </summary>
    Private Sub ReadPipeMaterialCosts()

        'The Pipe Material costs are held in a temporary array and transferred to the individual pipe items based on unit costs
        Dim DBFileNum As Integer
        Dim ErrorCode As Integer
        Dim M As Integer
        Dim J As Integer

        PipeCostDatabase = Nothing
        PipeCostDatabase = New CostMgr

        For J = 1 To NumDatabases
            With DatabaseObj(J)
                'skip it if it doesn't have connected Pipe Material cost data
                If Not .IsDBFieldConnected(12) Then
                    GoTo NextJ
                End If

                DBFileNum = FreeFile()
                Err.Clear()
                FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                If Err.Number = 0 Then
                    With PipeCostDatabase
                        .ReadAllPipeMaterialCosts(PipeMaterialList, NumberOfPipeMaterials, DatabaseObj(J).FileName, DBFileNum,
                                                  True, DatabaseObj(J).DBCategory)
                    End With
                End If
                FileClose(DBFileNum)

            End With
NextJ:
        Next J

    End Sub

    Private Sub ReadAddLossCosts()
        'This function allocates the add loss custom costs

        Dim ErrorCode As Integer
        Dim J As Integer
        Dim DBFileNum As Integer
        Dim FileName As String
        Dim CorrectVintageFile As Boolean
        Dim AddLossCustomDatabasVintage As Boolean
        Dim DimensionUnits As Boolean

        If EXE_Mode Then On Error GoTo ErrHandler

        'Read in all Add Loss Custom Costs and use to set the default unit costs for add loss items.
        AddLossCostDatabase = Nothing
        AddLossCostDatabase = New CostMgr

        For J = 1 To NumDatabases
            With DatabaseObj(J)
                'skip it if it doesn't have connected add loss cost data
                If Not .IsDBFieldConnected(DBAddLossCost) Then
                    GoTo NextJ
                End If

                DBFileNum = FreeFile()
                Err.Clear()

                ' Only master and model library databases are read, and the last argument is True
                ' only for the model library. A database of any other category is opened by
                ' neither branch, but FileClose still runs on the unused number.
                If DatabaseObj(J).DBCategory = DBMaster Then
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    If Err.Number = 0 Then
                        AddLossCostDatabase.ReadAllAddLossCosts(DatabaseObj(J).FileName, DBFileNum, True, False)
                    End If
                ElseIf DatabaseObj(J).DBCategory = DBLibFromModel Then
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    If Err.Number = 0 Then
                        AddLossCostDatabase.ReadAllAddLossCosts(DatabaseObj(J).FileName, DBFileNum, True, True)
                    End If
                End If
                FileClose(DBFileNum)

            End With
NextJ:
        Next J

        Exit Sub

ErrHandler:
        FileClose(DBFileNum)
    End Sub

    Private Sub ReadEnergyCosts()

        Dim ErrorCode As Integer
        Dim M As Integer
        Dim J As Integer
        Dim DBFileNum As Integer
        Dim UnitCostIndex As Integer
        Dim NumUnitCosts As Integer
        Dim DataCommaPosition As Integer
        Dim DataLine As String

        If EXE_Mode Then On Error GoTo ErrHandler

        EnergyCostDatabase = Nothing
        EnergyCostDatabase = New CostMgr

        For J = 1 To NumDatabases
            With DatabaseObj(J)
                'skip it if it doesn't have connected energy cost data
                If Not .IsDBFieldConnected(DBEnergyCosts) Then
                    GoTo NextJ
                End If

                DBFileNum = FreeFile()
                Err.Clear()

                ' Only DBEnergyFromModel databases supply energy costs, even when other databases
                ' report the energy field as connected.
                If DatabaseObj(J).DBCategory = DBEnergyFromModel Then
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    If Err.Number = 0 Then
                        EnergyCostDatabase.ReadAllEnergyCosts(DatabaseObj(J).FileName, DBFileNum, True, False)
                    End If
                End If
                FileClose(DBFileNum)

            End With
NextJ:
        Next J

        Exit Sub

ErrHandler:
        FileClose(DBFileNum)
    End Sub

    ''' <summary>
    ''' Costs are attached to entries of CustomJctObj, so the custom components must be loaded
    ''' before this is called. Unlike the add loss and energy readers, no category filter applies:
    ''' every database with component cost data is read.
    ''' </summary>
    Friend Sub ReadComponentCosts()
        'This function allocates the custom components to the pointer array "CustomJctObj" based on the custom name
        '(It is repeated for the default database, the shared database, or the user database).
        'Then the associated custom costs are allocated to the custom components.

        Dim ErrorCode As Integer
        Dim J As Integer
        Dim DBFileNum As Integer
        Dim FileName As String
        Dim CorrectVintageFile As Boolean
        Dim CustomCompDatabaseVintage As Boolean
        Dim DimensionUnits As Boolean

        If EXE_Mode Then On Error GoTo ErrHandler

        'Read in all Custom Component Costs and store in JctCostDatabase.
        'The JctCostDatabase will contain all the cost information from the default DB, user DBs, or shared DB.
        'This information will be set in the JctCostObj records.
        JctCostDatabase = Nothing
        JctCostDatabase = New CostMgr

        For J = 1 To NumDatabases
            With DatabaseObj(J)
                'skip it if it doesn't have connected custom component cost data
                If Not .IsDBFieldConnected(DBJctCosts) Then
                    GoTo NextJ
                End If

                DBFileNum = FreeFile()
                Err.Clear()
                FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                If Err.Number = 0 Then
                    With JctCostDatabase
                        .ReadAllJctCosts(CustomJctObj, NumCustomJcts, DatabaseObj(J).FileName, DBFileNum, True, DatabaseObj(J).DBCategory)
                    End With
                End If
                FileClose(DBFileNum)

            End With
NextJ:
        Next J

        Exit Sub

ErrHandler:
        FileClose(DBFileNum)
    End Sub

    Private Sub ReadCostScaleTablesAndMultipliers()

        'This routine reads the scale tables for the pipe cost objects and also transfer the global multipliers for user or shared DBs.

        Dim ErrorCode As Integer
        Dim M As Integer
        Dim J As Integer
        Dim DBFileNum As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        'Read in all Cost Scale Tables
        'The CostScaleDatabase will contain all the Cost Scale Table and Multiplier information from the default DB, user DBs, or shared DB
        CostScaleDatabase = Nothing
        CostScaleDatabase = New CostMgr

        ' Scale tables are read from master, model library and energy databases. J is passed as
        ' the source index, and the third argument is True only for the model library.
        For J = 1 To NumDatabases
            With DatabaseObj(J)

                If .DBCategory = DBMaster Then

                    DBFileNum = FreeFile()
                    Err.Clear()
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    If Err.Number = 0 Then
                        With CostScaleDatabase
                            .ReadAllScaleTables(DatabaseObj(J).FileName, DBFileNum, False, J)
                        End With
                    End If
                    FileClose(DBFileNum)    'For case when master fails

                ElseIf .DBCategory = DBLibFromModel Then
                    DBFileNum = FreeFile()
                    Err.Clear()
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    If Err.Number = 0 Then
                        With CostScaleDatabase
                            .ReadAllScaleTables(DatabaseObj(J).FileName, DBFileNum, True, J)
                        End With
                    End If
                    FileClose(DBFileNum)

                ElseIf .DBCategory = DBEnergyFromModel Then
                    DBFileNum = FreeFile()
                    Err.Clear()
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    If Err.Number = 0 Then
                        With CostScaleDatabase
                            .ReadAllScaleTables(DatabaseObj(J).FileName, DBFileNum, False, J)
                        End With
                    End If
                    FileClose(DBFileNum)

                End If

            End With
        Next J

        'Now go back and just read the Global Multipliers - because sometimes, the Global Multipliers are in a different file (master DB)


        For J = 1 To NumDatabases
            ' Global multipliers are read only from master databases, and only after every scale
            ' table has been read.
            With DatabaseObj(J)

                If .DBCategory = DBMaster Then
                    DBFileNum = FreeFile()
                    Err.Clear()
                    FileOpen(DBFileNum, DatabaseObj(J).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    If Err.Number = 0 Then
                        With CostScaleDatabase
                            .ReadDBGlobalMultipliers(DatabaseObj(J).FileName, DBFileNum)
                        End With
                    End If
                    FileClose(DBFileNum)
                End If

            End With
        Next J

        Exit Sub

ErrHandler:
        FileClose(DBFileNum)
    End Sub

    ''' <summary>
    ''' Returns 0 when the name is "None" or not found. When several entries share the name, the
    ''' lowest index is returned.
    ''' </summary>
    Friend Function GetCustomCompIndex(ByVal CompName As String) As Integer
        'This function gets the array index of the user customized component given the component name (sometimes only a name
        '          is available, rather than a pointer to th object).

        Dim J As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        CompName = ToUpperAFT(CompName)
        ' Option Compare Text makes this comparison case-insensitive, so the upper-cased name
        ' still equals "None".
        If CompName = "None" Then
            Exit Function
        End If

        For J = 1 To NumCustomJcts
            If ToUpperAFT(CustomJctObj(J).CustomName) = CompName Then
                GetCustomCompIndex = J
                Exit Function
            End If
        Next J
        'if the function gets to here, then the custom component name was not found.
        Exit Function

ErrHandler:
    End Function
    ''' <summary>
    ''' Returns 0 when no custom fluid has the name, and also on an error in EXE_Mode. With
    ''' duplicate names the lowest index wins.
    ''' </summary>
    Friend Function GetCustomFluidIndex(ByVal FluidName As String) As Integer
        'This function gets the array index from the custom fluid name

        Dim J As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        FluidName = ToUpperAFT(FluidName)

        For J = 1 To NumCustomFluids
            If ToUpperAFT(CustomFluidObj(J).FluidName) = FluidName Then
                GetCustomFluidIndex = J
                Exit Function
            End If
        Next J
        'if the function gets to here, then the custom fluid name was not found.
        Exit Function

ErrHandler:
    End Function

    ''' <summary>
    ''' Input reads the name as the first comma-delimited field, and LineInput takes the rest of the
    ''' same line, so each item must sit on one line. Entries are appended at index
    ''' NumTempCustomJcts, which leaves index 0 unused.
    ''' </summary>
    Friend Sub ReadCustCompTypeFromFile(ByRef FileNum As Integer, ByRef DBNum As Integer, ByRef JctType As Integer, ByRef TempCustomJct() As CustomJct, ByRef NumTempCustomJcts As Integer)
        'Called by:  ReadModelFile, ReadDatabaseFile
        'Purpose:  To read a custom junction (pipes, pumps, etc) from the database file, and store in a temporary array.
        '          DBNum is set to 0 if it is a model file header
        '          This sub will set JctType equal to the junction type.  It is set by the calling routine.
        '          It is passed by value of.

        Dim TempName As String
        Dim DataLine As String
        Dim NumberOfItems As Integer
        Dim ErrorCode As Integer
        Dim NItem As Integer

        Call ReadNumberOfItems(FileNum, "Number", NumberOfItems, ErrorCode, False)

        For NItem = 1 To NumberOfItems
            Input(FileNum, TempName)
            'INPUT- Name (string)

            'Create a new temporary custom component object.
            NumTempCustomJcts = NumTempCustomJcts + 1
            ReDim Preserve TempCustomJct(NumTempCustomJcts)
            TempCustomJct(NumTempCustomJcts) = New CustomJct

            TempCustomJct(NumTempCustomJcts).CustomName = TempName
            TempCustomJct(NumTempCustomJcts).JctType = JctType
            TempCustomJct(NumTempCustomJcts).DBSourceNum = DBNum
            DataLine = LineInput(FileNum)
            ' For model files the name is put back in front of the rest, which rebuilds the full
            ' line. Database entries keep no line.
            If DBNum = 0 Then TempCustomJct(NumTempCustomJcts).DataLine = TempName & "," & DataLine

            'If model file (DBNum = 0), cost data in this line was already read
        Next NItem

    End Sub

    ''' <summary>
    ''' Keeps, for each custom name, only the entry with the lowest DBSourceNum and removes the
    ''' rest, appending each removed one to DupNames and DupSourceFile. Only names are compared,
    ''' case-insensitively under Option Compare Text. JctType is not part of the key.
    ''' </summary>
    Friend Sub RemoveCustJctDups(ByRef NumDups As Integer, ByRef DupNames() As String, ByRef DupSourceFile() As String)
        'Upon entry:
        ' NumDups = number of duplicate junctions found so far (including the current one passed to this routine).
        ' DupNames() = previously found duplicate names (includes the name of the current dupe).
        ' DupSourceFile() = previously found duplicate source file names (includes the source file name for the current dupe).
        '   These arrays will be re-dimensioned to include the names of the duplicates from this database.

        Dim I As Integer
        Dim J As Integer
        Dim CurrentName As String
        Dim DuplicateFound As Boolean
        Dim DupCount As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        DuplicateFound = False
        DupCount = 0
        For I = 1 To NumCustomJcts
            CustomJctObj(I).Duplicate = False
        Next I

        For I = 1 To NumCustomJcts
            CurrentName = CustomJctObj(I).CustomName

            For J = I + 1 To NumCustomJcts

                If CurrentName = CustomJctObj(J).CustomName Then
                    DuplicateFound = True

                    If CustomJctObj(I).DBSourceNum < CustomJctObj(J).DBSourceNum Then
                        CustomJctObj(J).Duplicate = True
                    Else
                        CustomJctObj(I).Duplicate = True
                        Exit For 'This goes to the next I - the current I has been marked as a duplicate.
                        'To be consistent, we will purge the lowest J num
                    End If
                End If
            Next J
        Next I

        If DuplicateFound Then
            For I = 1 To NumCustomJcts

                ' Survivors shift down by the number of entries removed so far. Example: of 5
                ' entries, 2 and 4 are duplicates. Entry 3 moves to 2, entry 5 moves to 3, and the
                ' count becomes 3.
                If CustomJctObj(I).Duplicate Then
                    DupCount = DupCount + 1

                    NumDups = NumDups + 1
                    ReDim Preserve DupNames(NumDups)
                    ReDim Preserve DupSourceFile(NumDups)
                    DupNames(NumDups) = CustomJctObj(I).CustomName & " (" & JunctionTypeText(CustomJctObj(I).JctType) & ")"
                    ' The source file must be read before the slot is set to Nothing.
                    DupSourceFile(NumDups) = DatabaseObj(CustomJctObj(I).DBSourceNum).FileName
                    CustomJctObj(I) = Nothing
                ElseIf DupCount > 0 Then
                    CustomJctObj(I - DupCount) = CustomJctObj(I)
                    CustomJctObj(I) = Nothing
                End If

            Next I
            NumCustomJcts = NumCustomJcts - DupCount
            ' ReDim Preserve keeps indexes 0 to NumCustomJcts and drops the emptied tail.
            ReDim Preserve CustomJctObj(NumCustomJcts)
        End If

        Exit Sub
ErrHandler:
    End Sub


    ''' <summary>
    ''' Applies the same rule as RemoveCustJctDups to fluid names. DupNames holds the bare fluid
    ''' name without a type suffix.
    ''' </summary>
    Friend Sub RemoveCustFluidDups(ByRef NumDups As Integer, ByRef DupNames() As String, ByRef DupSourceFile() As String)
        'Upon entry:
        ' NumDups = number of duplicate fluids found so far (including the current one passed to this routine).
        ' DupNames() = previously found duplicate names (includes the name of the current dupe).
        ' DupSourceFile() = previously found duplicate source file names (includes the source file name for the current dupe).
        '   These arrays will be redimensioned to include the names of the duplicates from this database.

        Dim I As Integer
        Dim J As Integer
        Dim CurrentName As String
        Dim DuplicateFound As Boolean
        Dim DupCount As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        DuplicateFound = False
        DupCount = 0
        For I = 1 To NumCustomFluids
            CustomFluidObj(I).Duplicate = False
        Next I

        For I = 1 To NumCustomFluids
            CurrentName = CustomFluidObj(I).FluidName

            For J = I + 1 To NumCustomFluids

                If CurrentName = CustomFluidObj(J).FluidName Then
                    DuplicateFound = True

                    If CustomFluidObj(I).DBSourceNum < CustomFluidObj(J).DBSourceNum Then
                        CustomFluidObj(J).Duplicate = True
                    Else
                        CustomFluidObj(I).Duplicate = True
                        Exit For 'This goes to the next I - the current I has been marked as a duplicate.
                        'To be consistent, we will purge the lowest J num
                    End If
                End If
            Next J
        Next I

        If DuplicateFound Then
            For I = 1 To NumCustomFluids

                If CustomFluidObj(I).Duplicate Then
                    DupCount = DupCount + 1
                    NumDups = NumDups + 1
                    ReDim Preserve DupNames(NumDups)
                    ReDim Preserve DupSourceFile(NumDups)
                    DupNames(NumDups) = CustomFluidObj(I).FluidName
                    DupSourceFile(NumDups) = DatabaseObj(CustomFluidObj(I).DBSourceNum).FileName
                    CustomFluidObj(I) = Nothing
                ElseIf DupCount > 0 Then
                    CustomFluidObj(I - DupCount) = CustomFluidObj(I)
                    CustomFluidObj(I) = Nothing
                End If
            Next I
            NumCustomFluids = NumCustomFluids - DupCount
            ReDim Preserve CustomFluidObj(NumCustomFluids)
        End If

        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Rewrites database DBIndex through a temp file, renaming every fluid line whose first field
    ''' equals OldFluidName. The section is located by the header from
    ''' DatabaseObj(1).GetDBSectionHeader(1, False). ErrorCode is 0 on success and -1 when the
    ''' header or the count is missing. There is no On Error here, so exceptions from the file calls
    ''' propagate without reaching ErrHandler.
    ''' </summary>
    Friend Sub ChngCstmFluidName(ByRef DBIndex As Integer, ByVal OldFluidName As String, ByVal NewFluidName As String, ByRef ErrorCode As Integer)
        Dim DBFileNum As Integer
        Dim DBTempFileNum As Integer
        Dim DataLine As String
        Dim TempFileName As String
        Dim SectHeader As String
        Dim I As Integer
        Dim J As Integer
        Dim NumFluids As Integer
        Dim FluidName As String
        Dim StartSub As Integer
        Dim SepVal As Integer = 0
        Dim NumChars As Integer
        Dim TempCustomFluidIndex As Integer

        TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)

        DBTempFileNum = FreeFile()
        FileOpen(DBTempFileNum, TempFileName, OpenMode.Output)

        DBFileNum = FreeFile()
        'As a precaution only
        FileOpen(DBFileNum, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        DataLine = ""
        ' Lines up to and including the header are copied trimmed. Trimming matters for the
        ' equality test, which is case-insensitive under Option Compare Text.
        While DataLine <> DatabaseObj(1).GetDBSectionHeader(1, False) And Not EOF(DBFileNum)
            DataLine = LineInput(DBFileNum)
            DataLine = DataLine.Trim()
            PrintLine(DBTempFileNum, DataLine)
        End While

        ' End of file here also occurs when the header is the last line, since no count can follow
        ' it.
        If EOF(DBFileNum) Then
            'If we haven't found the "Fluid ID" section header, there is a problem. This should never happen
            GoTo ErrHandler
        End If

        Call ReadNumberOfItems(DBFileNum, "Number", NumFluids, ErrorCode, False)
        If ErrorCode <> 0 Then GoTo ErrHandler
        ' The count line is regenerated in "Number= n" form rather than copied.
        PrintLine(DBTempFileNum, "Number= " & ToSTR(NumFluids))

        For I = 1 To NumFluids
            DataLine = LineInput(DBFileNum)
            StartSub = 1
            Call GetStringData(DataLine, StartSub, CType(SepVal, SepTypeEnum), FluidName, NumChars, True)

            ' The match is case-insensitive under Option Compare Text. The replacement keeps
            ' everything after the first OldFluidName.Length characters, which assumes the name
            ' starts the line.
            If FluidName <> OldFluidName Then
                'Write out the old data line
                PrintLine(DBTempFileNum, DataLine.Trim())
            Else
                'Write out a new data line with the new name. Note that we do not update the object data at this point!
                PrintLine(DBTempFileNum, NewFluidName & DataLine.Substring(If(String.IsNullOrEmpty(OldFluidName), 0, OldFluidName.Length)))
            End If
        Next I

        'copy the rest of the section to the temp file
        While Not EOF(DBFileNum)
            DataLine = LineInput(DBFileNum)
            PrintLine(DBTempFileNum, DataLine.Trim())
        End While
        ' The temp file is closed before FileCopy so its contents are complete. FileCopy then
        ' overwrites the database file.
        FileClose(DBTempFileNum)
        FileClose(DBFileNum)

        'Finally copy the temp file and kill it...
        FileCopy(TempFileName, DatabaseObj(DBIndex).FileName)
        Kill(TempFileName)
        ' A backup is made only for source type 2.
        If DatabaseObj(DBIndex).DBSourceType = 2 Then Call BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)

        'Update the Custom Fluid objects for "User Defined" fluids
        TempCustomFluidIndex = GetCustomFluidIndex(OldFluidName)
        ' The in-memory object is renamed only after the file has been replaced. If no loaded
        ' fluid has OldFluidName, only the file changes.
        If TempCustomFluidIndex > 0 Then
            CustomFluidObj(TempCustomFluidIndex).FluidName = NewFluidName
        End If

        ErrorCode = 0
        Exit Sub

ErrHandler:
        FileClose(DBTempFileNum)
        FileClose(DBFileNum)
        ' Outside EXE_Mode the debugger stops here before ErrorCode is set.
        If Not EXE_Mode Then System.Diagnostics.Debugger.Break()
        ErrorCode = -1
    End Sub

End Module
