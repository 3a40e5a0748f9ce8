' Reads the library-connection and toolbox sections of a preferences or project input, then lays
' out the workspace toolbox from the result. DBConnectRead rebuilds the DatabaseObj array. It
' keeps the static libraries in the first slots, then resolves each listed library against
' existing entries, installed pipe material libraries, the database search folders or known
' libraries, and registers newly found files through AddFilesToDatabaseLib. ToolboxPrefRead fills
' ToolboxData from parallel integer lists aligned with tool numbers, and ArrangeWorkspaceToolbox
' orders FORMWorkspace's toolbox buttons by each tool's Position. Both readers pull named lines
' through GetInputLine and set ErrLocation when they fail. Option Compare Text makes every String
' = comparison in this module ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Drawing.Image
Imports DevExpress.XtraRichEdit.Import.Doc
Imports DevExpress.XtraCharts
Imports System.Text
Imports System.IO
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Utils
Partial Module FileIO_Mod

    ''' <summary>
    ''' A nonzero AllRequired makes a missing count or Database line fatal. ErrLocation is cleared
    ''' on entry and set to a section name only when the error path runs.
    ''' </summary>
    Public Sub DBConnectRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)

        Dim FileName As String
        Dim DBDesc As String
        Dim FullFileName As String
        Dim dbindex As Integer
        Dim found As Boolean
        Dim theinputstr As String
        Dim numberOfDBs2Read As Integer
        Dim newindex As Integer
        Dim Msg As New System.Text.StringBuilder
        Dim DB As DatabaseObject

        ' In EXE_Mode, errors in the setup calls below are skipped. The handler installed at
        ' BeginPrefRead replaces this before any input line is read.
        If EXE_Mode Then On Error Resume Next


        Dim i As Integer
        Dim fileCount As Integer = 0
        Dim files2AddPath() As String
        Dim files2AddDescription() As String
        Dim files2AddCategory() As DatabaseObject.dbcategoryEnum
        Dim files2AddParentFileName() As String
        Dim files2AddParentDesc() As String
        Dim i2 As Integer

        Dim nonStaticDatabasesFound As Integer
        Dim q As Integer
        Dim locationIndex As Integer
        Dim loc As Integer

initialization:

        dbindex = 0
        ErrLocation = ""

        'Setup default Databases
        'Note that Static databases are always the first "NumStaticDatabases" slots of array DatabaseObj
        SetStaticDatabases()
        ' Saved so the trim after the loop can compare against the static entries plus the
        ' requested ones.
        NumStaticDatabases = NumDatabases

        Dim PipeMaterialDBs As Integer
        Dim PipeMaterialDBs_FullPath() As String
        Dim PipeMaterialDBs_Desc() As String
        Dim PipeMaterialDBs_SourceType() As DatabaseObject.dbsourcetypeEnum
        Dim CheckThese() As Boolean
        ' Fills 1-based arrays of installed pipe material libraries. They are used to resolve
        ' listed descriptions and, if no material library ends up connected, to connect one
        ' through SetPipeMaterialDBConnect.
        FindMaterialDBs(PipeMaterialDBs, PipeMaterialDBs_FullPath, PipeMaterialDBs_Desc, PipeMaterialDBs_SourceType, CheckThese)

        'Block this function to avoid on error resume next in subs
