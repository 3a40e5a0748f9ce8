' Loads saved user preferences into application state, reading each section from the shared INI
' file or, where a database default says so, from that database's own file. Each routine takes a
' FreeFile number, opens the file for shared input, and finds its section with LoadHeadingData, or
' with a line scan for local iteration. It then calls a section reader while the file is still
' open and closes the file afterward. Most routines pick the source, fall back to the INI file
' when the heading is absent, run the reader, and on failure reload defaults and show a message.
' Option Compare Text makes every string comparison here case-insensitive, including heading
' matches.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module FileIO_Mod
    ''' <summary>
    ''' Fills RecentFluidList from the "[Recent Fluids]" section, one record per RecentN key. When
    ''' RecentFluidVersion is above zero, each line carries a fluid database type after the name and
    ''' six more numeric fields after the temperature units. Older lines hold only name, pressure,
    ''' pressure units, temperature and temperature units, and the missing fields get fixed values.
    ''' </summary>
    Public Sub Read_INI_RecentFluids()
        Dim ValueType, Position As Integer
        Dim Heading As String
        Dim iFileNum As Integer
        Dim iTotalHeadings As Integer
        Dim Value As String
        Dim tValue As String
        Dim SepType As Integer
        Dim iStatus As Integer
        Dim stringValue As String
        Dim singleValue As Single
        Dim integerValue As Integer
        Dim longValue As Long
        Dim I As Integer
        ' Stays 0 when the RecentFluidVersion key is missing, so an absent key selects the older
        ' record layout.
        Dim intVersionNum As Integer = 0

        ' Any exception while opening or parsing ends the read silently after closing the file;
        ' entries already filled keep their values and later ones stay at their defaults.
        Try
            iFileNum = FreeFile()
            FileOpen(iFileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

            Heading = "[Recent Fluids]"
            ' iTotalHeadings reports whether the section was found; GetInputLine takes no file
            ' number, so it works from what this call loaded and must come after it.
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)

            If iTotalHeadings > 0 Then
                Heading = "RecentFluidVersion"
                GetInputLine(Heading, ValueType, Value, tValue)
                ' ValueType above zero is the only test that a key was present; otherwise Value is
                ' ignored.
                If ValueType > 0 Then intVersionNum = CInteger(Value, False)

                Heading = "NumRecentFluids"
                GetInputLine(Heading, ValueType, Value, tValue)
                If ValueType > 0 Then
                    NumRecentFluids = CInteger(Value, False)
                    ' The array is sized 0 to NumRecentFluids and filled from index 1, so slot 0
                    ' stays unused; with NumRecentFluids = 3 there are four elements and keys
                    ' Recent1 to Recent3 are read. A count of 0 gives a one-element array and
                    ' skips the loop.
                    ReDim RecentFluidList(NumRecentFluids)

                    ' A missing RecentN key leaves that entry at default values rather than
                    ' shortening the list.
                    For I = 1 To NumRecentFluids
                        Heading = "Recent" & I.ToString
                        GetInputLine(Heading, ValueType, Value, tValue)

                        If ValueType > 0 Then
                            ' Position and SepType are shared by every Get...Data call on this
                            ' line, so fields must be read in exactly the stored order; inserting
                            ' or reordering a read shifts every later field.
                            Position = 1
                            SepType = 0
                            GetStringData(Value, Position, SepType, stringValue, iStatus, True)
                            RecentFluidList(I).Name = stringValue
                            ' The database type field exists only in versioned lines; older lines
                            ' are assigned type 1.
                            If intVersionNum > 0 Then
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).FluidDBType = integerValue
                            Else
                                RecentFluidList(I).FluidDBType = 1
                            End If
                            GetSingleData(Value, Position, SepType, singleValue, iStatus)
                            RecentFluidList(I).Pressure = singleValue
                            GetStringData(Value, Position, SepType, stringValue, iStatus, True)
                            RecentFluidList(I).PressureUnits = stringValue
                            GetSingleData(Value, Position, SepType, singleValue, iStatus)
                            RecentFluidList(I).Temperature = singleValue
                            GetStringData(Value, Position, SepType, stringValue, iStatus, True)
                            RecentFluidList(I).TemperatureUnits = stringValue
                            If intVersionNum > 0 Then
                                GetLongData(Value, Position, SepType, longValue, iStatus)
                                RecentFluidList(I).FluidIR = longValue
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).IsMixture = integerValue
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).MassMoleFlag = integerValue
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).Phase = integerValue
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).Accuracy = integerValue
                                GetIntegerData(Value, Position, SepType, integerValue, iStatus)
                                RecentFluidList(I).ModelHT = integerValue
                            Else
                                ' Old-format lines have none of these fields, so MassMoleFlag is
                                ' set to 1 and the others to 0.
                                RecentFluidList(I).FluidIR = 0
                                RecentFluidList(I).IsMixture = 0
                                RecentFluidList(I).MassMoleFlag = 1
                                RecentFluidList(I).Phase = 0
                                RecentFluidList(I).Accuracy = 0
                                RecentFluidList(I).ModelHT = 0
                            End If
                            ' RightX is given Value and Position - 1, so the stored FluidString
                            ' depends on how far the preceding reads advanced Position.
                            stringValue = RightX(Value, Position - 1)
                            RecentFluidList(I).FluidString = stringValue
                        End If
                    Next I
                End If
            End If

            FileClose(iFileNum)
        Catch ex As Exception
            ' Closing on the error path as well releases the FreeFile number.
            FileClose(iFileNum)
        End Try

    End Sub

    ''' <summary>
    ''' Loads model data preferences for section number 9. With SourceType 1, GetDBDefault picks
    ''' where the section lives: DBType 1 reads that database's file, while 0 or 2 switch to the INI
    ''' file. The same number must be passed to GetDBSectionHeader so the heading matches the
    ''' section.
    ''' </summary>
    Public Sub Read_INI_MDPref(ByVal SourceType As Integer)

        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer
        Dim DBFileName As String

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(9, DBType, DBIndex)
            ' Only DBType 1 opens a file here; the loop below then searches that file through
            ' iFileNum.
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    DBFileName = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        ' Runs at most twice: a database file without the heading is closed and SourceType becomes
        ' 0, so the second pass opens and searches the INI file. A missing heading in the INI file
        ' ends the loop with iTotalHeadings still 0.
        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            ' The header text always comes from DatabaseObj(1), whichever file is open.
            Heading = DatabaseObj(1).GetDBSectionHeader(9, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            ' A found heading ends the loop with the file still open for the reader.
            If iTotalHeadings <> 0 Then Exit Do
            If SourceType = 0 Then
                tStatusString = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(9, False)
                Exit Do
            End If
            ' Reached only when the database file lacked the heading; closing it first frees the
            ' number before FreeFile is called again.
            FileClose(iFileNum)
            SourceType = 0
        Loop

        If iTotalHeadings <> 0 Then
            iErr = 0
            ' Defaults are loaded immediately before MDPrefRead, so the reader starts from default
            ' values.
            LoadMDDefaults()
            MDPrefRead(iErr, tStatusString, appNumbers.appNumberCurrent, 0)
            ' Under Option Strict Off a true Boolean converts to -1, so the test is (0 And iErr) =
            ' 0 when tStatusString is empty and (-1 And iErr) = 0, that is iErr = 0, otherwise.
            ' Example: status "x" with iErr 2 gives -1 And 2 = 2, so control falls to the error
            ' path; an empty status returns whatever iErr holds.
            If ((Not String.IsNullOrEmpty(tStatusString)) And iErr) = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
        End If

        'If there was an error, use defaults and alert user
        If Not EOF(iFileNum) Then
            ' Reached only when the file is not at its end; defaults are reloaded below in either
            ' case.
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " custom model data preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default model data preferences were used."

            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        FileClose(iFileNum)
        ' Loading defaults again means a failed or missing section leaves model data at defaults.
        LoadMDDefaults()

    End Sub

    ''' <summary>
    ''' Scans the INI file line by line for the section heading instead of using LoadHeadingData,
    ''' then hands the open file number to LocalIterationPreferenceRead.
    ''' </summary>
    Public Sub Read_INI_LocalIterationPreferences()
        Dim Heading As String
        Dim ErrString As String

        Dim I As Integer
        I = FreeFile()

        ' Runs before the file is read, so these values stand when the section is absent or
        ' unreadable; the same call is repeated on the failure path.
        SOLVMOD2.SetLocalIterationVars(2, -1, True)
        FileOpen(I, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

        'Find iteration heading
        Heading = ""
        ' Each pass reads one full line; with Option Compare Text, "[local iteration preferences]"
        ' also stops the scan.
        Do Until Heading = "[Local Iteration Preferences]" Or EOF(I)
            Heading = LineInput(I)
        Loop

        ' A heading that is the file's last line leaves EOF true, so it is handled like a missing
        ' section.
        If Not EOF(I) Then
            'Read iteration preferences
            LocalIterationPreferenceRead(I)

            FileClose(I)
            Exit Sub
        End If

        'if there was an error, use defaults
        If Not EOF(I) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " iteration preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default output preferences were used."

            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        SOLVMOD2.SetLocalIterationVars(2, -1, True)
        FileClose(I)
    End Sub

    ''' <summary>
    ''' Loads output preferences for section number 4 into the caller's OutputStyle, which is passed
    ''' ByRef and changed in place; source choice and fallback work as in Read_INI_MDPref.
    ''' </summary>
    Public Sub Read_INI_OutputPref(ByVal SourceType As Integer, ByRef LocalOutputUDT As OutputStyle)

        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer
        Dim DBFileName As String

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(4, DBType, DBIndex)
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    DBFileName = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            Heading = DatabaseObj(1).GetDBSectionHeader(4, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            If iTotalHeadings <> 0 Then Exit Do
            If SourceType = 0 Then
                tStatusString = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(4, False)
                Exit Do
            End If
            FileClose(iFileNum)
            SourceType = 0
        Loop

        If iTotalHeadings <> 0 Then
            iErr = 0
            ' The caller's structure is reset to defaults for both object types before
            ' BuildOutputData fills it from the section.
            LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeBoth, True)
            BuildOutputData(-1, LocalOutputUDT, tStatusString)
            ' Same success test as in Read_INI_MDPref.
            If ((Not String.IsNullOrEmpty(tStatusString)) And iErr) = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
        End If

        'If there was an error, use defaults and alert user
        If Not EOF(iFileNum) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " custom output preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default output preferences were used."

            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        ' On failure the caller's structure is reset to defaults again, replacing any values
        ' BuildOutputData set.
        LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeBoth, True)
        FileClose(iFileNum)

    End Sub

    ''' <summary>
    ''' Loads Toolbox preferences for section number 6. LoadToolboxPrefDefaults runs only when the
    ''' INI file is opened, so a read from a database file starts from the current settings, and the
    ''' failure path does not reload defaults.
    ''' </summary>
    Public Sub Read_INI_ToolboxPref(ByVal SourceType As Integer)
        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(6, DBType, DBIndex)
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    Dim DBFileName As String = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                ' Runs on each INI pass, including the fallback pass after a database file lacked
                ' the heading.
                LoadToolboxPrefDefaults(Color.Empty)
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            Heading = DatabaseObj(1).GetDBSectionHeader(6, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            If iTotalHeadings <> 0 Then Exit Do
            If SourceType = 0 Then
                tStatusString = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(6, False)
                Exit Do
            End If
            FileClose(iFileNum)
            SourceType = 0
        Loop

        If iTotalHeadings <> 0 Then
            iErr = 0
            ToolboxPrefRead(iErr, tStatusString)
            If ((Not String.IsNullOrEmpty(tStatusString)) And iErr) = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
        End If

        'If there was an error, use defaults and alert user
        If Not EOF(iFileNum) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " custom Toolbox preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default Toolbox preferences were used."
            ' The reader's status text is appended on its own line so the message shows the
            ' specific problem.
            If Not String.IsNullOrEmpty(tStatusString) Then
                ErrString = ErrString & vbCrLf & tStatusString
            End If
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' Runs only when the message was shown, after the user dismisses it.
            ArrangeWorkspaceToolbox()
        End If

        FileClose(iFileNum)

    End Sub

    ''' <summary>
    ''' Loads parameter preferences for section number 7; defaults are loaded just before
    ''' ParamPrefRead and again on failure, with the same source choice and success test as
    ''' Read_INI_MDPref.
    ''' </summary>
    Public Sub Read_INI_ParameterPref(ByVal SourceType As Integer)

        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(7, DBType, DBIndex)
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    Dim DBFileName As String = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            Heading = DatabaseObj(1).GetDBSectionHeader(7, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            If iTotalHeadings <> 0 Then Exit Do
            If SourceType = 0 Then
                tStatusString = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(7, False)
                Exit Do
            End If
            FileClose(iFileNum)
            SourceType = 0
        Loop

        If iTotalHeadings <> 0 Then
            iErr = 0
            LoadParamPrefDefaults()
            ParamPrefRead(iErr, tStatusString)
            If ((Not String.IsNullOrEmpty(tStatusString)) And iErr) = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
        End If

        'If there was an error, use defaults and alert user
        If Not EOF(iFileNum) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " custom parameter preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default parameter preferences were used."
            If Not String.IsNullOrEmpty(tStatusString) Then
                ErrString = ErrString & vbCrLf & tStatusString
            End If

            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        LoadParamPrefDefaults()
        FileClose(iFileNum)

    End Sub

    ''' <summary>
    ''' Loads Fitting &amp; Losses favorites for section number 22. There are no default favorites:
    ''' the list is cleared before reading and cleared again on failure, so a failed read leaves it
    ''' empty.
    ''' </summary>
    Public Sub Read_INI_FittingAndLossesFavorites(ByVal SourceType As Integer)
        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(22, DBType, DBIndex)
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    Dim DBFileName As String = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            Heading = DatabaseObj(1).GetDBSectionHeader(22, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            If iTotalHeadings <> 0 Then Exit Do
            If SourceType = 0 Then
                tStatusString = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(22, False)
                Exit Do
            End If
            FileClose(iFileNum)
            SourceType = 0
        Loop

        If iTotalHeadings <> 0 Then
            iErr = 0
            AddLossMgr.ClearAllFavorties()
            FittingAndLossesFavoriteRead(iErr, tStatusString)
            If ((Not String.IsNullOrEmpty(tStatusString)) And iErr) = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
        End If

        'If there was an error, use defaults and alert user
        If Not EOF(iFileNum) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " Fitting & Losses favorites. "
            If Not String.IsNullOrEmpty(tStatusString) Then
                ErrString = ErrString & vbCrLf & tStatusString
            End If
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        AddLossMgr.ClearAllFavorties()
        FileClose(iFileNum)

    End Sub

    ''' <summary>
    ''' Loads unit preferences for section number 8. A missing heading in the INI file returns
    ''' quietly with the defaults loaded on that pass, and success is judged only by an empty
    ''' tStatusString, without iErr.
    ''' </summary>
    Public Sub Read_INI_UnitPref(ByVal SourceType As Integer)
        Dim tStatusString As String
        Dim ErrString As String
        Dim Heading As String
        Dim iTotalHeadings As Integer
        Dim iFileNum As Integer
        Dim iErr As Integer
        Dim DBFileName As String

        If SourceType = 1 Then
            Dim DBType As Integer
            Dim DBIndex As Integer
            GetDBDefault(8, DBType, DBIndex)
            Select Case DBType
                Case 0, 2
                    SourceType = 0
                Case 1
                    DBFileName = DatabaseObj(DBIndex).CheckDBFileName()
                    tStatusString = "Opening " & DBFileName & " file"
                    iFileNum = FreeFile()
                    FileOpen(iFileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If

        Do
            If SourceType = 0 Then
                tStatusString = "Opening " & GlobalDeclarations.INI_FileName
                ' Loaded each time the INI file is opened, so defaults are in place if the method
                ' returns early below.
                LoadUnitPrefDefaults()
                iFileNum = FreeFile()
                FileOpen(iFileNum, GlobalDeclarations.INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End If
            Heading = DatabaseObj(1).GetDBSectionHeader(8, False)
            LoadHeadingData(iFileNum, Heading, iTotalHeadings, False, False)
            If iTotalHeadings <> 0 Then Exit Do
            ' No message is shown for a missing INI section; the file is closed and the defaults
            ' stay.
            If SourceType = 0 Then
                FileClose(iFileNum)
                Exit Sub
            End If
            FileClose(iFileNum)
            SourceType = 0
        Loop

        iErr = 0
        ' Reached only with the heading found, since every other way out of the loop has returned.
        UnitPrefRead(iErr, tStatusString, False)

        'Read the files and exit if there was no error.
        If String.IsNullOrEmpty(tStatusString) Then
            FileClose(iFileNum)
            Exit Sub
        End If

        ' The message is shown only when the file is not at its end, with the reader's status text
        ' on its own line.
        If Not EOF(iFileNum) Then
            ErrString = "Error reading " & GlobalDeclarations.INI_FileName & " custom unit preferences. "
            ErrString = ErrString & GlobalDeclarations.AppName & " default unit preferences were used."
            If (Not String.IsNullOrEmpty(tStatusString)) Then
                ErrString = ErrString & vbCrLf & tStatusString
            End If

            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

        End If
        ' Reloaded after any failure, replacing values UnitPrefRead may have set.
        LoadUnitPrefDefaults()

        FileClose(iFileNum)

    End Sub


End Module
