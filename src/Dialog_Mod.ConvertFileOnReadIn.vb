' Converts a model file saved by another application or an older version into the running
' application's model. It also provides the save routines for print font, graph data, graph images
' and mass-data-graph preferences. ConvertFileOnReadIn works on a file number that is already
' open: it asks the user to confirm, reads module-use flags, then reads each named section in a
' fixed order. S1 serves both as the progress label and as the error text each reader hands back.
' Failures after module setup go to the ErrTrap label, which reports the error, clears model
' objects, closes the file and sets ErrorFlag to -1. The save routines write "key= value" lines or
' a file the user picks, and GraphImageFormat maps the chosen extension to an image format for
' SaveGraphDialog.
Option Explicit On
Imports System.IO
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraSpreadsheet.Export.Xlsx
Imports DevExpress.Charts.Native
Imports System.Windows.Forms
Imports System.Text
Imports System.ComponentModel
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid.Util
Imports System.Drawing
Imports System.Collections.Generic
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraGrid.Columns
Imports Northwoods.Go
Imports DevExpress.XtraPrinting.XamlExport

Partial Module Dialog_Mod
    ''' <summary>
    ''' Reads the rest of the open file FileNum, whose origin is given by OrigFileAppNum and
    ''' OrigFileVer, into the current model. ErrorFlag comes back 0 on success and 1 when the user
    ''' declines the opening prompt. It is -1 when module setup, the scenario section, the pipe
    ''' limit, scenario selection or reference data fail. The file is closed on success and on every
    ''' -1 path, but the decline path leaves it as it was passed in.
    ''' </summary>
    Private Sub ConvertFileOnReadIn(FileNum As Integer, OrigFileAppNum As appNumbers, OrigFileVer As Single, ByRef ErrorFlag As Integer)
        'Version:   10.0.1088.12050
        'Called in modFileRead.ReadIn(already opened) to do Arrow
        '   or to the overall file into the current version
        '   of Arrow.
        '
        'ErrorFlag  0=No error
        '           -1=Something serious so don't let the file open
        '           1=User said to abort
        '
        Dim RetValue As Integer
        ' S1 serves both as a progress label and as the error text a reader returns. A non-empty
        ' value after a read is shown through DispErrMsg, and at ErrTrap it names the step that
        ' failed.
        Dim S1 As String
        Dim S2 As String
        Dim SectionLength As Long
        Dim SectionStart As Long
        ' PrevVersion is reused as the value buffer for every GetInputLine lookup, not only the
        ' version key.
        Dim PrevVersion As String
        Dim TANKModule As Boolean
        Dim GSCModule As Boolean
        Dim XTSModule As Boolean
        Dim SSLModule As Boolean
        Dim PFAModule As Boolean
        Dim APSModule As Boolean
        Dim ANSModule As Boolean
        Dim ErrResponse As DialogResult
        ' Holds the last three characters of the stored version value, or "0" when the key is
        ' absent, and is passed to every DispErrMsg call.
        Dim Localstring2 As String
        Dim AppName = ""

        ErrorFlag = 0
        Dim RetVal As Integer = 0

        ' Asks before converting. "an " is chosen for three app numbers and "a " for the rest. The
        ' version is formatted with "##.0", so 9 shows as "9.0" and 12.5 as "12.5". Button2, No,
        ' is the default, so pressing Enter declines.
        ErrResponse = ShowMessage("You are trying to open " +
               If(OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberImpulse Or
                        OrigFileAppNum = appNumbers.appNumberXStream,
               "an ", "a ") & GetAppNameFromNumber(OrigFileAppNum) & " " & Format(OrigFileVer, "##.0").Trim &
               " file in " & GetAppNameFromNumber(GetAppNumber(AppName)) &
               ". Some data may not be able to be converted. Do you want to continue?",
               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , MessageBoxDefaultButton.Button2)

        If CBool(ErrResponse = Windows.Forms.DialogResult.No) Then
            ' Declining only sets the flag; nothing further is read and the file number is left
            ' open for the caller.
            ErrorFlag = 1
        Else

            S2 = "[APPLICATION]"
            ' Positions the reader on the [APPLICATION] section so the key lookups that follow
            ' search within it.
            NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
            GetInputLine("Version",
                         SectionStart, PrevVersion, S1)
            ' A positive SectionStart means the key was found. Substring then takes the last three
            ' characters, e.g. "X123" gives "123", so the stored value must be at least three
            ' characters long.
            If SectionStart > 0 Then
                Dim vers = PrevVersion.Substring(PrevVersion.Length - 3)
                Localstring2 = CLong(vers, False)
                PrevAppVersion = PrevVersion
            Else
                ' When the file has no version key, PrevAppVersion becomes "None" and the version
                ' text passed to error messages is "0".
                Localstring2 = CStr(0)
                PrevAppVersion = "None"
            End If

            'file reference items are on the front, if frequently changed, 
            'Documents & Settings file is updated with new path

            'don't reset module use flags because they are tested above

            If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer <= 7.0 Then
                ' This flag is read only for one app number at version 7.0 or below; the flags
                ' after it are read for every file.
                GetInputLine("CST Use",
                         SectionStart, PrevVersion, S1)
                If SectionStart > 0 Then
                    TANKModule = CBoolean(PrevVersion)
                Else
                    TANKModule = False
                End If
            End If

            ' Each module flag follows one pattern: the value after the key is parsed with
            ' CBoolean, and a missing key yields False.
            GetInputLine("GSC Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                GSCModule = CBoolean(PrevVersion)
            Else
                GSCModule = False
            End If

            GetInputLine("XTS Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                XTSModule = CBoolean(PrevVersion)
            Else
                XTSModule = False
            End If

            GetInputLine("SSL Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                SSLModule = CBoolean(PrevVersion)
            Else
                SSLModule = False
            End If

            GetInputLine("PFA Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                PFAModule = CBoolean(PrevVersion)
            Else
                PFAModule = False
            End If

            GetInputLine("APS Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                APSModule = CBoolean(PrevVersion)
            Else
                APSModule = False
            End If

            GetInputLine("ANS Use",
                         SectionStart, PrevVersion, S1)
            If SectionStart > 0 Then
                ANSModule = CBoolean(PrevVersion)
            Else
                ANSModule = False
            End If

            ' The flags decide which modules setup must provide. If setup refuses, the partly
            ' loaded model is cleared and the file is closed here rather than at ErrTrap, and
            ' ErrorFlag -1 stops the open.
            If Not SetupNeededModules(GSCModule, XTSModule, SSLModule, APSModule, ANSModule, PFAModule) Then

                ClearModelObjects()

                NewFileClose(FileNum, Nothing, Nothing, Nothing, Nothing)

                ErrorFlag = -1
            Else

                ' S1 is handed to the workspace preference readers below, which may overwrite it.
                ' Only a non-empty S1 afterwards triggers the message and the default preferences.
                S1 = "Reading Raw Data Sets"
                '*****************************************************************************************
                'Output Options - heading added with new output performance menu
                '*****************************************************************************************
                'Need to get units before start reading the model pipe settings
                RawDataManager.ReadAllRawDataSets(FileNum)

                ' The three preference block headers come from the first database object by index.
                ' When a heading is missing, S1 names it, and that block's defaults are loaded
                ' after the message.
                S2 = DatabaseObj(1).GetDBSectionHeader(5, False)
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then
                    WorkspacePrefRead(RetVal, S1)
                    WorkspaceFlowSymbolRead(RetVal, S1)
                Else
                    S1 = "Can't find " & (S2 & " heading")
                End If

                ' Both a reader's error text and the missing-heading message lead to the message
                ' followed by defaults, so a failed or absent block is replaced by default values.
                If Not String.IsNullOrEmpty(S1) Then
                    DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    LoadWorkspacePrefDefaults()
                End If

                'OK to read heading from here so do it
                S2 = DatabaseObj(1).GetDBSectionHeader(7, False)
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then
                    ParamPrefRead(RetVal, S1)
                Else
                    S1 = "Can't find " & (S2 & " heading")
                End If

                If Not String.IsNullOrEmpty(S1) Then
                    DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    LoadParamPrefDefaults()
                End If

                'OK to read heading from here so do it
                S2 = DatabaseObj(1).GetDBSectionHeader(8, False)
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then
                    UnitPrefRead(RetVal, S1, False)

                    ' Checked only when the unit block was found and read. An unrecognised stored
                    ' unit is overwritten rather than reported.
                    If Not UnitsExist(ParameterData.PreferredUnits(24)) Then

                        'This error is encountered when the time unit is s^2
                        ParameterData.PreferredUnits(24) = "seconds"

                    End If
                Else
                    S1 = "Can't find " & (S2 & " heading")
                End If

                If Not String.IsNullOrEmpty(S1) Then
                    DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    LoadUnitPrefDefaults()
                End If

                ' The optional sections from annotations through Excel export data share one
                ' pattern. S1 is set to a progress label, the heading is located, and the reader
                ' runs only when the section has length. A missing section is skipped, and a
                ' reader's error text is reported but never stops the conversion.
                S1 = "Reading Annotations"
                S2 = "[ANNOTATIONS]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then
                    ' Unlike the bookmark and group readers, the annotation reader also receives
                    ' the source app number and version.
                    AnnotationMgr.ReadAllAnnotations(FileNum, S1, OrigFileAppNum, OrigFileVer)

                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If
                Else
                    '   No annotations found
                End If

                S1 = "Reading Bookmarks"
                S2 = "[BOOKMARKS]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then
                    Bookmarks.ReadAllBookmarks(FileNum, S1)

                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If
                Else
                    '   No bookmarks found
                End If

                S1 = "Reading Groups"
                S2 = "[GROUPS]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then

                    WkspGroups.ReadAllGroups(FileNum, S1)

                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If
                Else
                    '   No groups found
                End If

                S1 = "Reading Design Alerts"
                S2 = "[DESIGN ALERTS]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then

                    DesignAlertMgr.ReadAllDesignAlerts(FileNum, True, S1)

                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If

                    ' Alert sets are adjusted for the current application after reading, even when
                    ' the reader reported an error.
                    DesignAlertMgr.MakeAllDASetsValidForApp()

                Else
                    '   No design alert sets found
                End If

                S1 = "Reading Events"
                ' From here on the progress label is also shown in the main window's status area.
                FORMMDI.displayStatus(S1)
                S2 = "[EVENT LISTS]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then

                    ReadAllEvents(FileNum, S1)
                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If

                Else
                    '   No Events found
                End If

                S1 = "Reading Excel Export Data"
                FORMMDI.displayStatus(S1)
                S2 = "[EXCEL EXPORT DATA]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then

                    ExcelExportMgr.ReadAllExcelExportData(FileNum, S1)
                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If

                Else
                    '   No Excel export data found
                End If

                S1 = "Reading Layers"
                FORMMDI.displayStatus(S1)
                S2 = "[Layer]"
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                ' When the layer section is absent, layers are built from scratch instead. The
                ' first argument to InitializeLayers is True in both cases, and only the second
                ' differs by source app and version.
                If SectionLength > 0 Then
                    'Always more than one layer read from file

                    'The updated RT3 is always at the top of this list when the file
                    'is read in except for the legacy files prior to v11
                    ReadAllLayers(FileNum, S1, True, False, False)
                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                    End If

                Else
                    'pre-layer files - initialize & create default layer
                    If (OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer <= 12.0F) Or
                        ((OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberImpulse) And OrigFileVer <= 9) Or
                        (OrigFileAppNum = appNumbers.appNumberXStream And OrigFileVer <= 2.0F) Then
                        'File goes back to layers and we have to import the 
                        'launch visibility for globals, pipes and component layers 
                        InitializeLayers(True, True)
                    Else
                        'Arrow prior to layer incorporation - 
                        'just initialize and create default layer
                        InitializeLayers(True, False)
                    End If
                End If

                S1 = "Reading Pipe Sizing Parameters"
                S2 = "[PIPE SIZE RANGES]"
                ' Sizing sections are located with NEWFindHeading, where RetValue 0 means the
                ' heading was found. The project range count is reset to 0 before the reader fills
                ' it.
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    NumberOfProjectPipeSizeRanges = 0
                    ReadPipeSizeRangesFromFile(FileNum, OrigFileAppNum, OrigFileVer)
                End If

                'Try to read pipe constraint sets from file
                RetValue = 0
                S2 = "[PIPE CONSTRAINT SETS]"
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    With PipeConstraints
                        ' Existing sets are cleared so the file's sets replace them rather than
                        ' add to them. A positive status is reported with the progress label in S1
                        ' as the message; zero or negative is not reported.
                        .ClearAllSets()
                        .ReadConstraintSetsFromFile(FileNum, RetValue)
                        If RetValue > 0 Then
                            DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                        End If
                    End With
                Else
                    'if heading not found, don't bother reading constraint sets
                End If

                S1 = "Reading Control Valve Sizing Parameters"
                RetValue = 0
                S2 = "[CONTROL VALVE LISTS]"
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    ' Same pattern as pipe sizing: the list count is reset, then the lists are
                    ' read from the file.
                    NumberOfProjectCVLists = 0
                    ReadCVListsFromFile(FileNum)
                End If

                'Try to read control valve constraint sets from file
                RetValue = 0
                S2 = "[CONTROL VALVE CONSTRAINT SETS]"
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    With CVConstraints
                        .ClearAllSets()
                        .ReadConstraintSetsFromFile(FileNum, RetValue)
                        If RetValue > 0 Then
                            DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                        End If
                    End With
                Else
                    'if heading not found, don't bother reading constraint sets
                End If

                S1 = "Reading Junction Sizing Parameters"
                RetValue = 0
                S2 = "[JUNCTION LISTS]"
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    ' Same pattern again for junction lists and their constraint sets.
                    NumberOfProjectJctLists = 0
                    ReadJctListsFromFile(FileNum)
                End If

                'Try to read junction constraint sets from file
                RetValue = 0
                S2 = "[JUNCTION CONSTRAINT SETS]"
                NEWFindHeading(FileNum, S2, RetValue, False, False)
                If RetValue = 0 Then
                    With JctConstraints
                        .ClearAllSets()
                        .ReadConstraintSetsFromFile(FileNum, RetValue)
                        If RetValue > 0 Then
                            DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                        End If
                    End With
                Else
                    'if heading not found, don't bother reading constraint sets
                End If

                S1 = "Reading Scenario Manager Parameters"

                '***********************************************
                'Reading and Transferring Scenario Manager data
                S2 = "[SCENARIO MANAGER]"
                ' Scenario data is the only section whose failure stops the conversion. A reader
                ' error, or a non-zero result from converting all scenarios, jumps to ErrTrap.
                NEWLoadHeadingData(FileNum, S2, SectionLength, False, False, True)
                If SectionLength > 0 Then

                    ' The reader also gets the source app and version. Only S1 is tested
                    ' afterward; RetVal is not.
                    ScenarioMgr.ScenarioManagerRead(FileNum, OrigFileAppNum, OrigFileVer, RetVal, S1)

                    If Not String.IsNullOrEmpty(S1) Then
                        DispErrMsg(S1, OrigFileAppNum, OrigFileVer, Localstring2)
                        GoTo ErrTrap
                    Else

                        'Read and Transfer all Scenarios 
                        RetValue = ScenarioMgr.ReadAndConvertAllScenarios(FileNum, OrigFileAppNum, OrigFileVer)

                        If RetValue <> 0 Then
                            S1 = "Reading Scenario Parameters"
                            GoTo ErrTrap
                        Else

                            'clear any scenarios where project file does not exist 
                            'in the path defined for the project scenario
                            ScenarioMgr.ClearDuplicateOutFiles()

                        End If

                    End If

                End If

                '********************************************
                'Insert all new model data conversions below
                '********************************************
                Dim i As Integer
                ' Each scenario's total pipe count is checked against MaxAllowedPipes. The first
                ' one over the limit clears the model and aborts with a message quoting the limit,
                ' e.g. a limit of 1000 gives "(Max = 1000).". ErrorFlag itself is set to -1 at
                ' ErrTrap.
                For i = 1 To ScenarioMgr.NumScenarios
                    If ScenarioMgr.Scenario(i).NumScenarioPipesTotal > MaxAllowedPipes Then
                        S1 = "The file contains one or more scenarios which exceeds the maximum number of pipes allowed (Max = " &
                                ToSTR(MaxAllowedPipes) & ")."
                        ClearModelObjects()
                        RetValue = -1
                        GoTo ErrTrap
                    End If
                Next i

                S1 = "Reading Raw Data References"
                ' Raw data references are read after scenarios are converted and checked, and
                ' before the first scenario is made current.
                RawDataManager.ReadRawDataReferences(FileNum)

                'This open the .aro file and reads in the mcr data into the workscape object
                SuppressClearOutput = True
                ' The first scenario is made current by its full path. A non-empty result from
                ' SetScenario is treated as an error and becomes the ErrTrap message.
                ' SuppressClearOutput is True during the call and is reset only on success.
                S2 = ScenarioMgr.Scenario(1).FullPath
                S1 = ScenarioMgr.SetScenario(S2)
                If Not String.IsNullOrEmpty(S1) Then
                    GoTo ErrTrap
                Else
                    'mcr moved to workspace with current aro data as of v10

                    SuppressClearOutput = False

                End If

                'reference data
                S1 = "Reference Data"
                ' LoadReference reports through ErrorFlag itself; -1 aborts, and any other value
                ' lets the conversion continue.
                LoadReference(FileNum, ErrorFlag)
                If ErrorFlag = -1 Then GoTo ErrTrap

                'Legacy files with no layer support
                If OrigFileAppNum = appNumbers.appNumberFathom And
                    OrigFileVer <= 12.0F Or
                    (OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberImpulse) And
                    OrigFileVer <= 9 Or
                    OrigFileAppNum = appNumbers.appNumberXStream And
                    OrigFileVer <= 2.0F Then
                    'user established pipe and jct properties found in Display 
                    '   Options written to file 

                    ScenarioMgr.GetOldModelJctDisplaySettings(-1)
                    ScenarioMgr.GetOldModelPipeDisplaySettings(-1)

                    ' Runs only under the legacy condition above. Because And binds tighter than
                    ' Or, that condition reads as three app/version pairs joined by Or, the same
                    ' grouping as the earlier layer test. Layers are built after the old junction
                    ' and pipe display settings have been gathered.
                    ScenarioMgr.CreateLayersFromOldWorkspaceDisplaySettings(-1, False)

                End If

                'RUN TRANSIENT
                If VRParamsConvertedForLayers.Count > 0 Then

                    'create a system master layer for all run settings 
                    '(false = run settings not yet saved to file)
                    CreateLayerFromConvertedParams(VRParamsConvertedForLayers, False, "", False)

                    ' The converted parameters are cleared once a layer has been made from them,
                    ' so they are not turned into a layer again.
                    VRParamsConvertedForLayers.Clear()

                End If

                'make sure the tree view is loaded with all the latest layer nodes
                FORMMDI.WorkspaceLayers.LoadNodes()
                'sort layers into accepted display order for appearance in treeview
                SortNodes()

                ' The file is closed only after every section is read and the layer nodes are
                ' loaded and sorted.
                FileClose(FileNum)
                ' The cursor is reset before the rename prompt, as ErrTrap does on the failure
                ' path.
                System.Windows.Forms.Cursor.Current = Cursors.Default

                Dim msg = "When the file is saved it will be in " & AFTAppNameVer & " format. Do you want to rename the file with .ARO extension?"
                ErrResponse = ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , MessageBoxDefaultButton.Button2)
                If ErrResponse = Windows.Forms.DialogResult.Yes Then
                    ' Accepting replaces the last three characters of both names with "aro", e.g.
                    ' "model.xyz" becomes "model.aro", which assumes a three-character extension.
                    ' The model is then marked with the not-saved state.
                    ProjectName = ProjectName.Substring(0, ProjectName.Length - 3) + "aro"
                    ProjectPathName = ProjectPathName.Substring(0, ProjectPathName.Length - 3) + "aro"
                    ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
                End If

                ' On success ErrorFlag keeps whatever non-failing value LoadReference left, and
                ' the error block below is skipped.
                Exit Sub

' Reached only by GoTo from the scenario, pipe-limit, scenario-selection and reference-data steps.
' S1 then holds the step label or error text shown in the message.
ErrTrap:
                System.Windows.Forms.Cursor.Current = Cursors.Default

                Dim ErrMsgBld As New System.Text.StringBuilder
                ErrMsgBld.Append("An error occurred reading file into ") _
                    .Append(AFTAppName).AppendLine(".")
                ' Err.Description is added only when the runtime Err object carries a positive
                ' number.
                If Err.Number > 0 Then
                    ErrMsgBld.AppendLine()
                    ErrMsgBld.AppendLine(Err.Description)
                End If
                ErrMsgBld.AppendLine()
                ErrMsgBld.AppendLine(S1)
                ErrMsgBld.AppendLine()
                ' The message ends with the application name and two version strings from
                ' GetAppVersionString.
                ErrMsgBld.AppendLine(AFTAppName & " " & GetAppVersionString(9) &
                                    " - Build " & GetAppVersionString(8))

                ShowMessage(ErrMsgBld, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' The model is cleared and the file closed so nothing from the partial read
                ' remains, and ErrorFlag -1 tells the caller not to open the file.
                ClearModelObjects()

                FileClose(FileNum)

                ErrorFlag = -1

            End If

        End If

    End Sub
    ''' <summary>
    ''' Writes the print font as four "key= value" lines to an already open file number. The size
    ''' passes through CDecimalWrite before it is written.
    ''' </summary>
    Private Sub SaveFontPref(ByVal FileNum As Integer)
        PrintLine(FileNum, "Font Name= " & PrintFontName)
        PrintLine(FileNum, "Font Size= " & CDecimalWrite(ToSTR(PrintFontSize)))
        PrintLine(FileNum, "Font Bold= " & ToSTR(PrintFontBold))
        PrintLine(FileNum, "Font Italic= " & ToSTR(PrintFontItalic))
    End Sub
    ''' <summary>
    ''' Saves the current graph data as delimited text to a file the user picks. A comma separator
    ''' offers .csv first, then .dat and .txt. Any other separator, including the default tab,
    ''' offers .txt and .dat with .txt as the default extension.
    ''' </summary>
    Friend Sub SaveGraphDataDialog(Optional Separator As String = vbTab)
        'Version:   10.0.0989.28000
        Dim DialogResponse As DialogResult
        Dim GraphData As String
        Dim NewFileName As String
        Dim OutputFile As System.IO.StreamWriter
        Dim FilterString As String
        Dim DefaultExtension As String
        Dim DefaultFilter As String
        Dim DefaultFileName As String

        FilterString = ("Save Graph Data As")
        If Separator = "," Then
            DefaultFilter = "csv (*.csv)|*.csv|Data (*.dat)|*.dat" + "|Text (*.txt)|*.txt"
            DefaultExtension = ".csv"
            DefaultFileName = "*.csv"
        Else
            DefaultFilter = "Text (*.txt)|*.txt" + "|Data (*.dat)|*.dat"
            DefaultExtension = ".txt"
            DefaultFileName = "*.txt"
        End If

        DialogResponse = DisplaySaveFileDialog(FilterString, DefaultFilter, DefaultExtension, DefaultFileName, Nothing, Nothing, True)

        If DialogResponse = Windows.Forms.DialogResult.OK Then
            Try
                ' The chosen path is read from FORMMDI.CMDialogSave after the dialog returns OK.
                ' The StreamWriter creates the file or overwrites an existing one.
                NewFileName = FORMMDI.CMDialogSave.FileName
                OutputFile = New System.IO.StreamWriter(NewFileName)

                ' The graph data is built with the same separator, so the content matches the
                ' delimiter implied by the default extension.
                GraphData = CopyGraphDataToStr(, , Separator)

                OutputFile.Write(GraphData)
                OutputFile.Close()

            Catch ex As System.Exception

                ' Any failure while opening or writing is shown to the user instead of being
                ' thrown to the caller.
                ShowMessage(ex, MessageBoxButtons.OK, 16)

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Saves the current graph as an image file. JPEG is the default extension, and the saved
    ''' format follows whatever extension the user ends up with.
    ''' </summary>
    Friend Sub SaveGraphDialog()
        'Version:   10.0.0634.10000
        Dim Filter As String
        Dim ImageCopy As System.Drawing.Image
        Dim DialogResponse As DialogResult

        Filter = ("Save Graph As")
        Dim DefaultFilter = "Bitmap (*.bmp)|*.bmp" + "|PNG (*.png)|*.png" + "|GIF (*.gif)|*.gif" + "|JPEG (*.jpg)|*.jpg" + "|MetaFile (*.wmf)|*.wmf"
        Dim DefaultExtension = ".jpg"
        Dim DefaultFileName = "*.jpg"

        DialogResponse = DisplaySaveFileDialog(Filter, DefaultFilter, DefaultExtension, DefaultFileName, Nothing, Nothing, True)

        ' After OK the graph is copied to the clipboard and read back from it, then saved in the
        ' format GraphImageFormat picks from the chosen name.
        If DialogResponse = Windows.Forms.DialogResult.OK Then
            'Give the graph a chance to redraw
            Call Delay(0.5!)

            'bzid 960
            'use clipboard to keep standard format for caption bar
            '   and stop glitch of graph drawn somewhere else on 
            '   screen on a WhlScl_MouseDown
            FORMMDI.MNU_EditCopyGraphics()

            ' The image is taken from the clipboard, so whatever MNU_EditCopyGraphics put there is
            ' what gets saved. Mono's clipboard gives no image in the Bitmap format; it gives the
            ' bitmap back under its type's name, as the graph copy puts it there.
            ImageCopy = If(My.Computer.Clipboard.GetImage, My.Computer.Clipboard.GetData(GetType(Bitmap).FullName))

            'Save the graph image
            ImageCopy.Save(FORMMDI.CMDialogSave.FileName, GraphImageFormat(FORMMDI.CMDialogSave.FileName))

        End If
    End Sub
    ''' <summary>
    ''' Returns the image format matching the file extension, JPEG when it is not recognised.
    ''' </summary>
    Private Function GraphImageFormat(ByVal FileName As String) As System.Drawing.Imaging.ImageFormat
        ' Matching uses the lower-cased extension, so "GRAPH.PNG" gives Png. ".jpg", an empty
        ' extension and any unlisted one such as ".tif" all fall through to JPEG.
        Select Case Path.GetExtension(FileName).ToLowerInvariant()
            Case ".bmp"
                Return System.Drawing.Imaging.ImageFormat.Bmp
            Case ".png"
                Return System.Drawing.Imaging.ImageFormat.Png
            Case ".gif"
                Return System.Drawing.Imaging.ImageFormat.Gif
            Case ".wmf"
                Return System.Drawing.Imaging.ImageFormat.Wmf
            Case Else
                Return System.Drawing.Imaging.ImageFormat.Jpeg
        End Select
    End Function
    ''' <summary>
    ''' Writes the mass-data-graph preferences as one "key= value" line each: pipe parameters first,
    ''' then one line per valid junction type, then display, colour and flag settings.
    ''' </summary>
    Friend Sub SaveMDPref(ByVal StreamWriter As System.IO.StreamWriter)
        ''Version:   10.0.1078.20000
        ''Save all preferences for Mass Data Graphs dialog.
        ''  Each variable has a matching read in function.

        StreamWriter.WriteLine("Pipe Parameters= " & GeneralPipeDataObj.BuildMDParams())

        Dim MDPIPESection As String
        Dim JctType As Integer

        ' Junction types 1 through 29 are tried, and only those IsJctTypeValidForApp accepts are
        ' written, each keyed by its number, e.g. "Junction Parameters(3)= ...".
        For JctType = 1 To 29

            'Write out only the types of junctions (valves) valid for app
            If IsJctTypeValidForApp(JctType) Then

                MDPIPESection = "Junction Parameters(" & ToSTR(JctType) & ")"
                StreamWriter.WriteLine(MDPIPESection & "= " & AllJctTypeObj.BuildMDParams(JctType))

            End If
        Next

        StreamWriter.WriteLine("MDDisplayType= " & ToSTR(CInt(ComponentData.MDPref.MDDisplayType)))

        'Scenario colors data
        Dim PrefLine As String
        ' The line holds the count followed by each colour as an OLE colour integer, all comma
        ' separated. For example, red and lime give "MDScenario Colors= 2,255,65280", and with no
        ' colours only the count is written. JctType is reused as the loop counter.
        PrefLine = "MDScenario Colors= " & ToSTR(ComponentData.MDPref.NumScenarioColors)
        For JctType = 1 To ComponentData.MDPref.NumScenarioColors
            PrefLine = PrefLine & "," & ToSTR(System.Drawing.ColorTranslator.ToOle(ComponentData.MDPref.ScenarioColors(JctType)))
        Next
        StreamWriter.WriteLine(PrefLine)

        ' Header and fixed-column colours are also written as OLE colour integers.
        PrefLine = "GridHeaderColor= " & ToSTR(System.Drawing.ColorTranslator.ToOle(ComponentData.MDPref.HeaderColor))
        StreamWriter.WriteLine(PrefLine)
        PrefLine = "GridFixedColumnColor= " & ToSTR(System.Drawing.ColorTranslator.ToOle(ComponentData.MDPref.FixedColColor))
        StreamWriter.WriteLine(PrefLine)

        ' The flag is converted to text, back to Boolean, and then written through CBooleanWrite.
        PrefLine = "ShowGridsBW= " & CBooleanWrite(CBool(ToSTR(ComponentData.MDPref.ShowGridsBW)))
        StreamWriter.WriteLine(PrefLine)

        StreamWriter.WriteLine("MDChangeType= " & ToSTR(ComponentData.MDPref.DataChangeType))
        StreamWriter.WriteLine("MDChangeColor= " & ToSTR(System.Drawing.ColorTranslator.ToOle(ComponentData.MDPref.DataChangeColor)))
        StreamWriter.WriteLine("PipeElevStyle= " & ToSTR(ComponentData.MDPref.PipeElevStyle))
        StreamWriter.WriteLine("ShowJctCurveData= " & ToSTR(ComponentData.MDPref.ShowJctRawData))
        StreamWriter.WriteLine("ShowDesignAlerts= " & ToSTR(ComponentData.MDPref.ShowDesignAlerts))

        StreamWriter.WriteLine("IncludeBillOfMaterials= " & ToSTR(ComponentData.MDPref.IncludeBillOfMaterials))

        StreamWriter.WriteLine("Show Jct Connectors= " & ToSTR(ComponentData.MDPref.ShowJctConnectors))
    End Sub

End Module