BeginPrefRead:
        On Error GoTo dbreaderrorhere

        'Number of Databases
        GetInputLine("Number of Databases", dbindex, theinputstr, ErrLocation)
        ' Comparison binds tighter than And, so a nonzero AllRequired with a missing line (dbindex
        ' 0) jumps to the error path. With AllRequired 0, a missing count leaves numberOfDBs2Read
        ' at 0 and no library lines are read.
        If AllRequired And dbindex = 0 Then GoTo dbreaderror

        If (dbindex > 0) Then
            numberOfDBs2Read = CInteger(theinputstr, False)
            ' Grows the array for the worst case, where every listed library becomes a new slot.
            ' For example, 3 static plus 4 listed gives an upper bound of 7; the surplus is
            ' trimmed after the loop.
            ReDim Preserve DatabaseObj(numberOfDBs2Read + NumDatabases)
        End If

        For q = 1 To numberOfDBs2Read

            DB = Nothing

            ' Lines are keyed Database1, Database2 and so on, up to the count just read.
            DBDesc = "Database" & ToSTR(q)
            GetInputLine(DBDesc, dbindex, theinputstr, ErrLocation)
            If AllRequired And dbindex = 0 Then GoTo dbreaderror
            If (dbindex > 0) Then
                DB = New DatabaseObject
                'Shouldn't be any quotes in the description
                DB.ParseDBInfo(theinputstr, "", False)

                'NOTE 082010
                'The base description has quotes around the description.
                'Why do they get there?
                'Checking in DTp they don't have them

                'Check if DB already in DatabaseObj
                found = True
                ' newindex records which existing or material entry matched; 0 means nothing has
                ' matched yet.
                newindex = 0
                ' The first match wins. A matched entry is re-parsed in place and keeps its
                ' current file name, so repeating an already connected library adds no slot.
                For i = 1 To NumDatabases
                    'do not add a database read in from file that is the same
                    'as a database description
                    If DB.Description = DatabaseObj(i).Description Then
                        newindex = i
                        Exit For
                    End If
                Next i
                If newindex > 0 Then
                    DatabaseObj(newindex).ParseDBInfo(theinputstr, DatabaseObj(newindex).FileName, False)
                Else
                    ' Second chance: a description equal to an installed pipe material library is
                    ' connected as a new slot using that library's full path. newindex then points
                    ' at the new slot, so the general branch below is skipped.
                    For i = 1 To PipeMaterialDBs
                        If DB.Description = PipeMaterialDBs_Desc(i) Then
                            newindex = i
                            Exit For
                        End If
                    Next i

                    If newindex > 0 Then
                        NumDatabases = NumDatabases + 1
                        DatabaseObj(NumDatabases) = New DatabaseObject
                        DatabaseObj(NumDatabases).ParseDBInfo(theinputstr, PipeMaterialDBs_FullPath(newindex), False)
                        newindex = NumDatabases
                    End If


                    If newindex = 0 Then
                        'Add new value
                        If (Not DBExists(DB.Description)) And (DB.DBCategory <> DatabaseObject.dbcategoryEnum.dbcategoryGeneratedResults) Then
                            ' Reset so that only the folder search below decides whether the file
                            ' is available.
                            found = False
                            loc = 1 'if no project opened then skip past project folder looking for database
                            'Databases stored in Project path are not viewed after
                            'being connected because they can also be Scenario based DBs
                            'Check for Databases in current Project folder
                            If Not EmptyString(ProjectPathName) Then
                                'Add project path to DatabaseLocations
                                ReDim Preserve GeneralPref.DatabaseLocations(GeneralPref.NumDatabaseLocations)
                                ' Slot 0 of DatabaseLocations is reserved for the current project
                                ' folder and is refreshed on each search. With no project open,
                                ' the search starts at slot 1 instead.
                                GeneralPref.DatabaseLocations(0) = GetDir(ProjectPathName, False)
                                loc = 0
                            End If
                            ' Folders are tried in index order, and the first one holding
                            ' DB.FileName wins. Slots that are Nothing are skipped.
                            For locationIndex = loc To GeneralPref.NumDatabaseLocations
                                If Not GeneralPref.DatabaseLocations(locationIndex) Is Nothing Then
                                    FullFileName = GeneralPref.DatabaseLocations(locationIndex) & "\" & DB.FileName
                                    If FileExists(FullFileName) Then
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If found Then
                                ' Parallel 1-based arrays collect the libraries to register after
                                ' the loop; slot 0 is never filled.
                                fileCount += 1
                                ReDim Preserve files2AddPath(fileCount)
                                ReDim Preserve files2AddDescription(fileCount)
                                ReDim Preserve files2AddCategory(fileCount)
                                ReDim Preserve files2AddParentFileName(fileCount)
                                ReDim Preserve files2AddParentDesc(fileCount)
                                files2AddPath(fileCount) = FullFileName
                                files2AddDescription(fileCount) = DB.Description
                                If DB.DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryEngineering Then
                                    files2AddCategory(fileCount) = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
                                ElseIf DB.DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost Then
                                    files2AddCategory(fileCount) = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost
                                Else
                                    ' Other categories are classed by the resolved path: a path
                                    ' containing .mcd becomes means cost data, anything else
                                    ' becomes cost. String.IndexOf is case-sensitive and
                                    ' unaffected by Option Compare Text. Only these two categories
                                    ' record a parent file name and description.
                                    If FullFileName.IndexOf(".mcd") >= 0 Then
                                        files2AddCategory(fileCount) = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData
                                    Else
                                        files2AddCategory(fileCount) = DatabaseObject.dbcategoryEnum.dbcategoryCost
                                    End If
                                    files2AddParentFileName(fileCount) = DB.DBParentFileName
                                    files2AddParentDesc(fileCount) = DB.DBParentDesc
                                End If
                                ' The library is connected now, although it is registered with the
                                ' library list only after the loop.
                                NumDatabases = NumDatabases + 1
                                DatabaseObj(NumDatabases) = New DatabaseObject
                                DatabaseObj(NumDatabases).ParseDBInfo(theinputstr, FullFileName, False)
                            Else
                                Msg.Clear()
                                Msg.Append(DB.Description)
                                Msg.Append(" - is not an available library.")
                                Msg.AppendLine(" Could not connect to library.")
                                ' The hint about setting a User Default is added only for an
                                ' untitled project.
                                If ToUpperAFT(ProjectName) = "UNTITLED" Then
                                    Msg.AppendLine()
                                    Msg.Append("To eliminate this warning message")
                                    Msg.Append(" set a new User Default on the Library Browser in the Library Manager window.")
                                End If
                                ShowMessage(Msg.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            End If
                        Else
                            ' Reached when the description is already a known library or the
                            ' library holds generated results. Its path then comes from the
                            ' current scenario or from GetDBFileName rather than from a folder
                            ' search.
                            If DB.DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryGeneratedResults Then
                                If ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).KBaseOutputFileName = DB.FileName Then
                                    FullFileName = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).KBaseOutputFileNameFullPath
                                Else
                                    'This fixes a problem in older versions where the scenario database name was not correct.
                                    'Used to add the database name of the current scenario instead of the original scenario no
                                    'when the project was being saved.
                                    FullFileName = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).KBaseOutputFileNameFullPath
                                    ' A mismatched scenario file name still takes the current
                                    ' scenario's output path, which becomes the literal None when
                                    ' that file is absent.
                                    If Not FileExists(FullFileName) Then FullFileName = "None"
                                End If
                            Else
                                FullFileName = GetDBFileName(DB.Description)
                            End If
                            NumDatabases = NumDatabases + 1
                            DatabaseObj(NumDatabases) = New DatabaseObject
                            DatabaseObj(NumDatabases).ParseDBInfo(theinputstr, FullFileName, False)
                            'Make sure this is engineering category
                            If DatabaseObj(NumDatabases).DBCategory = DatabaseObject.dbcategoryEnum.dbcategoryCost And
                                    DatabaseObj(NumDatabases).DBParentFileName = "None" Then
                                'Cost library has no engineering library, so FileName "None" is returned.
                                'This usually means that the dbcategory is incorrectly set as cost when
                                'it is really an engineering category
                                Msg.Clear()
                                Msg.AppendLine("Could not connect to library.")
                                Msg.AppendLine()
                                Msg.Append(DB.Description).AppendLine(" cost library does not have an available engineering library.")
                                Msg.AppendLine("It was looking for the following library description.")
                                Msg.Append(" "c, 10).AppendLine(DatabaseObj(NumDatabases).DBParentDesc)
                                If ToUpperAFT(ProjectName) = "UNTITLED" Then
                                    Msg.AppendLine()
                                    Msg.Append("To eliminate this warning message")
                                    Msg.Append(" set a new User Default on the Library Browser in the Library Manager window.")
                                End If
                                ShowMessage(Msg.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                ' The rejected entry is cleared and its slot handed back, so the
                                ' next append reuses it.
                                DatabaseObj(NumDatabases) = Nothing
                                NumDatabases = NumDatabases - 1
                            End If
                        End If
                    End If
                End If
            End If
        Next q

        ' Registration happens once for all collected files, after every listed line has been
        ' processed.
        If fileCount > 0 Then
            'Now Add any Database
            AddFilesToDatabaseLib(fileCount, files2AddPath, files2AddDescription, files2AddCategory, files2AddParentFileName, files2AddParentDesc)
            Dim savecur As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            'Display a general info form showing the added databases  
            Dim infoform As New General_Info_Form
            With infoform
                .Text = "Libraries Added"
                .LBL_Header.Text = "The following libraries have been added:"
                ' Help falls back to the database manager topic only if the form has not set a
                ' topic.
                If .HelpTopic = HelpSource.HelpEnum.None Then .HelpTopic = HelpSource.HelpEnum.Database_Manager
                ' A blank separator line is inserted only when the list already holds lines.
                If .LST_Info.Items.Count > 0 Then
                    .LST_Info.RENVEVIAListAdd(" ")
                End If
                ' Lines are added between BindStart and BindEnd. Each added library appears as its
                ' description followed by its full path in parentheses.
                .LST_Info.BindStart()
                .LST_Info.RENVEVIAListAdd("These libraries were not found in your available library list and were added.")
                .LST_Info.RENVEVIAListAdd("Choose Library Manager from the Library menu to add, remove or modify ")
                .LST_Info.RENVEVIAListAdd("available or connected libraries.")
                .LST_Info.RENVEVIAListAdd(" ")
                For i2 = 1 To fileCount
                    .LST_Info.RENVEVIAListAdd(files2AddDescription(i2) & " (" & files2AddPath(i2) & ")")
                Next
                .LST_Info.BindEnd()
                .ShowData(0, 0, True)
            End With
            ' In BatchMode the form is filled but never shown, so no dialog waits for input.
            If Not BatchMode Then
                infoform.ShowDialog()
            Else

            End If
        End If

        ' Trims the unused tail left when listed lines matched existing slots or were skipped or
        ' rejected. For example, 3 static and 4 listed with 2 appended gives NumDatabases 5, and
        ' the upper bound drops from 7 to 5.
        If NumDatabases < (numberOfDBs2Read + NumStaticDatabases) Then
            ReDim Preserve DatabaseObj(NumDatabases)
        End If

        dbindex = 0
        ' Looks for the first connected library whose source type is a material library. If none
        ' is connected, a pipe material library is connected from the list found earlier.
        For i = 1 To NumDatabases
            If DatabaseObj(i).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeMAT Then dbindex = i : Exit For
        Next i
        If dbindex = 0 Then SetPipeMaterialDBConnect(PipeMaterialDBs)

        DB = Nothing

        ' The success path clears the handler and leaves before the error labels.
        On Error GoTo 0
        Exit Sub

dbreaderrorhere:

' Both labels share one body. Runtime errors after BeginPrefRead and missing required lines both
' land here, reset the cursor and pass the section name to FilePrefsBad.
DBReadError:
        Cursor.Current = Cursors.Default
        Dim temp As String = "There was an error reading the Databases."
        ErrLocation = "Reading Database Libraries"
        FilePrefsBad(ErrLocation)
    End Sub

    ''' <summary>
    ''' Reads the numbers of the used and unused tools, then icon, rotation and color lists in the
    ''' same order as those numbers, then two shortcut flags. On any failure it reports an error and
    ''' calls LoadToolboxPrefDefaults.
    ''' </summary>
    Public Sub ToolboxPrefRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
        Dim ToolString As String 'The string that contains the Toolbox Preferences information
        Dim DataCount As Integer     'Counts thru the data
        Dim toolValue As Integer    'The value read from the data string
        Dim numused As Integer   'The number of tools used by the user
        Dim notused As Integer   'The number of tools not being used
        Dim ToolSepsleft As Integer  'number of separators left to parse
        Dim sepType As Integer 'enumerated integer:Uses GlobalDeclarations.sepTypeEnum
        Dim numused_notused(29) As Integer
        Dim startIndex As Integer
        Dim LineNum As Integer


        ErrLocation = ""

        ' The viewer build reads nothing and leaves ErrLocation empty.
        If ViewerVersion Then Exit Sub

        For DataCount = 1 To 29
            With ToolboxData(DataCount)
                If .RENVEVIAPosition = 0 Then
                Else
                End If
            End With
        Next DataCount

        'Read how many tools are being used by the user
        GetInputLine("NumberOfToolsUsed", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf (LineNum > 0) Then
            numused = CInteger(ToolString, False)
        End If
        ' A zero or missing tool count always fails, even with AllRequired 0, and falls back to
        ' defaults.
        If numused = 0 Then GoTo toolboxerror

        'read which tools are being used
        'Correct which Toolbox tools are carried since this is used
        'for the prefereces
        GetInputLine("ToolsUsed", LineNum, ToolString, ErrLocation)
        ' The used-tool list is required whatever AllRequired is, because the lists below take
        ' their tool numbers from it.
        If LineNum = 0 Then GoTo toolboxerror
        Dim PipeTool() As Integer
        If (LineNum > 0) Then
            ' PipeTool(k) holds the tool number at position k. The later lists are read in the
            ' same order, so the k-th value of each applies to tool PipeTool(k). For example,
            ' ToolsUsed values 4 then 7 with ToolIcons values 2 then 0 give tool 4 icon 2 and
            ' leave tool 7 unchanged.
            ReDim PipeTool(numused)
            ToolSepsleft = 0
            startIndex = 1
            For DataCount = 1 To numused
                ' GetIntegerData returns the next integer in ToolString and advances startIndex.
                ' Each list resets startIndex and ToolSepsleft so it is parsed from its beginning.
                GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                PipeTool(DataCount) = toolValue
                If toolValue > 0 And ToolboxData(toolValue).Position <> 0 Then
                End If
            Next DataCount
        End If

        'The number of tool icons used
        GetInputLine("ToolIcons", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf LineNum > 0 Then
            ToolSepsleft = 0
            startIndex = 1
            For DataCount = 1 To numused
                GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                If toolValue > 0 Then
                    ' Only positive values are applied, and a zero keeps the current icon. For
                    ' used tools, both the user default and the revert default are set.
                    ToolboxData(PipeTool(DataCount)).UserDefaultIcon = toolValue
                    ToolboxData(PipeTool(DataCount)).RevertDefaultIcon = toolValue
                End If
            Next DataCount
        End If

        'The number of tool icon rotations used
        GetInputLine("ToolIconRotation", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf LineNum > 0 Then
            ToolSepsleft = 0
            startIndex = 1
            For DataCount = 1 To numused
                GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                If toolValue > 0 Then
                    ToolboxData(PipeTool(DataCount)).UserDefaultRotation = toolValue
                    ToolboxData(PipeTool(DataCount)).RevertDefaultRotation = toolValue
                End If
            Next DataCount
        End If

        'The number of tool icon colors used
        GetInputLine("ToolIconColor", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf LineNum > 0 Then
            ToolSepsleft = 0
            startIndex = 1
            For DataCount = 1 To numused
                GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                If toolValue > 0 Then
                    ' Colors are stored as OLE color integers and converted with
                    ' ColorTranslator.FromOle.
                    ToolboxData(PipeTool(DataCount)).UserDefaultColor = System.Drawing.ColorTranslator.FromOle(toolValue)
                    ToolboxData(PipeTool(DataCount)).RevertDefaultColor = System.Drawing.ColorTranslator.FromOle(toolValue)
                End If
            Next DataCount
        End If

        'The number of tools not being used by the user
        GetInputLine("NumberOfToolsNotUsed", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf (LineNum > 0) Then
            notused = CInteger(ToolString, False)
        End If

        ' With no count line or a count of 0, the whole unused-tool section is skipped.
        If notused > 0 Then

            'Which tools are not being used
            GetInputLine("ToolsNotUsed", LineNum, ToolString, ErrLocation)
            If LineNum = 0 Then GoTo toolboxerror
            If (LineNum > 0) Then
                ' ReDim without Preserve discards the used-tool numbers; PipeTool now maps
                ' positions in the unused-tool lists.
                ReDim PipeTool(notused)
                ToolSepsleft = 0
                startIndex = 1
                For DataCount = 1 To notused
                    GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                    PipeTool(DataCount) = toolValue
                    If toolValue > 0 And ToolboxData(toolValue).Position <> 0 Then
                    End If
                Next DataCount
            End If

            'Toolbox Icon when it is not used
            GetInputLine("ToolsNotUsedIcons", LineNum, ToolString, ErrLocation)
            If AllRequired And LineNum = 0 Then
                GoTo toolboxerror
            ElseIf LineNum > 0 Then
                ToolSepsleft = 0
                startIndex = 1
                For DataCount = 1 To notused
                    GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                    If toolValue > 0 Then
                        ' For unused tools only the user default icon and rotation are read;
                        ' revert defaults and colors are left as they are.
                        ToolboxData(PipeTool(DataCount)).UserDefaultIcon = toolValue
                    End If
                Next DataCount
            End If

            'Toolbox icon rotation when it is not used
            GetInputLine("ToolsNotUsedIconRotation", LineNum, ToolString, ErrLocation)
            If AllRequired And LineNum = 0 Then
                GoTo toolboxerror
            ElseIf LineNum > 0 Then
                ToolSepsleft = 0
                startIndex = 1
                For DataCount = 1 To notused
                    GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
                    If toolValue > 0 Then
                        ToolboxData(PipeTool(DataCount)).UserDefaultRotation = toolValue
                    End If
                Next DataCount
            End If

        End If

        GetInputLine("ShowShortcutButton", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf LineNum > 0 Then
            ToolSepsleft = 0
            startIndex = 1
            GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
            ' Both shortcut flags are stored on tool 1 only, not per tool.
            ToolboxData(1).ShowShortcutButton = toolValue
        End If

        GetInputLine("ShowShortcutLabel", LineNum, ToolString, ErrLocation)
        If AllRequired And LineNum = 0 Then
            GoTo toolboxerror
        ElseIf LineNum > 0 Then
            ToolSepsleft = 0
            startIndex = 1
            GetIntegerData(ToolString, startIndex, sepType, toolValue, ToolSepsleft)
            ToolboxData(1).ShowShortcutLabel = toolValue
        End If

        'Count the number visible and not visible
        For DataCount = 1 To 29
            ' Tools with a Position at or below -990 are tallied into numused or notused depending
            ' on whether RENVEVIAPosition is positive.
            If Not (ToolboxData(DataCount).Position > -990) Then
                If ToolboxData(DataCount).RENVEVIAPosition > 0 Then
                    numused = numused + 1
                Else
                    notused = notused + 1
                End If
            End If
        Next DataCount

        ErrLocation = ""
        Exit Sub

' Every read failure ends here: the user is told, LoadToolboxPrefDefaults runs after any partial
' reads, and ErrLocation names the section.
toolboxerror:
        Cursor.Current = Cursors.Default
        Dim temp As String = "There was an error reading the Toolbox Preferences."
        ShowMessage(temp, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        Call LoadToolboxPrefDefaults(Nothing)
        ErrLocation = "Reading Toolbox Preferences"
    End Sub

    ''' <summary>
    ''' Rebuilds FORMWorkspace.ToolStrip1 from ToolboxData in this order: three fixed items, the 29
    ''' tool buttons sorted by Position with hidden tools after them, then the tooltip label. Only
    ''' buttons for tools valid for the app with a positive Position are shown.
    ''' </summary>
    Friend Sub ArrangeWorkspaceToolbox()
        Dim i As Integer
        Dim start As Integer
        Dim ending As Integer
        Dim divider As Integer
        Dim t As Integer
        'Assign the images that are visible and to the proper toolbox position using a sorted list

        'The items in the toolstrip are markers made to add and reposition
        'the toolstrip items that are actually used and visible.
        'Check for an array of pictureboxes
        If Not FORMWorkspace.ToolboxInitialized Then FORMWorkspace.initializeToolbox()

        ' Shown tools are keyed by Position and the rest by tool number plus 99 (100 to 128).
        ' Shown tools therefore sort first as long as their Positions stay below 100. SortedList
        ' rejects duplicate keys.
        Dim toolstripItems As New SortedList(Of Integer, ToolStripButton)
        Dim toolstripItem As ToolStripItem
        divider = 32
        start = 0
        ending = start + divider - 1
        Dim spaceWidth As Integer = 2 * divider + 4
        'This sorts both Junction types and annotation
        For t = 1 To 29
            'First check that this junction type is available for the selected Pipe App
            If IsJctTypeValidForApp(t) Then
                ' The viewer build negates positive positions in ToolboxData, which moves every
                ' tool into the hidden group.
                If ViewerVersion And ToolboxData(t).Position > 0 Then ToolboxData(t).Position = -ToolboxData(t).Position

                toolstripItem = FORMWorkspace.IMG_Toolbox(t)
                If ToolboxData(t).Position > 0 Then
                    Try
                        'This displays the initial toolbox icon images
                        toolstripItem.Image() = GetJunctionIcon(CType(t, JunctionTypeEnum), ToolboxData(t).UserDefaultIcon,
                                                   ToolboxData(t).UserDefaultRotation, ToolboxData(t).UserDefaultColor, False)
                        ' Pixels of exactly this color in the icon are drawn transparent.
                        toolstripItem.ImageTransparentColor = Color.FromArgb(255, 174, 201)
                        toolstripItem.Tag = t
                        toolstripItem.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(t), "", "", "", "", "", "")
                        ' A duplicate Position throws here. The Catch logs it, and that button
                        ' never enters the sorted list, so it is not re-added to the cleared
                        ' strip.
                        toolstripItems.Add(ToolboxData(t).Position, CType(FORMWorkspace.IMG_Toolbox(t), ToolStripButton))
                    Catch ex As Exception
                        WriteLog(ex)
                    End Try
                Else
                    ' Valid tools without a positive Position keep their marker in the strip,
                    ' placed after all shown tools.
                    toolstripItems.Add(t + 99, CType(FORMWorkspace.IMG_Toolbox(t), ToolStripButton))
                End If

                toolstripItem = Nothing
            Else
                ' Tools not valid for the app are kept in the strip by tool number, like hidden
                ' tools.
                toolstripItems.Add(t + 99, CType(FORMWorkspace.IMG_Toolbox(t), ToolStripButton))
            End If


        Next t

        ' Clearing and re-adding puts the fixed items first, whatever their previous order.
        FORMWorkspace.ToolStrip1.Items.Clear()
        FORMWorkspace.ToolStrip1.Items.AddRange(New ToolStripItem() _
        {FORMWorkspace.ToolboxPipe, FORMWorkspace.ToolboxAnnotation, FORMWorkspace.ToolboxGraphAnnotation})

        ' SortedList.Values yields items in ascending key order, which sets the left-to-right
        ' button order. For example, tool 5 at Position 1, tool 2 at Position 3 and hidden tool 9
        ' give keys 1, 3 and 108, so the order is 5, 2, 9.
        For Each toolMarker As ToolStripButton In toolstripItems.Values
            FORMWorkspace.ToolStrip1.Items.Add(toolMarker)
        Next

        'adds this tooltipLabel after the toolmarkers or after all the items
        'It is anchored left so it needs to be the last item or be left of center
        FORMWorkspace.ToolStrip1.Items.Add(FORMWorkspace.TooltipLabel)

        For t = 1 To 29
            ' Buttons are shown only for tools valid for the application with a positive Position; all others are hidden.
            FORMWorkspace.IMG_Toolbox(t).Visible = IsJctTypeValidForApp(t) AndAlso ToolboxData(t).Position > 0
        Next t

        Dim junc As ToolStripButton = CType(FORMWorkspace.ToolStrip1.Items(23), ToolStripButton)
        Dim anticipation As ToolStripButton = CType(FORMWorkspace.ToolStrip1.Items(29), ToolStripButton)
    End Sub
    ''' <summary>
    ''' Returns at once; neither ByRef argument is changed.
    ''' </summary>
    Public Sub AddLossRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
        Exit Sub
    End Sub

End Module
