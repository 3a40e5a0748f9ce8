Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports System.Math
Imports System.Windows
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports RENVEVIA.FluidLibMapped
Imports RENVEVIA.FluidLibrary
Imports DevExpress.Utils.Drawing
Imports CpModDOT3
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.XtraRichEdit.Keyboard
Imports DevExpress.ClipboardSource.SpreadsheetML
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraVerticalGrid.Rows

Partial Module FileIO_Mod


    Public Sub Read_INI_WorkspacePref(ByVal SourceType As Integer)
        'this subroutine reads the preference information from the .ini file and updates the global variables

        Dim LocalString As String
        Dim LocalActionCode As Integer
        Dim LocalFileRef As Integer
        Dim LocalNumHeadingLines As Integer
        Dim LineNum As Integer
        Dim ErrLocation As String
        Dim Action As Integer
        Dim DBLocal As Integer
        Dim DBUse As Integer

        ' Section number 5 selects both the database default here and the heading looked up below.
        If SourceType = 1 Then
            'this indicates that the preferences should be read from the database
            ' use default style 
            Call GetDBDefault(5, DBUse, DBLocal)

            ' DBUse 1 reads from the database file chosen by DBLocal; 0 and 2 fall back to the INI
            ' file.
            Select Case DBUse
                Case 0, 2 'no access left, so we will just default to default style
                    SourceType = 0
                Case 1

                    Dim DBFile As String
                    DBFile = DatabaseObj(DBLocal).CheckDBFileName
                    ErrLocation = "Opening " & DBFile & " file"
                    LocalFileRef = FreeFile()
                    FileOpen(LocalFileRef, DBFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
            End Select
        End If
' This label is reached again after a database file without the section. SourceType is then 0, so
' if the INI also lacks the section this second pass ends in Err_Heading and never loops a third
' time.
NewOpen:
        If SourceType = 0 Then
            'this indicates that the preferences should be read from the .ini file


            ErrLocation = "Opening " & INI_FileName
            ' need to set the default values in case they are not in the file somehow
            Call LoadWorkspacePrefDefaults()


            LocalFileRef = FreeFile()
            FileOpen(LocalFileRef, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)


        End If

        ' read file until we find the heading
        ' if can't find heading, use default style
        Call LoadHeadingData(LocalFileRef, DatabaseObj(1).GetDBSectionHeader(5, False), LocalNumHeadingLines, False, False) 'Read in all the data for this section (can be called more then once in the file.  only needs to be called once.

        ' Heading text always comes from DatabaseObj(1), whichever file is open.
        If LocalNumHeadingLines = 0 Then
            If SourceType = 0 Then
                ErrLocation = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(5, False)
                GoTo Err_Heading
            End If
            ' the database section could not be found, so try the .ini file instead
            FileClose(LocalFileRef)
            SourceType = 0
            GoTo NewOpen
        End If

        'Now everything needed is loaded into the ModelFileData module level array.  This allows more flexibility
        'on how we load it.  Similar data to old file format (more or less), but can push data to rows (more then just the one line) to process/load data.
        'This is an integer array of data.  This means that either the data row must be parsed or we make a new procedure that will hold the data in its
        ' own integer array for this pass.  That way we do not have to parse the data strings and the information can be held in many columns.  May however be limited
        ' in total columns (256) as we mimic a spreadsheet layout.

        'Right now there are no common changes in the spreadsheet data from one data set to the next
        ' the changes are table selection, table needs, application selections determine which are used (as well as where the connection information is)
        LineNum = 0
        WorkspacePrefRead(LineNum, ErrLocation)
        ' Option Strict Off turns this And into a bitwise test of True (-1) against LineNum. The
        ' jump happens only when ErrLocation is non-empty and LineNum is nonzero, so a message
        ' with LineNum still 0 lets loading continue.
        If ((Not String.IsNullOrEmpty(ErrLocation)) And LineNum) Then
            GoTo Err_Line
        End If

        WorkspaceFlowSymbolRead(LineNum, ErrLocation)
        If ((Not String.IsNullOrEmpty(ErrLocation)) And LineNum) Then
            GoTo Err_Line
        End If

        ' need to update everywhere we access what the color are, not just update the structure or nothing will change on screen
        If EXE_Mode Then On Error Resume Next
        Call UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, Nothing, True)
        Err.Clear()

        FileClose(LocalFileRef)

        Exit Sub

