' Opens a saved model file and rebuilds the in-memory model from it, section by section.
' OpenBuildFile first opens and locks the file and checks its identification with FileOK. Files
' that need whole-file conversion are handed to ConvertFileOnReadIn. All other files are read in a
' fixed order: the application heading, preference sections, annotations, graphs, layers, sizing
' lists, scenarios and reference data, each located on the same FileNum through NEWLoadHeadingData
' or NEWFindHeading. The local errmsg holds either the current stage label or the last reader's
' error text, which DispErrMsg reports or the HandleError1 label turns into a fatal message. After
' the file is closed, version-specific conversions, layer imports and a backup copy run on the
' loaded model, and failures that stop the open set ErrorFlag to -1.
Option Strict Off
Option Explicit On

Imports ARMDLLReducedEdits
Imports System.Windows.Forms
Imports System.Math
Imports RENVEVIA
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports System.Collections.Generic
Imports CodeBase.Parametric
Imports EGIS.ShapeFileLib
Imports System.Drawing.Printing
Imports Northwoods.Go.Layout
Imports CodeBase.Graph
Imports System.IO

Partial Module Dialog_Mod
    ''' <summary>
    ''' ErrorFlag is both input and output: FileOK may set it to 1 when the converted program is
    ''' open, LoadReference may set it to -1, and this method sets it to -1 whenever it abandons the
    ''' open.
    ''' </summary>
    Private Sub OpenBuildFile(ByRef ErrorFlag As Int32)

        Dim errmsg As String
        Dim FileAppNum As GlobalDeclarations.appNumbers
        Dim FileVersion As Single
        Dim f As String
        Dim chapter_number As Long
        Dim temp As String
        Dim temp_version As String
        Dim num_bytes As Long
        ' Boolean = Nothing is False. CSTUse is read from the file only for appNumberFathom
        ' version 7 or lower, which is also the only case where it is later used to convert
        ' scenario cost settings.
        Dim CSTUse As Boolean = Nothing
        Dim GSCUse As Boolean
        Dim SSLUse As Boolean
        Dim PFAUse As Boolean
        Dim XTSUse As Boolean
        Dim APSUse As Boolean
        Dim ANSUse As Boolean
        Dim BuildNumber As Int64
        Dim dlgrslt As DialogResult
        Dim num_scenarios As Int32
        Dim I As Int32
        Dim ScenarioNum As Int32
        Dim Scenario_form As ScenarioMgr_Form
        Dim Scenario_dialog As General_RadioButtons_Form
        Dim FileNum As Int32
        Dim ConvertFile As Boolean
        Dim Serial As String
        Dim ResultCode As Int32

        ' Set only when FileOK returns ErrorFlag 1; it suppresses the PulsePakMode warning prompt
        ' further down.
        Dim ContinueOpen As Boolean

        ContinueOpen = False

        ' The file is opened read-only before locking is attempted, and errString is checked only
        ' after the lock step, so it always describes whichever path was finally opened.
        FileNum = newFreeFile()
        Dim errString As String = NewFileOpen(FileNum, ProjectPathName, OpenMode.Input, , , OpenAccess.Read)

        ' Batch runs lock without asking. Interactive opens use the non-forcing form, which can
        ' refuse or can return a different path to open instead.
        If BatchMode Then
            LockBuildFile(True)
        Else
            Dim lockedFilePathName As String = ""
            If Not LockBuildFile(False, lockedFilePathName) Then
                ' An empty path from a refused lock means the open is abandoned and the project is
                ' reset to an untitled state.
                If lockedFilePathName = "" Then
                    NewFileClose(FileNum)
                    ProjectPathName = ""
                    ProjectName = "Untitled"
                    ErrorFlag = -1
                    Exit Sub
                Else
                    NewFileClose(FileNum)
                    ProjectPathName = lockedFilePathName
                    'Get project name
                    ProjectName = lockedFilePathName.Substring(lockedFilePathName.LastIndexOf("\") + 1)
                    ' The first handle was already closed, so a fresh file number is taken.
                    ' errString is replaced by the result of opening the returned path, which is
                    ' then locked.
                    FileNum = newFreeFile()
                    errString = NewFileOpen(FileNum, ProjectPathName, OpenMode.Input, , , OpenAccess.Read)
                    LockBuildFile(True)
                End If
            End If
        End If

        ' A blank errString from NewFileOpen means the open succeeded.
        If errString.Trim = "" Then 'successful
        Else
            Dim temp_errmsg = "There was an error opening the model file:" & ControlChars.CrLf & errString
            ShowMessage(temp_errmsg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            NewFileClose(FileNum)
            ErrorFlag = -1
            Exit Sub
        End If

        ' FileOK reads the file identification and returns the application number, the version and
        ' whether conversion is needed; those outputs drive every version test below.
        If Not FileOK(FileNum, ConvertFile, FileAppNum, FileVersion, ErrorFlag) Then 'Error properly trapped in STOREFILEOK - Just return ErrorFlag = -1
            NewFileClose(FileNum)
            ErrorFlag = -1
            Exit Sub
        End If

        ' Page display and the print area are reset before loading. Threaded autosave timers are
        ' paused for the whole load, and the success path restarts them at the end.
        FORMWorkspace.DiagramWS.AFTPageConfiguration.ShowPages = False
        FORMWorkspace.DiagramWS.ResetPrintArea(True)

        FORMMDI.StopThreadedSaveTimers()    'Some custom objects have thier own autosave mechanism

        If ErrorFlag = 1 Then     'This is set by FileOK in the case that the converted program is open
            ContinueOpen = True
        End If

        ' Recorded before any reader receives FileVersion; the backup file name built at the end
        ' uses OriginalFileVersion.
        OriginalFileVersion = FileVersion
        OriginalFileAppNum = FileAppNum

        ' Only appNumberArrow or appNumberTitan files can reach the code below with ConvertFile
        ' set. Any other convertible file is read entirely by ConvertFileOnReadIn, and the method
        ' returns with ErrorFlag as that routine left it.
        If ConvertFile And Not (FileAppNum = GlobalDeclarations.appNumbers.appNumberArrow) And Not (FileAppNum = GlobalDeclarations.appNumbers.appNumberTitan) Then 'Read old file (<= version 2) and upgrade it
            ConvertFileOnReadIn(FileNum, FileAppNum, FileVersion, ErrorFlag)
            NewFileClose(FileNum)
            FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(True)
            Exit Sub
        End If

        Dim AllRequired As Int32 = 0
        Dim OpenedDemo2File As Boolean = False

        ' A positive result refuses the file. A negative result marks it as a demo file, which
        ' changes the scenario manager heading later. A result of -2 also shows a notice in a
        ' non-EXE build with DemoType 0.
        ResultCode = CheckForDemo2File(FileNum)
        If ResultCode > 0 Then 'Try to open file created in the RENVEVIA Fathom Demo
            errmsg = "Cannot open file created in the " & GlobalDeclarations.AFTAppName & " Demo."
            GoTo HandleError1
        ElseIf ResultCode < 0 Then
            'opened demo file
            OpenedDemo2File = True
            If ResultCode = -2 And Not EXE_Mode And GlobalDeclarations.DemoType = 0 Then
                'opened demo option 2 file
                temp = "You are opening a Demo Option 2 file. It will be saved as a full version file."
                ShowMessage(temp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' Reset so that only conditions found during this load, such as a base scenario fluid
        ' update, are reported afterward.
        ModelLoadError = GlobalDeclarations.ModelLoadErrorEnum.NoErrors

        temp = "[APPLICATION]"
        ' chapter_number > 0 means the heading was found; every NEWLoadHeadingData section below
        ' uses the same test.
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then 'Found header
            temp = "Version"
            ' Each key is read with GetInputLine. num_bytes > 0 means the key had a value;
            ' otherwise a default is used, so keys missing from older files are tolerated.
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                ' Only the last three characters of the version text are converted, e.g. a value
                ' ending in "207" gives BuildNumber 207. This number appears in later error
                ' messages as the build that wrote the file.
                BuildNumber = CommonNumbers.CLong(temp_version.Substring(temp_version.Length - 3))
                PrevAppVersion = temp_version
            Else
                BuildNumber = 0
                PrevAppVersion = "None"
            End If
            temp = "Serial"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                Serial = temp_version
            Else
                Serial = ""
            End If
            temp = "Original Version"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                ProjectOrigAppVer = temp_version
            Else
                ProjectOrigAppVer = "Unknown"
            End If
            ' The CST Use key is looked up only for appNumberFathom files at version 7 or lower;
            ' in every other case CSTUse stays False.
            If FileAppNum = appNumbers.appNumberFathom And FileVersion <= 7 Then
                temp = "CST Use"
                GetInputLine(temp, num_bytes, temp_version, errmsg)
                If num_bytes > 0 Then
                    CSTUse = CommonNumbers.CBoolean(temp_version)
                Else
                    CSTUse = False
                End If
            End If
            temp = "GSC Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                GSCUse = CommonNumbers.CBoolean(temp_version)
            Else
                GSCUse = False
            End If
            temp = "XTS Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                XTSUse = CommonNumbers.CBoolean(temp_version)
            Else
                XTSUse = False
            End If

            temp = "SSL Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                SSLUse = CommonNumbers.CBoolean(temp_version)
            Else
                SSLUse = False
            End If
            temp = "PFA Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                PFAUse = CommonNumbers.CBoolean(temp_version)
            Else
                PFAUse = False
            End If

            temp = "APS Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                APSUse = CommonNumbers.CBoolean(temp_version)
            Else
                APSUse = False
            End If

            temp = "ANS Use"
            GetInputLine(temp, num_bytes, temp_version, errmsg)
            If num_bytes > 0 Then
                ANSUse = CommonNumbers.CBoolean(temp_version)
            Else
                ANSUse = False
            End If

            ' These overrides run after the file value is read, so they apply even when the file
            ' stored False.
            If FileAppNum = appNumbers.appNumberMercury And FileVersion <= 7 Then
                ANSUse = True 'Mercury v7 and earlier always has the ANS capabilty turned on
            ElseIf FileAppNum = appNumbers.appNumberTitan And FileVersion <= 4 Then
                ANSUse = True 'Titan v4 and earlier always has the ANS capabilty turned on
            End If

            ' In PulsePakMode no modules are set up. A file without PFA use that FileOK did not
            ' flag prompts the user, with No as the default, and declining clears the model and
            ' aborts.
            If PulsePakMode Then
                If Not ContinueOpen And Not PFAUse Then
                    temp = "You are opening a file into PulsePak that was saved by another RENVEVIA application. " &
                        "Some objects may go undefined and some functionality may be limited."
                    temp &= vbCrLf & vbCrLf & "Do you want to continue opening this file?"
                    dlgrslt = ShowMessage(temp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, ,, Windows.Forms.MessageBoxDefaultButton.Button2, "Open File Into PulsePak")
                    If dlgrslt = System.Windows.Forms.DialogResult.No Then
                        ClearModelObjects()
                        NewFileClose(FileNum)
                        ErrorFlag = -1
                        Exit Sub
                    End If
                End If
            Else
                If Not SetupNeededModules(GSCUse, XTSUse, SSLUse, APSUse, ANSUse, PFAUse) Then     'Show dialog box to inform user, and then restart
                    ClearModelObjects()
                    NewFileClose(FileNum)
                    ErrorFlag = -1
                    Exit Sub
                End If
            End If
        Else
            ' Without this heading the module flags keep their False defaults, and BuildNumber is
            ' 0 in later error reports.
            errmsg = "Can't find " & temp & " heading" : BuildNumber = 0
        End If 'End of App Heading Load

        errmsg = "Reading Raw Data Sets"
        FORMMDI.displayStatus(errmsg)
        ' Raw data sets are read for every file, before the preference sections and regardless of
        ' version.
        RawDataManager.ReadAllRawDataSets(FileNum)

        ' Toolbox preferences are skipped for convertible files, for appNumberArrow version 3 or
        ' lower and for appNumberFathom version 5 or lower. The same three tests guard the print
        ' page configurations.
        If ConvertFile Then GoTo Skip_Prefs
        If FileAppNum = appNumbers.appNumberArrow And FileVersion <= 3 Then GoTo Skip_Prefs
        If FileAppNum = appNumbers.appNumberFathom And FileVersion <= 5 Then GoTo Skip_Prefs


        errmsg = "Reading Toolbox Preferences"
        FORMMDI.displayStatus("Reading Toolbox Preferences")

        ' The heading text comes from entry 6 of the first database object's section header table;
        ' later sections use entries 23, 5, 7, 8 and 9.
        temp = DatabaseObj(1).GetDBSectionHeader(6)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            Call ToolboxPrefRead(AllRequired, errmsg)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            ' For appNumberPSIM files, problems in this section are dropped silently. Other apps
            ' see them through DispErrMsg together with the file's BuildNumber.
            If FileAppNum = appNumbers.appNumberPSIM Then
                errmsg = ""
            Else
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
        End If

Skip_Prefs: 'jump here to skip the workspace prefs
        If ConvertFile Then GoTo Skip_Workspace_Prefs
        If FileAppNum = appNumbers.appNumberArrow And FileVersion <= 3 Then GoTo Skip_Workspace_Prefs
        If FileAppNum = appNumbers.appNumberFathom And FileVersion <= 5 Then GoTo Skip_Workspace_Prefs

        'Load the print page configurations
        errmsg = "Reading Print Page Config"
        FORMMDI.displayStatus("Reading Print Page Config")

        temp = DatabaseObj(1).GetDBSectionHeader(23)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        ' Print page configurations are initialized before the read, so a missing heading leaves
        ' the initialized set and is not treated as an error.
        PrintPageConfigsInitialize(True)

        If chapter_number > 0 Then
            Call PrintPageConfigRead(errmsg)
        Else
            errmsg = ""
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            If FileAppNum = appNumbers.appNumberPSIM Then
                errmsg = ""
            Else
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
        End If

Skip_Workspace_Prefs:

        FORMMDI.displayStatus("Reading Lock Information")
        Dim result As String
        temp = "[LOCK]"
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ' Only a result of "Not Validated" stops the open. Any other lock-section error,
            ' including a missing heading, is cleared and ignored just below.
            result = Lock.ReadLockPrefs(errmsg)
            If result = "Not Validated" Then
                ClearModelObjects()
                NewFileClose(FileNum)
                ErrorFlag = -1
                Exit Sub
            End If
        Else
            errmsg = "Can't find " & temp & " heading"
        End If

        If Not String.IsNullOrEmpty(errmsg) Then
            errmsg = ""
        End If

        FORMMDI.displayStatus("Reading Workspace Preferences")

        temp = DatabaseObj(1).GetDBSectionHeader(5)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ' Workspace preferences and flow symbols share one heading and one errmsg. On any
            ' error the message is shown for every app, and workspace defaults are loaded.
            Call WorkspacePrefRead(AllRequired, errmsg)
            Call WorkspaceFlowSymbolRead(AllRequired, errmsg)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            ComponentData.LoadWorkspacePrefDefaults()
        End If

        'Load the parameter preferences

        FORMMDI.displayStatus("Reading Parameter Preferences")

        temp = DatabaseObj(1).GetDBSectionHeader(7)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            Call ParamPrefRead(AllRequired, errmsg)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            If FileAppNum = appNumbers.appNumberPSIM Then
                errmsg = ""
            Else
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
            ' Defaults are loaded on error even for appNumberPSIM files, where the message itself
            ' is suppressed.
            ComponentData.LoadParamPrefDefaults()
        End If

        'Load the unit preferences
        FORMMDI.displayStatus("Reading Unit Preferences")

        temp = DatabaseObj(1).GetDBSectionHeader(8)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            Call UnitPrefRead(AllRequired, errmsg, False)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            ComponentData.LoadUnitPrefDefaults()
        End If

        ' Runs whether the unit preferences came from the file or from defaults.
        MakeAllPreferredUnitsAvailable()

        'Load the Model data preferences
        FORMMDI.displayStatus("Reading Model Data Preferences")

        temp = DatabaseObj(1).GetDBSectionHeader(9)
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            Call MDPrefRead(AllRequired, errmsg, FileAppNum, FileVersion)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If
        'END NEW FILE STUFF

        If Not String.IsNullOrEmpty(errmsg) Then
            ' Unlike the parameter section, appNumberPSIM files do not load model data defaults in
            ' this branch; only the version 2 check below can load them.
            If FileAppNum = appNumbers.appNumberPSIM Then
                errmsg = ""
            Else
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                ComponentData.LoadMDDefaults()
            End If
            If FileVersion = 2 Then ComponentData.LoadMDDefaults() 'Do this once for version 2 files only
        End If

        'Load Sizing preferences
        FORMMDI.displayStatus("Reading Sizing Preferences")

        temp = "[SIZING PREFERENCES]"
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ' Sizing preferences fall back to defaults silently on any error, with no message.
            ComponentData.SizingPrefs.ReadSizingPrefs(errmsg)
        Else
            errmsg = "Can't find " & temp & " heading"
        End If

        If Not String.IsNullOrEmpty(errmsg) Then
            errmsg = ""
            ComponentData.SizingPrefs.LoadDefaults()
        End If

        Err.Clear()    'We'll ignore any "heading not found now" errors that just occurred above, Clear the error

        'Load Annotations
        errmsg = "Reading Annotations"
        ' errmsg is set to the stage label before each reader. If a later step jumps to
        ' HandleError1, the label then in errmsg is what the fatal message reports.
        FORMMDI.displayStatus(errmsg)

        temp = "[ANNOTATIONS]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ComponentData.AnnotationMgr.ReadAllAnnotations(FileNum, errmsg, FileAppNum, FileVersion)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If


        errmsg = "Reading Bookmarks"
        FORMMDI.displayStatus(errmsg)

        temp = "[BOOKMARKS]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ComponentData.Bookmarks.ReadAllBookmarks(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
        End If

        errmsg = "Reading Groups"
        FORMMDI.displayStatus(errmsg)

        temp = "[GROUPS]"
        'NEW FILE STUFF

        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ComponentData.WkspGroups.ReadAllGroups(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
        End If

        'load design alerts
        errmsg = "Reading Design Alerts"
        FORMMDI.displayStatus(errmsg)

        temp = "[DESIGN ALERTS]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ComponentData.DesignAlertMgr.ReadAllDesignAlerts(FileNum, True, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
            ' This old-model test is appNumberFathom version 12 or lower, appNumberArrow or
            ' appNumberImpulse version 9 or lower, or appNumberXStream version 2 or lower. The
            ' same test is repeated for layers, IsOldModel and the backup copy, and the copies
            ' must agree.
            If (FileAppNum = appNumbers.appNumberFathom And FileVersion <= 12) _
            Or ((FileAppNum = appNumbers.appNumberArrow Or FileAppNum = appNumbers.appNumberImpulse) And FileVersion <= 9) _
            Or (FileAppNum = appNumbers.appNumberXStream And FileVersion <= 2) Then
                ComponentData.DesignAlertMgr.ConvertOldAlertsToOneParam()
            End If
        End If

        'load the events
        errmsg = "Reading Events"
        FORMMDI.displayStatus(errmsg)

        temp = "[EVENT LISTS]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ReadAllEvents(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If


        'load the Graph Groups (graph run definitions)
        errmsg = "Reading Graph Groups"
        FORMMDI.displayStatus(errmsg)

        temp = "[GRAPH GROUPS]"

        NEWLoadHeadingData(FileNum, temp, chapter_number)
        ' The collection is cleared before reading. A file without the heading gets one group
        ' keyed by the empty string and named "My Graphs".
        CurrentGraphGroups.Clear()
        If chapter_number > 0 Then

            CGraphGroup.ReadAllGraphGroups(FileNum, errmsg, FileAppNum, FileVersion)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        Else
            Dim tempgr As New CGraphGroup("")
            tempgr.DisplayName = "My Graphs"
            CurrentGraphGroups.Add("", tempgr)
        End If


        'load the actual graph list items
        errmsg = "Reading Graph List Items"
        FORMMDI.displayStatus(errmsg)

        temp = "[GRAPH SETS]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            Graph_Cls.ReadAllGraphSets(FileNum, errmsg, FileAppNum, FileVersion)
            If Not String.IsNullOrEmpty(errmsg) Then
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
            End If
        End If


        'Load GSC data
        If GSCEnabled Or (DemoType = DemoLevels.Utilities) Then
            'load GSC data
            errmsg = "Reading GSC Data"
            ' GSC data is read only when GSC is enabled or at the DemoLevels.Utilities demo level;
            ' otherwise the section is left unread.
            FORMMDI.displayStatus(errmsg)

            temp = "[GSC DATA]"
            'NEW FILE STUFF
            NEWLoadHeadingData(FileNum, temp, chapter_number)
            If chapter_number > 0 Then
                GSCManager.ReadAllData(FileNum, errmsg)
                If Not String.IsNullOrEmpty(errmsg) Then
                    DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                End If
            End If
        End If


        'Load solution options Heat Exchanger Linking data
        errmsg = "Reading Heat Exchanger Linking Data"
        FORMMDI.displayStatus(errmsg)

        temp = "[HEAT EXCHANGER LINK DATA]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            SolutionUtilitiesData.HeatExchangerLinkManager.ReadAllData(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If

        'load Excel export data from the solution core options form
        errmsg = "Reading Excel Export Data"
        FORMMDI.displayStatus(errmsg)

        temp = "[EXCEL EXPORT DATA]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ExcelExportMgr.ReadAllExcelExportData(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If


        'Load output notes
        errmsg = "Reading Output Notes"
        FORMMDI.displayStatus(errmsg)

        temp = "[OUTPUT NOTES]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then

            OutputNotesMgr.ReadAllOutputNoteData(FileNum, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If

        'Load Layers
        errmsg = "Reading Layers"
        FORMMDI.displayStatus(errmsg)

        temp = "[Layer]"
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ReadAllLayers(FileNum, errmsg, False, False, False)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        Else
            ' With no layer heading, layers are initialized instead; the second argument is True
            ' only for files that pass the old-model test.
            If (FileAppNum = appNumbers.appNumberFathom And FileVersion <= 12) _
            Or ((FileAppNum = appNumbers.appNumberArrow Or FileAppNum = appNumbers.appNumberImpulse) And FileVersion <= 9) _
            Or (FileAppNum = appNumbers.appNumberXStream And FileVersion <= 2) Then
                InitializeLayers(True, True)
            Else
                InitializeLayers(True, False)
            End If
        End If

        ' The layer tree is filled here and again after layer conversion near the end, so it also
        ' reflects layers created then.
        FORMMDI.WorkspaceLayers.LoadNodes()
        SortNodes()

        'Load Parametric Manager Data
        errmsg = "Reading Parametric Manager Data"
        FORMMDI.displayStatus(errmsg)

        temp = "[PARAMETRIC MANAGER DATA]"
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ' The parametric manager is replaced only when the heading exists; otherwise the
            ' current instance is kept.
            SolutionUtilitiesData.ParametricStudyManager = Parametric.Manager.BuildManagerFromFile(errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If

        ' Sizing lists and constraint sets are read only when APSEnabled or ANSEnabled is set.
        If APSEnabled Or ANSEnabled Then
            'load pipe sizing parameters
            errmsg = "Reading Pipe Sizing Parameters"
            FORMMDI.displayStatus(errmsg)

            ResultCode = 0
            temp = "[PIPE SIZE RANGES]"
            ' NEWFindHeading uses the opposite convention to NEWLoadHeadingData: ResultCode 0
            ' means found. Each search therefore starts from 0, because the same variable also
            ' carries the constraint reader's result.
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                NumberOfProjectPipeSizeRanges = 0
                ReadPipeSizeRangesFromFile(FileNum, FileAppNum, FileVersion)
            End If

            ResultCode = 0
            temp = "[PIPE CONSTRAINT SETS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                'reinitialize constraints
                With PipeConstraints
                    ' All existing sets are cleared first, so after this block the constraints
                    ' come only from the file.
                    .ClearAllSets()
                    'read constraints
                    .ReadConstraintSetsFromFile(FileNum, ResultCode)
                    ' On a constraint read failure (ResultCode > 0), DispErrMsg shows errmsg,
                    ' which at this point holds the stage label, e.g. "Reading Pipe Sizing
                    ' Parameters".
                    If ResultCode > 0 Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                End With
            End If

            'load control valve sizing parameters
            errmsg = "Reading Control Valve Sizing Parameters"
            FORMMDI.displayStatus(errmsg)

            ResultCode = 0
            temp = "[CONTROL VALVE LISTS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                NumberOfProjectCVLists = 0
                ReadCVListsFromFile(FileNum)
            End If

            ResultCode = 0
            temp = "[CONTROL VALVE CONSTRAINT SETS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                'reinitialize constraints
                With CVConstraints
                    .ClearAllSets()
                    'read constraints
                    .ReadConstraintSetsFromFile(FileNum, ResultCode)
                    If ResultCode > 0 Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                End With
            End If

            'load pump sizing parameters
            errmsg = "Reading Pump Sizing Parameters"
            FORMMDI.displayStatus(errmsg)

            ResultCode = 0
            temp = "[PUMP LISTS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                NumberOfProjectPumpLists = 0
                ReadPumpListsFromFile(FileNum)
            End If

            ResultCode = 0
            temp = "[PUMP CONSTRAINT SETS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                'reinitialize constraints
                With PumpConstraints
                    .ClearAllSets()
                    'read constraints
                    .ReadConstraintSetsFromFile(FileNum, ResultCode)
                    If ResultCode > 0 Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                End With
            End If

            'load junction sizing parameters
            errmsg = "Reading Junction Sizing Parameters"
            FORMMDI.displayStatus(errmsg)

            ResultCode = 0
            temp = "[JUNCTION LISTS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                NumberOfProjectJctLists = 0
                ReadJctListsFromFile(FileNum)
            End If

            ResultCode = 0
            temp = "[JUNCTION CONSTRAINT SETS]"
            NEWFindHeading(FileNum, temp, ResultCode)
            If ResultCode = 0 Then
                'reinitialize constraints
                With JctConstraints
                    .ClearAllSets()
                    'read constraints
                    .ReadConstraintSetsFromFile(FileNum, ResultCode)
                    If ResultCode > 0 Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                End With
            End If
        End If

        'Load Scenario Manager data
        errmsg = "Reading Scenario Manager Parameters"
        FORMMDI.displayStatus(errmsg)

        BackupCreated = False

        If OpenedDemo2File Then
            ' Files flagged as demo files store this heading with two spaces, so the exact string
            ' must be kept as written.
            temp = "[SCENARIO  MANAGER]"  'Make exception for demo 2
        Else
            temp = "[SCENARIO MANAGER]"
        End If
        'NEW FILE STUFF
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            ' A scenario manager error is fatal: it is shown through DispErrMsg and then again in
            ' the HandleError1 message.
            ScenarioMgr.ScenarioManagerRead(FileNum, FileAppNum, FileVersion, AllRequired, errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then
                DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
                GoTo HandleError1
            End If
            ' ReadAllScenarios returns 0 on success. A result of -2 leaves through HandleError2
            ' without a message, and any other nonzero value is reported as a scenario parameter
            ' error.
            ResultCode = ScenarioMgr.ReadAllScenarios(FileNum, FileAppNum, FileVersion)

            If ResultCode = -2 Then GoTo HandleError2
            If ResultCode <> 0 Then
                errmsg = "Reading Scenario Parameters"
                GoTo HandleError1
            End If

            ScenarioMgr.ClearDuplicateOutFiles()

            ' For old appNumberFathom files, cost settings are converted in each scenario,
            ' numbered from 1, using the CST Use flag read from the application heading.
            If (FileAppNum = appNumbers.appNumberFathom And FileVersion <= 7) Then
                num_scenarios = ScenarioMgr.NumScenarios
                For I = 1 To num_scenarios
                    ScenarioMgr.Scenario(I).ConvertCostSettings(CSTUse)
                Next I
            End If
        End If

        'make sure that there are not too many pipes in any scenario
        num_scenarios = ScenarioMgr.NumScenarios
        ' The loop runs from 1 to NumScenarios, so it does nothing when there are no scenarios.
        ' The first scenario over MaxAllowedPipes aborts the open, e.g. 1200 pipes against a
        ' maximum of 1000.
        For I = 1 To num_scenarios
            If ScenarioMgr.Scenario(I).NumScenarioPipesTotal > MaxAllowedPipes Then
                errmsg = "The file contains one or more scenarios which exceeds the maximum number of pipes allowed (Max = " & CommonStrings.ToSTR(MaxAllowedPipes) & ")."
                GoTo HandleError1
            End If
        Next I


        'Load the custom losses
        errmsg = "Reading User Fittings & Losses"
        FORMMDI.displayStatus(errmsg)
        ' User losses and raw data references are read here without a heading check, after the
        ' scenarios are loaded.
        AddLossMgr.ReadUsedLosses(FileNum)

        'Load the Raw Data
        errmsg = "Reading Raw Data References"
        FORMMDI.displayStatus(errmsg)
        RawDataManager.ReadRawDataReferences(FileNum)

        'Load the Design Notebook (a file without one opens with an empty notebook)
        errmsg = "Reading Design Notebook"
        FORMMDI.displayStatus(errmsg)
        DesignNotebookObj = New DesignNotebook
        temp = "[DESIGN NOTEBOOK DATA]"
        NEWLoadHeadingData(FileNum, temp, chapter_number)
        If chapter_number > 0 Then
            DesignNotebookObj.ReadFromFileJSON(errmsg)
            If Not String.IsNullOrEmpty(errmsg) Then DispErrMsg(errmsg, appNumbers.appNumberCurrent, 0, BuildNumber)
        End If

        FORMMDI.displayStatus("Loading Scenario")

        ' The starting scenario is chosen in steps. It is the saved InitialScenarioNum if
        ' SaveLastScenario allows it, else 1. ComplexityLevel 100 or more forces 1 and removes
        ' every other scenario. An out-of-range number, e.g. 7 when only 4 scenarios exist, falls
        ' back to 1.
        If GeneralPref.SaveLastScenario <> ModelYesNoCancelEnum.modelNo Then
            ScenarioNum = ScenarioMgr.InitialScenarioNum
        Else
            ScenarioNum = 1
        End If
        If ComplexityLevel >= 100 Then
            ScenarioNum = 1
            ScenarioMgr.ClearAllButBaseScenario()
        End If
        If ScenarioNum < 1 Or ScenarioNum > ScenarioMgr.NumScenarios Then
            ScenarioNum = 1
        End If

        'force mercury & titan to open with base workspace active
        If FileAppNum = appNumbers.appNumberMercury Or FileAppNum = appNumbers.appNumberTitan Then
            ScenarioNum = 1
            ScenarioMgr.InitialScenarioNum = 1
        End If

        ' The startup prompt appears only when a non-base scenario would be loaded, the preference
        ' asks for it, and the run is not in batch mode.
        If (ScenarioNum > 1 And GeneralPref.PromptWhenOpening And Not BatchMode) Then
            'more than one scenario to choose from
            Scenario_dialog = New General_RadioButtons_Form
            With Scenario_dialog
                .Text = "Startup Scenario"
                .ShowCancel = False
                .ShowRemember = True
                .HelpID = 54
                temp = "The active scenario when the model was saved was:"
                temp &= vbCrLf & vbCrLf & Chr(34) & CommonStrings.TrimScenarioName(ScenarioMgr.Scenario(ScenarioNum).FullPath) & Chr(34)
                temp &= vbCrLf & vbCrLf & "Which scenario would you like to load?"
                .LBL_GeneralOptions.Text = temp
                ' OptChosen is zero-based: 0 is the most recent scenario, 1 the base scenario and
                ' 2 the scenario manager, matching the tests below.
                .NumOptions = 3
                .OPT_GeneralOptions_Option1.Text = "Most Recent Active Scenario"
                .OPT_GeneralOptions_Option2.Text = "The Base Scenario"
                .OPT_GeneralOptions_Option3.Text = "Open Scenario Manager"
                If AFTAPI.APICall Then
                    .OPT_GeneralOptions_Option2.Checked = True
                Else
                    .OPT_GeneralOptions_Option1.Checked = True
                End If
                .ArrangeForm()
                .SetTimer()
                System.Windows.Forms.Cursor.Current = Cursors.Default

                ' With an API call the dialog is skipped and the base scenario is chosen.
                If AFTAPI.APICall Then 'Do not show dialog if API call is loading model.
                    ScenarioNum = 1
                Else
                    dlgrslt = .ShowDialog(FORMMDI)
                End If

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' A dialog closed without OK is handled the same way as choosing the base
                ' scenario.
                If dlgrslt <> DialogResult.OK Or .OptChosen = 1 Then 'load base scenario, if cancel is chose
                    ScenarioNum = 1
                ElseIf .OptChosen = 2 Then 'show scenario manager
                    ' InitialScenarioNum is set to the saved scenario before the scenario manager
                    ' form opens modally with FormUsage 1.
                    Scenario_form = New ScenarioMgr_Form
                    ScenarioMgr.InitialScenarioNum = ScenarioNum
                    Scenario_form.FormUsage = 1 'opens scenario manager, to load scenario w/o remember option set
                    dlgrslt = Scenario_form.ShowDialog()
                    ScenarioNum = 0 'no scenario should get loaded, this will be picked up by MDI if ScenarioNum < 1
                End If


                ' Remembering the choice turns off future prompts and sets SaveLastScenario to
                ' modelYes only for option 0. The preferences are then written with
                ' Write_INI_GeneralPref.
                If .CHK_RememberSelection.Checked Then
                    'set new file startup pref
                    GeneralPref.PromptWhenOpening = ModelYesNoCancelEnum.modelNo
                    If .OptChosen = 0 Then 'saved last active scenario was chosen
                        GeneralPref.SaveLastScenario = ModelYesNoCancelEnum.modelYes
                    Else
                        GeneralPref.SaveLastScenario = ModelYesNoCancelEnum.modelNo
                    End If
                    Write_INI_GeneralPref()
                End If
            End With
        End If

        ' Display text updates are suppressed while the scenario is set, and re-enabled after the
        ' load.
        SuppressApplyDisplayText = True

        If ScenarioNum > 0 Then
            temp = ScenarioMgr.Scenario(ScenarioNum).FullPath

            If Not ErrorTrap Then On Error GoTo 0

            ' SetScenario returns an empty string on success. The text "Update Base Scenario
            ' Fluid" is not fatal: it records FluidUpdateInBaseScenario and loads the base
            ' scenario instead. Any other text is fatal.
            errmsg = ScenarioMgr.SetScenario(temp)
            If errmsg = "Update Base Scenario Fluid" Then
                ModelLoadError = GlobalDeclarations.ModelLoadErrorEnum.FluidUpdateInBaseScenario
                errmsg = ""
                ScenarioNum = 1
                temp = ScenarioMgr.Scenario(ScenarioNum).FullPath
                ScenarioMgr.LoadNewScenario(temp, False, False, False)
            End If

            ' The scenario tree is initialized, and the node for temp, which is the path actually
            ' loaded after any fallback, is selected.
            FORMMDI.ScenarioMgrControl1.initialize()
            FORMMDI.ScenarioMgrControl1.FindScenarioNode(temp, True)

            If Not String.IsNullOrEmpty(errmsg) Then GoTo HandleError1
        Else
            'no scenarios need to be loaded, need to init the scenario manager form though
            FORMMDI.ScenarioMgrControl1.initialize()
        End If

        SuppressApplyDisplayText = False

        errmsg = "Reference Data"

        ' Reference data is the last thing read from the file. ErrorFlag -1 from LoadReference
        ' aborts, with "Reference Data" as the reported stage.
        LoadReference(FileNum, ErrorFlag)
        If ErrorFlag = -1 Then
            GoTo HandleError1
        End If

        ' The file is closed here; everything after this point works only on the loaded model.
        NewFileClose(FileNum)

        If FileAppNum = appNumbers.appNumberMercury Or FileAppNum = appNumbers.appNumberTitan Then
            ' The size group, cost group and pipe material conversions for appNumberMercury and
            ' appNumberTitan files run only when the current scenario is number 1.
            If ScenarioMgr.CurrentNumber = 1 Then

                CreateCommonSizeGroupsFromMercuryLinks()
                CreateMaximumCostGroupsFromMercury()
                ResetLinksFromCustomSizeGroups(False)
                'make sure any pipe materials defined on range sets turned out ok
                ConvertMercuryTitanPipeMaterialsOnRangeSets()
            End If
        End If
        'Correct Cooper Materials
        If FileAppNum = appNumbers.appNumberArrow And FileVersion = 2 Then
            Call CheckCooperTubing()
            CheckStainlessSteel()
        End If

        ' Converted files and version 2 files are offered a snap to grid when the grid preference
        ' is on and at least one pipe or junction exists; the prompt defaults to No.
        If (ConvertFile Or FileVersion = 2) And WorkspacePref.SnapToGrid Then 'Snap all objects, since grid did not exist in older versions.
            If MaxPipeIndex + MaxJctIndex > 0 Then
                temp = "Snap all current pipes and junctions to the grid?"
                dlgrslt = ShowMessage(temp, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , Windows.Forms.MessageBoxDefaultButton.Button2)
                If dlgrslt = System.Windows.Forms.DialogResult.Yes Then
                    SnapAllPipeAndJunctions(False, False)
                End If
            End If
        End If

        ' The layer import flags are reset on every open. They are set again below only by
        ' old-model conversion or by converted layer parameters.
        Workspace_Layers_Module.CanShowLayersImportFlyout = False
        Workspace_Layers_Module.LayersImported = False
        Workspace_Layers_Module.IsOldModel = False

        If (FileAppNum = GlobalDeclarations.appNumbers.appNumberFathom And FileVersion <= 12) _
            Or ((FileAppNum = GlobalDeclarations.appNumbers.appNumberArrow Or FileAppNum = GlobalDeclarations.appNumbers.appNumberImpulse) And FileVersion <= 9) _
            Or (FileAppNum = GlobalDeclarations.appNumbers.appNumberXStream And FileVersion <= 2) Then
            IsOldModel = True 'Loading an old model

            FORMMDI.displayStatus("Importing Layers - Converting Junctions")
            ' Old models have their junction and pipe display settings gathered and turned into
            ' layers. The import flyout is offered only if at least one layer was created.
            ScenarioMgr.GetOldModelJctDisplaySettings(-1)
            FORMMDI.displayStatus("Importing Layers - Converting Pipes")
            ScenarioMgr.GetOldModelPipeDisplaySettings(-1)

            Dim numLayersBase As Integer = 0
            numLayersBase = ScenarioMgr.CreateLayersFromOldWorkspaceDisplaySettings(-1)

            If numLayersBase > 0 Then CanShowLayersImportFlyout = True

            ' Layer labels take the workspace font when global layer settings exist.
            If GlobalLayerSettings IsNot Nothing Then GlobalLayerSettings.LabelFont = WorkspacePref.WkspFont
        End If

        'If no layers exist but are converted from values in VRInfo, create those layers now
        If VRParamsConvertedForLayers.Count > 0 Then
            ' Parameters converted during reading are turned into layers once, and the list is
            ' cleared so they are not applied again.
            FORMMDI.displayStatus("Creating Converted Layers")
            CreateLayerFromConvertedParams(VRParamsConvertedForLayers, False)
            VRParamsConvertedForLayers.Clear()
            CanShowLayersImportFlyout = True
        End If

        ' The layer tree is reloaded and sorted again so it includes the layers created above.
        FORMMDI.WorkspaceLayers.LoadNodes()
        SortNodes()

        ApplyScenarioComparisonLayer()

        If CanShowLayersImportFlyout Then FORMMDI.WorkspaceLayers.ShowImportInfoFlyout() Else FORMMDI.WorkspaceLayers.HideImportInfoFlyout()

        FORMMDI.displayStatus("Setting Up Workspace Objects")

        ' The opened path is captured before the optional rename, so the backup below copies the
        ' file that was actually read.
        Dim OpenedPathName As String = ProjectPathName
        'Ask if want to rename to .ARO if necessary
        If ConvertFile Then
            Cursor.Current = Cursors.Default

            temp = "When the file is saved it will be in " & AFTAppNameVer & " format. Do you want to rename the file with .ARO extension?"
            dlgrslt = ShowMessage(temp, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , Windows.Forms.MessageBoxDefaultButton.Button2)
            If dlgrslt = System.Windows.Forms.DialogResult.Yes Then  'Remember to include filename & path in cmn dialog for saving
                ' The last three characters of the name and of the path are replaced, e.g.
                ' "Pipe1.xyz" becomes "Pipe1.aro", and the model is marked as not saved while
                ' keeping its output.
                ProjectName = ProjectName.Substring(0, ProjectName.Length - 3) & "aro"
                ProjectPathName = ProjectPathName.Substring(0, ProjectPathName.Length - 3) & "aro"
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            End If
        End If


        FORMMDI.displayStatus(CommonStrings.GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))

        If (FileAppNum = GlobalDeclarations.appNumbers.appNumberFathom And FileVersion <= 12) _
             Or ((FileAppNum = GlobalDeclarations.appNumbers.appNumberArrow Or FileAppNum = GlobalDeclarations.appNumbers.appNumberImpulse) And FileVersion <= 9) _
             Or (FileAppNum = GlobalDeclarations.appNumbers.appNumberXStream And FileVersion <= 2) Then
            ' Old-model files are copied next to the project, with a suffix built from
            ' OriginalFileVersion. The format "##" gives ".bak_A9" for version 9 and ".bak_A12"
            ' for version 12.
            Dim br As String = ".bak_A" & OriginalFileVersion.ToString("##")
            FileCopy(OpenedPathName, FileIO_Mod.ProjectPathNameNoExt & br)
        End If

        ' Restarts the autosave timers that were paused before reading began.
        Call FORMMDI.StartThreadedSaveTimers()
        Exit Sub


HandleError1: '
        ' The fatal message combines the run-time error description (only when Err.Number is
        ' positive), the errmsg stage label or error text, the running build and the BuildNumber
        ' read from the file. The file is then closed and a new empty model is started.
        f = "An error occurred reading file into " & AFTAppName & "."
        FORMMDI.displayStatus(f)

        If Err.Number > 0 Then f = f & ControlChars.CrLf & ControlChars.CrLf & Err.Description & ControlChars.CrLf
        f = f & ControlChars.CrLf & errmsg
        f = f & ControlChars.CrLf
        f = f + ControlChars.CrLf & "Running: " & AFTAppName & " " & Version.GetAppVersionString(9) & " - Build " & Version.GetAppVersionString(8)
        f = f + ControlChars.CrLf & "File Written by Build: " & BuildNumber
        ShowMessage(f, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        NewFileClose(FileNum)
        FORMMDI.MNU_FileNew()
        ErrorFlag = -1
        Exit Sub

HandleError2: '
        ' Closes the file with FileClose and returns ErrorFlag -1, without showing a message or
        ' starting a new model.
        FileClose(FileNum)
        ErrorFlag = -1

    End Sub


End Module