Err_Heading:
Err_Line:

        ' At end of file no message is shown and defaults are not reloaded, so values read so far
        ' stay in WorkspacePref.
        If Not EOF(LocalFileRef) Then
            LocalString = "Error reading " & INI_FileName & " custom workspace preferences. "
            LocalString = LocalString & AppName & " default workspace preferences were used."
            If Not String.IsNullOrEmpty(ErrLocation) Then
                LocalString = LocalString & vbNewLine & ErrLocation
            End If
            Call ShowMessage(LocalString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' Reloading discards the values read before the failing line.
            Call LoadWorkspacePrefDefaults() ' start with those
        End If
        FileClose(LocalFileRef)

    End Sub

    Public Sub Read_INI_VisualPref(ByVal SourceType As Integer, ByVal LocalOutputUDT As VisualPrefInfo)
        'this subroutine reads the preference information from the .ini file and updates the global variables

        Dim LocalString As String
        Dim LocalFileRef As Integer
        Dim LocalNumHeadingLines As Long
        Dim ErrLocation As String
        Dim DBUse As Integer
        Dim DBLocal As Integer

        If SourceType = 1 Then
            'this indicates that the preferences should be read from the database
            ' use default style 

            Call GetDBDefault(10, DBUse, DBLocal)

            Select Case DBUse
                Case 0, 2 'no access left, so we will just default to default style
                    SourceType = 0
                Case 1
                    Dim DBFile As String
                    DBFile = DatabaseObj(DBLocal).CheckDBFileName
                    ErrLocation = "Opening " & DBFile & " file"
                    LocalFileRef = FreeFile()
                    FileOpen(LocalFileRef, DBFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

            End Select
        End If


NewOpen:
        If SourceType = 0 Then
            'this indicates that the preferences should be read from the .ini file
            ErrLocation = "Opening " & INI_FileName
            LocalFileRef = FreeFile()
            FileOpen(LocalFileRef, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
        End If

        ' read file until we find the heading
        ' if can't find heading, use default style
        Call LoadHeadingData(LocalFileRef, DatabaseObj(1).GetDBSectionHeader(10, False), LocalNumHeadingLines, False, False) 'Read in all the data for this section (can be called more then once in the file.  only needs to be called once.

        ' This is the same fallback as the workspace read: a database without the section retries
        ' the INI file once.
        If LocalNumHeadingLines = 0 Then
            If SourceType = 0 Then
                ErrLocation = "Can't find heading " & DatabaseObj(1).GetDBSectionHeader(10, False)
                GoTo Err_Heading
            End If
            ' the database section could not be found, so try the .ini file instead
            FileClose(LocalFileRef)
            SourceType = 0
            GoTo NewOpen
        End If

        ' Resetting first gives every setting not present in the section its default value.
        Call ResetVRSettings(LocalOutputUDT)
        ErrLocation = ""
        BuildVRControlData(-1, LocalOutputUDT, "", ErrLocation)

        If String.IsNullOrEmpty(ErrLocation) Then
            FileClose(LocalFileRef)
            ' exits successfully

            Exit Sub
        End If

Err_Heading:

        If Not EOF(LocalFileRef) Then
            LocalString = "Error reading " & INI_FileName & " custom visual report preferences. " &
                AppName & " default visual report preferences were used."
            If Not String.IsNullOrEmpty(ErrLocation) Then
                LocalString = LocalString & vbNewLine & ErrLocation
            End If
            Call ShowMessage(LocalString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            'already set to default
        End If
        FileClose(LocalFileRef)
        ' This runs on every failure path, so partly read visual settings never survive. At end of
        ' file it is the only recovery.
        Call ResetVRSettings(LocalOutputUDT)

        Exit Sub

    End Sub

    Public Sub SaveDBConnects(ByRef StreamWriter As StreamWriter)
        'this subroutine writes the Connect info to the .ini file

        Dim Ndx As Integer
        Dim WriteNum As Integer

        If EXE_Mode Then On Error Resume Next

        ' The count is every entry above NumStaticDatabases. Entries 1 to NumStaticDatabases are
        ' never written.
        StreamWriter.WriteLine("Number of Databases= " & NumDatabases - NumStaticDatabases)

        WriteNum = 0
        ' Three passes group entries by category: 1 first, then 2 and 3 together, then 5. WriteNum
        ' runs on across passes, so entries of category 5, 1, 2 are written as Database1 (category
        ' 1), Database2 (category 2), Database3 (category 5).
        For Ndx = NumStaticDatabases + 1 To NumDatabases
            If DatabaseObj(Ndx).DBCategory = 1 Then
                WriteNum += 1
                StreamWriter.WriteLine("Database" & ToSTR(WriteNum) & "= " & DatabaseObj(Ndx).BuildDBString)
            End If
        Next Ndx
        For Ndx = NumStaticDatabases + 1 To NumDatabases
            If DatabaseObj(Ndx).DBCategory = 2 Or DatabaseObj(Ndx).DBCategory = 3 Then
                WriteNum += 1
                StreamWriter.WriteLine("Database" & ToSTR(WriteNum) & "= " & DatabaseObj(Ndx).BuildDBString)
            End If
        Next Ndx
        For Ndx = NumStaticDatabases + 1 To NumDatabases
            If DatabaseObj(Ndx).DBCategory = 5 Then
                WriteNum += 1
                StreamWriter.WriteLine("Database" & ToSTR(WriteNum) & "= " & DatabaseObj(Ndx).BuildDBString)
            End If
        Next Ndx

    End Sub

    Public Sub SaveAddLoss(ByRef StreamWriter As StreamWriter)
        'this procedure writes the additional loss data to the .ini file


        If EXE_Mode Then On Error Resume Next


        ' The index-to-label pairing is fixed, from LossName(1) as Bends through LossName(7) as
        ' Others.
        StreamWriter.WriteLine("Bends =" & AddLossDefs.LossName(1))
        StreamWriter.WriteLine("Valves =" & AddLossDefs.LossName(2))
        StreamWriter.WriteLine("Check Valves =" & AddLossDefs.LossName(3))
        StreamWriter.WriteLine("Orifices =" & AddLossDefs.LossName(4))
        StreamWriter.WriteLine("Area Changes =" & AddLossDefs.LossName(5))
        StreamWriter.WriteLine("Entrances =" & AddLossDefs.LossName(6))
        StreamWriter.WriteLine("Others =" & AddLossDefs.LossName(7))

    End Sub

    Public Sub SaveWorkspacePref(ByRef StreamWriter As StreamWriter)
        'this procedure writes to the .ini file the workspace display preferences
        Dim LocalString As String
        Dim PrefNdx As Integer

        If EXE_Mode Then On Error Resume Next
        With WorkspacePref
            'THIS IS THE DISPLAY PREFERENCES
            StreamWriter.WriteLine("JunctionLabelColor=" & System.Drawing.ColorTranslator.ToOle(.JctLabelColor))
            StreamWriter.WriteLine("PipeLabelColor=" & System.Drawing.ColorTranslator.ToOle(.PipeLabelColor))
            StreamWriter.WriteLine("PipeColor=" & System.Drawing.ColorTranslator.ToOle(.PipeColor))
            StreamWriter.WriteLine("SelectColor=" & System.Drawing.ColorTranslator.ToOle(.SelectColor))
            'these are only listed here so that we have a place to add any additional related data in the future, aren't currently used
            StreamWriter.WriteLine("WorkspaceColor=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceBaseColor))
            StreamWriter.WriteLine("WorkspaceChildColor=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceChildColor))
            StreamWriter.WriteLine("WorkspaceGrandChildColor=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceGrandChildColor))
            StreamWriter.WriteLine("WorkspaceGen3Color=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceGen3Color))
            StreamWriter.WriteLine("WorkspaceGen4Color=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceGen4Color))
            StreamWriter.WriteLine("WorkspaceOptimizedColor=" & System.Drawing.ColorTranslator.ToOle(.WorkspaceOptimizedColor))

            StreamWriter.WriteLine("WorkspaceGridColor=" & System.Drawing.ColorTranslator.ToOle(.GridColor))

            StreamWriter.WriteLine("UndefinedColor=" & System.Drawing.ColorTranslator.ToOle(.UndefinedColor))
            StreamWriter.WriteLine("ClosedJctColor=" & System.Drawing.ColorTranslator.ToOle(.ClosedJctColor))
            StreamWriter.WriteLine("PerformanceMode=" & CBooleanWrite(.PerformanceMode))
            StreamWriter.WriteLine("GridSize=" & CStr(.GridSizeIndex))
            StreamWriter.WriteLine("GridShow=" & CBooleanWrite(.ShowGrid))
            ' grid line style with show grid off causes an error, so default to show as none would be the same
            If .ShowGrid Then
                StreamWriter.WriteLine("GridLineStyle=" & CStr(.GridLineStyle))
            Else
                If .GridLineStyle < 0 Then
                    .GridLineStyle = 0
                End If
                StreamWriter.WriteLine("GridLineStyle=" & CStr(.GridLineStyle))
            End If
            StreamWriter.WriteLine("GridOn=" & CStr(.SnapToGrid))

            StreamWriter.WriteLine("Pipe Thickness=" & CStr(.PipeLineThickness))
            StreamWriter.WriteLine("Vary Thickness=" & CStr(.VaryThickness))
            ' The four values are written row by row: (1,1), (1,2), (2,1), (2,2).
            LocalString = "Thickness Parameters=" & CDecimalWrite(ToSTR(.DiaThickValues(1, 1))) & ","
            LocalString = LocalString & CDecimalWrite(ToSTR(.DiaThickValues(1, 2))) & ","
            LocalString = LocalString & CDecimalWrite(ToSTR(.DiaThickValues(2, 1))) & ","
            LocalString = LocalString & CDecimalWrite(ToSTR(.DiaThickValues(2, 2)))
            StreamWriter.WriteLine(LocalString)
            StreamWriter.WriteLine("Thick Units=" & .DiaThickUnits)
            StreamWriter.WriteLine("Closed Pipe Style=" & CStr(.ClosedPipeStyle))
            StreamWriter.WriteLine("Junction Size=" & CStr(.JunctionIconSize))


            StreamWriter.WriteLine("Workspace Font Name=" & .WkspFont.Name)
            StreamWriter.WriteLine("Workspace Font Size=" & CDecimalWrite(CStr(.WkspFont.Size)))
            StreamWriter.WriteLine("Workspace Font Bold=" & CStr(.WkspFont.Bold))
            StreamWriter.WriteLine("Workspace Font Italic=" & CStr(.WkspFont.Italic))


            ' When the default label location is kept and IconIndex is above 1, no Workspace
            ' Labels line is written at all.
            If AllJctTypeObj IsNot Nothing Then
                If AllJctTypeObj.WSLabelDefaultLocation = False Then
                    StreamWriter.WriteLine("Workspace Labels = True")
                ElseIf Not (AllJctTypeObj.IconIndex > 1) Then
                    StreamWriter.WriteLine("Workspace Labels = " & CStr(AllJctTypeObj.CheckAndSetIconColors(0))) ' don't change from default, just in case
                End If

            End If

            StreamWriter.WriteLine("Reverse CTRL=" & CStr(.ReverseCTRL))
            StreamWriter.WriteLine("Use Shift For Labels=" & CStr(.UseShiftForLabelDrags))
            StreamWriter.WriteLine("JunctionLableLocation=" & CStr(.JctLabelLoc))
            StreamWriter.WriteLine("JunctionIconStyle=" & CStr(.JctIconStyle))


            StreamWriter.WriteLine("AutoIncPipe=" & CStr(.AutoIncPipeLabel))
            StreamWriter.WriteLine("AutoIncJct=" & CStr(.AutoIncJctLabel))
            StreamWriter.WriteLine("PipeArrow=" & CStr(.ArrowsOnPipes))
            StreamWriter.WriteLine("ReverseSelectBehavior=" & CStr(.ReverseSelectBehavior))
            StreamWriter.WriteLine("Popup=" & CBooleanWrite(.Popup))
            StreamWriter.WriteLine("AutoAdjust=" & CBooleanWrite(.AutoAdjust))
            StreamWriter.WriteLine("BackgroundPictureScaling=" & CDecimalWrite(ToSTR(.BackgroundPictureScaling)))
            StreamWriter.WriteLine("OrthogonalGridOnly=" & CStr(.PipeDrawMode))

        End With

    End Sub

    Public Sub SaveWorkspaceSymbPref(ByRef StreamWriter As StreamWriter)

        If EXE_Mode Then On Error Resume Next
        With WorkspacePref
            StreamWriter.WriteLine("Use Flow Symbols=" & CStr(.UseFlowSymbols))
            StreamWriter.WriteLine("Inflow=" & CStr(.InflowSymbol))
            StreamWriter.WriteLine("Outflow=" & CStr(.OutflowSymbol))
            StreamWriter.WriteLine("Use Closed Symbols=" & CStr(.UseClosedSymbols))
            StreamWriter.WriteLine("Show Closed Jct Border=" & CStr(.ShowClosedJctBorder))
            StreamWriter.WriteLine("Pipes=" & CStr(.ClosedPipeSymbol))
            StreamWriter.WriteLine("Junctions=" & CStr(.ClosedJctSymbol))
            StreamWriter.WriteLine("Pipe Fittings=" & CStr(.PipeFittingSymbol))
            StreamWriter.WriteLine("Transient Data=" & CStr(.TransientExistsSymbol))
            StreamWriter.WriteLine("Transient Special Con=" & CStr(.TransientSpecialConditionSymbol))
            StreamWriter.WriteLine("GSC Variable=" & CStr(.GSCVariable))
            StreamWriter.WriteLine("GSC Goal=" & CStr(.GSCGoal))
        End With

    End Sub

    Public Sub UnitPrefRead(ByRef AllRequired As Integer, ByRef ErrLocation As String, Optional ByVal OnlyResetIfSameUnitSystem As Boolean = False)
        Dim Action As Integer = 0
        Dim LocalString As String
        Dim CurrLine As Integer
        Dim ArrayNdx As Integer

        Dim LoopNdx As Integer
        ErrLocation = ""
        ' delete custom units before reading the preferences in case they changed
        Call RemoveAllCustomUnits()

        ' read the custom unit information file, just in case changes were made there
        Call ReadCustomUnits(ErrLocation)


        Call GetInputLine("Unit System", Action, LocalString, ErrLocation)
        ' AllRequired acts as a flag: when nonzero, the first missing line ends the read and keeps
        ' the ErrLocation set by GetInputLine.
        If Action = 0 And AllRequired Then Exit Sub
        ' In this mode the stored unit system must be present and equal the current one. Otherwise
        ' the rest of the section, including preferred units, is skipped and ErrLocation reports
        ' the mismatch.
        If OnlyResetIfSameUnitSystem Then
            If Action > 0 And ParameterData.UnitSystem = CInteger(LocalString, False) Then
                ' keep going
            Else
                ' reading entire unit section should fail
                ErrLocation = "Unit System does not match"
                Exit Sub
            End If
        Else
            If Action > 0 Then ParameterData.UnitSystem = CInteger(LocalString, False)
        End If
        Call GetInputLine("SI Defaults", Action, LocalString, ErrLocation)
        If Action = 0 And AllRequired Then Exit Sub
        If OnlyResetIfSameUnitSystem Then
            If Action > 0 And ParameterData.SIDefault = CBoolean(LocalString) Then
                ' keep going
            Else
                ' reading entire unit section should fail
                ErrLocation = "SI default does not match"
                Exit Sub
            End If
        Else
            If Action > 0 Then ParameterData.SIDefault = CBoolean(LocalString)
        End If

        ' if do not have unit level in preferences just leave as default
        Call GetInputLine("Unit Filter", Action, LocalString, ErrLocation)
        If Action = 0 And AllRequired Then Exit Sub
        If Action > 0 Then ParameterData.UnitFilter = CInteger(LocalString, False)

        ' if do not have unit industries preference just leave as default
        Call GetInputLine("Unit Industries", Action, LocalString, ErrLocation)
        If Action = 0 And AllRequired Then Exit Sub
        If Action > 0 Then ParameterData.UnitIndustries = ReadCSVDataToIntList(LocalString, True)

        ' if do not have preferred units just set to default
        Call GetInputLine("Preferred Units", Action, LocalString, ErrLocation)
        If Action = 0 And AllRequired Then Exit Sub
        If Action > 0 Then


            ' 45 entries fill PreferredUnits indices 0 to 44, matching the validation loop below;
            ' the two counts must change together.
            CurrLine = 45
            ErrLocation = "Preferred Units"
            GetStringArray(LocalString, 0, CurrLine, ParameterData.PreferredUnits, ArrayNdx, ErrLocation)
            ' if bad setting is passed in, set to the default
            For LoopNdx = 0 To NUM_UNITS
                ' Or does not short-circuit, so GetUnitIndex runs even for an entry already
                ' outside its family. Any entry failing either test gets the default for
                ' ParameterData.UnitSystem, which may have just been replaced from this same
                ' section.
                If Not IsUnitsInFamily(LoopNdx, ParameterData.PreferredUnits(LoopNdx)) Or GetUnitIndex(LoopNdx, ParameterData.PreferredUnits(LoopNdx)) <= 0 Then
                    ParameterData.PreferredUnits(LoopNdx) = GetDefaultUnits(LoopNdx, ParameterData.UnitSystem, False)
                End If
            Next
        End If

        ' only read one custom unit file per directory - in the master directory for standard units, in user data for custom units
        ' if have already been reset, do not do again
        Call ReadUnitConfig(ErrLocation, False)
        ' When AllRequired is 0, errors that reach this point are cleared. The mismatch messages
        ' above return earlier and are kept.
        If Not AllRequired Then ErrLocation = ""

    End Sub

    Public Sub UnitPrefRead_CustomOnly(ByRef ErrLocation As String)
        ' only read the custom unit file for the directory and don't update anything else
        Dim Action As Integer
        Dim LocalString As String
        Dim CurrLine As Integer
        Dim ArrayNdx As Integer

        Dim LoopNdx As Integer
        ErrLocation = ""
        ' delete custom units before reading the preferences in case they changed
        Call RemoveAllCustomUnits()
        Call ReadUnitConfig(ErrLocation, True)

    End Sub


    Friend Sub LoadUserUnitPrefOnly()
        ' need to load the user's unit preferences without making any other setting changes (file units during respond to fundamental unit change events)
        Dim ErrMessage As String
        Dim LocalFileRef As Integer
        Dim LocalNumHeadingLines As Integer

        ErrMessage = "Opening " & INI_FileName

        ' open file
        LocalFileRef = FreeFile()

        FileOpen(LocalFileRef, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        ' read file until we find the heading
        ' if can't find heading, something is wrong - just turn the fundamental change event off and use regular defaults behavior
        Call LoadHeadingData(LocalFileRef, DatabaseObj(1).GetDBSectionHeader(8, False), LocalNumHeadingLines, False, False) 'Read in all the data for this section (can be called more then once in the file.  only needs to be called once.

        ' With the section missing, no setting is changed.
        If LocalNumHeadingLines = 0 Then
            ' something really goofy has happend - just don't do anything
            FileClose(LocalFileRef)

        Else
            ' Passing True means preferred units are replaced only when the stored unit system and
            ' SI default match the current ones. ErrMessage is not shown to the user.
            UnitPrefRead(0, ErrMessage, True)

            FileClose(LocalFileRef)

        End If

    End Sub

    Public Sub Update_INI_Data()

        ' In EXE_Mode a failure in one writer does not stop the later ones.
        If EXE_Mode Then On Error Resume Next

        ' these should be set up to be part of the user interaction things when they change things.  This will simply write the ini file once when the
        ' user exits the program

        ' need to make sure the units file is not changed while doing the last fluid rewrite
        ' use stored fluid name list
        Call Write_INI_LastFiles()
        Call UpdateRecentFluidList()


        Call Write_INI_RecentFulids()

        Call Write_INI_GeneralPref()
        Call Write_INI_Primary()
        ' Window layout is written only when the save-on-exit menu option is checked.
        If FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked Then Call Write_INI_Layout()

        Call Write_INI_LastProtection()

    End Sub

    Public Sub Update_INI_LastFiles()
        Dim LoadIndex As Integer
        Dim ShiftIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' first make sure non-existent files don't get put back in

        Call RemoveMissingLastFiles()

        ' This comparison is also case-insensitive, and an unsaved project never enters the list.
        If Not ProjectPathName = "Untitled" Then
            'now insert the current file info

            'find out if it is already in the array

            LoadIndex = 1
            ' Option Compare Text makes this comparison case-insensitive, so a path that differs
            ' only in letter case counts as the entry already in the list. The exit check stops at
            ' 5 before LastFile(5) is read.
            Do While LastFile(LoadIndex) <> ProjectPathName
                LoadIndex = LoadIndex + 1
                If LoadIndex > 4 Then Exit Do
            Loop

            ' LoadIndex 5 means the path is not in slots 1 to 4. Slots shift down by one and slot
            ' 4 is dropped, e.g. A,B,C,D then opening E gives E,A,B,C.
            If LoadIndex > 4 Then
                'this is a new file so delete the last one
                'before inserting the new one at the top
                If Not String.IsNullOrEmpty(LastFile(3)) Then
                    LastFile(4) = LastFile(3)
                End If
                If Not String.IsNullOrEmpty(LastFile(2)) Then
                    LastFile(3) = LastFile(2)
                End If
                If Not String.IsNullOrEmpty(LastFile(1)) Then
                    LastFile(2) = LastFile(1)
                End If
            Else
                'skuffle the array down to remove the existing file
                For ShiftIndex = LoadIndex - 1 To 1 Step -1
                    ' Only slots above the match move down, e.g. A,B,C,D with C reopened becomes
                    ' C,A,B,D. Slots below the match are untouched, and a match in slot 1 shifts
                    ' nothing.
                    If Not String.IsNullOrEmpty(LastFile(ShiftIndex)) Then
                        LastFile(ShiftIndex + 1) = LastFile(ShiftIndex)
                    End If
                Next ShiftIndex
            End If
            ' After this, slot 1 always holds the current project, whether it was new or already
            ' listed.
            LastFile(1) = ProjectPathName


        End If

    End Sub

End Module
