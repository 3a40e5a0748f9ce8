' Runs the whole application startup while a splash window shows progress. The Load handler checks
' the runtime library version, licensing and module rights, then calls SetInitialFileNames,
' CheckNetworkInstallation, InitialInfo and CheckOutRequestedModules at fixed points, because
' later steps read the files, paths and global objects that earlier steps create. It builds the
' main MDI window while that window is disabled, then sends control to one of four places: a batch
' test run, the startup choice dialog, a model named on the command line, or an empty workspace.
' Almost all state here is shared globals: flags, paths, protection modes and form references read
' by code elsewhere.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports AFT
Imports CodeBase.Parametric

Partial Friend Class Start_Form

    ''' <summary>
    ''' Appended to the machine name before SHA-256 hashing when a protection mode is active.
    ''' Changing this value changes every hash later written to Parametric.paralicense.
    ''' </summary>
    Private Shared ReadOnly s_parametricSecurityKey As String = "YOUR_PARAMETRIC_SECURITY_KEY"

    ''' <summary>
    ''' Disposes the splash form's controls on any close, including the closes made by
    ''' StartForm_Load and lblProductName_Click. Exceptions are swallowed so that a disposal failure
    ''' never stops the form from closing.
    ''' </summary>
    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Startup is strictly ordered. Regional settings and global paths come before file names, the
    ''' INI is read before network, license and module checks, and global objects exist before
    ''' FORMMDI is built. Every project object exists before SetupNewProject, and the main window is
    ''' shown before the startup dialog, a command-line model or the layout is applied. Any
    ''' exception reaches the outer Catch, which shows it and skips the remaining steps.
    ''' </summary>
    Private Sub StartForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Try
            Dim intRedPos As Integer, strErrMsg As String
            Dim strTemp As String = Nothing
            Dim intIndex As Integer, intErr As Integer

            ' Runs first so that flags such as CLTestBatteryMode and StartedFromCommandLine are
            ' set before the later branches read them.
            ParseCommandLineArgs()

            Call SetFonts(Me)

            ' Changes the tab row indent on one named DevExpress skin before any DevExpress
            ' control is built, so every tab control created later picks up the indent of 25.
            Dim AFTSkin As DevExpress.Skins.Skin = DevExpress.Skins.SkinManager.Default.GetSkin(
                CType(3, DevExpress.Skins.SkinProductId), "Office 2019 Colorful")
            AFTSkin.Properties(DevExpress.Skins.TabSkinProperties.RowIndentNear) = 25
            DevExpress.Utils.AppearanceObject.DefaultFont = New Font("Microsoft Sans Serif", 8.25)

            Dim tempFluid As New Fluid

            GeneralDebugFlag = gendebugEnum.gendebugNone
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Very first statement")
            If System.Diagnostics.Debugger.IsAttached Then
                EXE_Mode = False
            Else
                EXE_Mode = True
            End If
            EXE_Mode = True

            ' If IseLicenseManagerRunning reports true, End stops the process at once, before any
            ' window is shown or any file is touched.
            If IseLicenseManagerRunning() Then End
            Call SetFonts(Me)

            ' COLOR THE OUTLINE OF THIS FORM BASED ON THE SHADING SCHEME YOU USE:
            Dim co1 As Color = Color.Black
            Dim co2 As Color = Color.Black
            Dim co3 As Color = Color.White

            FRM_Outline.BackgroundImage = My.Resources.AFT_Arrow_SplashScreen
            ' co1 is the base color for the progress bar gradient. co2 and co3 (black and white)
            ' color the label text below.
            co1 = Color.FromArgb(0, 105, 113)

            ' Only the build number decides the prerelease state. For example, build 1050 is
            ' prerelease and shows the tag banner, while builds 1099 and above hide all three
            ' banner controls.
            IsPrerelease = My.Application.Info.Version.Build < 1099
            If IsPrerelease Then
                LBL_PreReleaseTag.Text = PrereleaseTag
                PIC_PreReleaseBackground.Visible = True
                PIC_PreReleaseBackground.BringToFront()
                PIC_PreReleaseBackground.Top = 105
                PIC_PreReleaseBackground.Left = 0
                PIC_PreReleaseBackground.Width = Width
                PIC_PreReleaseBackground.Height = 60
                LBL_PreReleaseNote.Visible = True
                LBL_PreReleaseNote.BringToFront()

                LBL_PreReleaseTag.Left = 10
                ' The tag is centered vertically inside the 60-pixel banner that starts at 105.
                ' VB's "/" gives a Double, which is rounded back to an Integer. A 13-pixel label
                ' gives 105 + 47/2 = 105 + 23.5, which rounds to even, so Top = 129.
                LBL_PreReleaseTag.Top = PIC_PreReleaseBackground.Top + (PIC_PreReleaseBackground.Height - LBL_PreReleaseTag.Height)/2

                LBL_PreReleaseNote.Left = LBL_PreReleaseTag.Right
                ' The note label starts where the tag ends and uses the same centering formula, so
                ' both labels sit on one line inside the banner.
                LBL_PreReleaseNote.Top = PIC_PreReleaseBackground.Top + (PIC_PreReleaseBackground.Height - LBL_PreReleaseNote.Height)/2
                LBL_PreReleaseTag.Visible = True
                LBL_PreReleaseTag.BringToFront()
            Else
                PIC_PreReleaseBackground.Visible = False
                LBL_PreReleaseNote.Visible = False
                LBL_PreReleaseTag.Visible = False
            End If

            LBL_Copyright.ForeColor = co2
            LBL_License.ForeColor = co2
            LBL_LicenseTo.ForeColor = co2
            LBL_ReleaseDate.ForeColor = co3
            LBL_RightMgmtInfo.ForeColor = co2
            LBL_Version.ForeColor = co3

            PROG_StartupProgress.Properties.StartColor = co1
            ' The gradient runs from co1 to a 15% darker shade of the same color.
            PROG_StartupProgress.Properties.EndColor = ControlPaint.Dark(co1, 0.15!)

            BackColor = Color.LightSteelBlue

            LBL_Version.Visible = False
            LBL_Version.Top = 164
            LBL_Version.Left = 340

            LBL_ReleaseDate.Visible = False
            LBL_ReleaseDate.Text = ""
            LBL_ReleaseDate.Top = LBL_Version.Top + 20
            LBL_ReleaseDate.Left = LBL_Version.Left
            LBL_ReleaseDate.Width = 150
            LBL_ReleaseDate.Height = 18

            LBL_RightMgmtInfo.Text = "> Starting Application"
            LBL_RightMgmtInfo.Left = 19
            LBL_RightMgmtInfo.Top = 221

            LBL_License.Visible = False

            PROG_StartupProgress.Top = LBL_RightMgmtInfo.Top + 37

            LBL_Copyright.Top = 280
            LBL_LicenseTo.Top = 280
            LBL_License.Top = 292

            ' The splash is centered and shown early so that the status label and progress bar can
            ' repaint during the slow steps that follow.
            Me.CenterToScreen()
            Show()
            Visible = True

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting log folder")
            ' The Logs folder is created before the file log writer is pointed at it.
            If Directory.Exists(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\Logs") = False Then
                Directory.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\Logs")
            End If
            ' The log base name removes the "AFT " prefix from the product name.
            My.Application.Log.DefaultFileLogWriter.CustomLocation = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\Logs"
            ' Each launch gets its own error log name, stamped to the second. "HH" is a 24-hour
            ' clock.
            My.Application.Log.DefaultFileLogWriter.BaseFileName = My.Application.Info.ProductName.Replace("AFT ", "") + "Error." + Format(Now, "yyyy.MM.dd_HH.mm.ss")

            'THIS SETS THE VERSION INFORMATION
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SetVersionInfo")
            ' SetVersionInfo runs before the version labels are filled from GetAppVersionString.
            SetVersionInfo()

            'set current folder to the exampledatafiles folder
            Environment.CurrentDirectory = GetExampleFilesPath()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Checking on Matlib, DemoType = " + ToSTR(DemoType))
            intRedPos = 0
            Try
                ' The application's major, minor and build numbers must match entries 1 to 3 of
                ' MatLibTest.VerInfo. Any single mismatch sets intRedPos to 1.
                If My.Application.Info.Version.Major <> MatLibTest.VerInfo(1) Then intRedPos = 1
                If My.Application.Info.Version.Minor <> MatLibTest.VerInfo(2) Then intRedPos = 1
                If My.Application.Info.Version.Build <> MatLibTest.VerInfo(3) Then intRedPos = 1
                ' A mismatch ends the process only when EXE_Mode is set. Uses "And", so both
                ' operands are evaluated.
                If intRedPos <> 0 And EXE_Mode Then
                    ShowMessage("One or more application files are corrupted. Please rerun setup.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                    End
                End If
            Catch ex As Exception
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In MatLib catch")
                ' Any exception while reading the library version, such as a missing library,
                ' shows the message and ends the process.
                ShowMessage(ex, Me, "One or more application files are corrupted or are not found. Please rerun setup.")
                End
            End Try

            ' In test-battery mode the command line is never treated as a model path, so strTemp
            ' stays empty.
            If CLTestBatteryMode Then
                strTemp = ""
            Else
                ' Quotes are removed so that a quoted path with spaces stays whole. For example,
                ' "C:\P\app.exe" "D:\M\a b.mdl" becomes C:\P\app.exe D:\M\a b.mdl.
                strTemp = Environment.CommandLine.Trim().Replace(Convert.ToChar(34), "") 'remove double quotes
                ' A command line that ends with .EXE has no argument, so strTemp becomes empty. An
                ' empty strTemp later allows the module activation read and the startup dialog.
                If ToUpperAFT(strTemp.Trim()).EndsWith(".EXE") Then
                    strTemp = ""
                Else
                    ' Keeps everything after ".EXE " (5 characters). In the example above this
                    ' gives D:\M\a b.mdl, which is opened as the project further down.
                    strTemp = strTemp.Substring(ToUpperAFT(strTemp).IndexOf(".EXE ") + 5)
                End If
            End If

            ' The wait cursor stays until the startup branch finishes or the batch run exits.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            LBL_Version.Visible = True
            LBL_ReleaseDate.Visible = True
            LBL_RightMgmtInfo.Text = "> Checking For License"
            LBL_License.Visible = True
            LBL_Copyright.Visible = True

            LBL_Version.Text = "Release " + GetAppVersionString(9)
            LBL_ReleaseDate.Text = "Build " + GetAppVersionString(8)

            Dim strLicense As String = ""

            AppLicenseNum = ""
            ' Fields 1 to 3 of the license user info are joined with new lines for display. Field
            ' 4 is kept separately as AppLicenseNum.
            strLicense = GetUserInfoFromLicense(1)
            strLicense += vbNewLine + GetUserInfoFromLicense(2)
            strLicense += vbNewLine + GetUserInfoFromLicense(3)
            AppLicenseNum = GetUserInfoFromLicense(4)

            LBL_License.Text = strLicense
            LBL_Copyright.Text = GetCopyrightInfo()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting to show splash and moving icon")

            Show()
            Visible = True

            ' CREATE LIST OF AFT THEMES TO ALLOW AFT IN EXCEL TO COMMUNICATE THEMENAME TO DEVEXPRESS THEME NAMES
            ' COLLECT THEMES AND POPULATE DICTIONARY
            ' Only collecting the main theme colors
            AFTtoDevExprThemeNames = New SortedDictionary(Of String, String)
            ' Only skins actually registered with the SkinManager get an entry, so a missing skin
            ' just leaves its friendly name out of the dictionary.
            For Each s As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
                Select Case s.SkinName
                    Case "AFT"
                        AFTtoDevExprThemeNames.Add("Default", s.SkinName)
                    Case "The Bezier"
                        AFTtoDevExprThemeNames.Add("Gray", s.SkinName)
                    Case "Office 2013"
                        AFTtoDevExprThemeNames.Add("White", s.SkinName)
                    Case "Office 2010 Blue", "Office 2010 Black", "Office 2010 Silver"
                        ' The three Office 2010 skins map to short keys by removing the prefix.
                        ' For example, "Office 2010 Blue" is stored under "Blue".
                        AFTtoDevExprThemeNames.Add(s.SkinName.Replace("Office 2010 ", ""), s.SkinName)
                End Select
            Next

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SetRegionalSettings")
            SetRegionalSettings()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SetupGlobalPaths")
            SetupGlobalPaths()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SetInitialFileNames")
            SetInitialFileNames()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Read_INI_INIControls")
            Read_INI_INIControls()
            ' Tested only after Read_INI_INIControls has run. When set, the release date label is
            ' replaced by two version strings.
            If EnableHPTFeatures Then
                LBL_ReleaseDate.Text = GetAppVersionString(8) + " " + GetAppVersionString(4)
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling CheckNetworkInstallation")
            CheckNetworkInstallation()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting parameters")

            ' Run limits and module-enabled flags are cleared here, so only the license checks
            ' below can turn them back on.
            LimitRuns = 0
            MeansCostDataAvailable = False
            KBaseEnabled = False

            ' Created before any module checks, so it exists for code that shows global messages
            ' during the rest of startup.
            FormGlobalMesssage = New Cancel_Form

            ' The elbow K-factor and tank cap geometry tables are filled once here, before any
            ' pipe or junction object is created.
            SetupMillerElbowKFactors(MillerElbowKFactorStructs)
            SetupTankCapGeometries(TankCapGeometries)

            GSCEnabled = False
            XTSEnabled = False
            APSEnabled = False
            ANSEnabled = False
            SSLEnabled = False

            ' Module defaults load after the enabled flags are cleared and before the saved state
            ' is marked clean. A new session therefore starts with no unsaved changes.
            LoadModuleStartDefaults()

            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved

            If Not ViewerVersion And DemoType = 0 Then
                ' They were not present and the model is not the Demo or LDS Version
                ' WE NEED TO CHECK THE APPLICATION OUT OF THE RIGHTS MANAGEMENT SERVER
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading the startup message form")
                ' Only licensed full versions (not viewer, DemoType 0) show the copy-protection
                ' status. DoEvents repaints the splash label before the license check blocks.
                LBL_RightMgmtInfo.Text = "> " & GetCopyProtectionText(ModuleEnum.ModuleNone)
                LBL_RightMgmtInfo.Visible = True
                My.Application.DoEvents()
            End If
            ' Every protection mode is reset to none first. Because ProtectionMode was just reset,
            ' the If below is true each time, so CheckAppProtection runs on every startup.
            ProtectionMode = protectmodeEnum.protectmodeNoProtection
            ProtectionModeGSC = protectmodeEnum.protectmodeNoProtection
            ProtectionModeSSL = protectmodeEnum.protectmodeNoProtection
            ProtectionModeXTS = protectmodeEnum.protectmodeNoProtection
            ProtectionModeAPS = protectmodeEnum.protectmodeNoProtection
            ProtectionModeANS = protectmodeEnum.protectmodeNoProtection
            ProtectionModePFA = protectmodeEnum.protectmodeNoProtection
            ChempakProtectionMode = protectmodeEnum.protectmodeNoProtection


            If ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                'HPROTECT1561 - CHECK THROUGH APP PROTECTION LEVELS (CI, SSL, LIC) IN ORDER OF PRIORITY 
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting to check app protection")
                ' CheckAppProtection is what can set ProtectionMode to a non-zero value for the
                ' hash step that follows.
                CheckAppProtection(0, strErrMsg, True, True)
            End If
            ' Check Parameter ProtectMode
            If ProtectionMode <> 0 Then
                ' The hash input is the machine name followed by s_parametricSecurityKey, so the
                ' file content is tied to this machine.
                Dim path As String = $"{Environment.MachineName}{s_parametricSecurityKey}"

                Dim hash As String
                ' Each of the 32 hash bytes becomes two lowercase hex digits, giving a
                ' 64-character string. For example, byte 10 becomes "0a".
                Using sha256Hash As SHA256 = SHA256.Create()
                    Dim data = sha256Hash.ComputeHash(Encoding.UTF8.GetBytes(path))
                    Dim sBuilder = New StringBuilder()
                    For Each t In data
                        sBuilder.Append(t.ToString("x2"))
                    Next
                    hash = sBuilder.ToString()
                End Using

                ' File.CreateText overwrites any existing license file with the new hash.
                Using sw = File.CreateText(BuildFilePath("Parametric.paralicense", 8))
                    sw.Write(hash)
                End Using
            End If

            ' The five folders are built from special folders, the app name and the major version.
            ' AFTProgramFiles and AFTChemPakFilesCurrentVersion are sources. AFTMyDocumentsData,
            ' UserDirName and parSettings are per-user destinations.
            LBL_RightMgmtInfo.Text = "> Setting up source files."

            Dim AFTProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Mimerix\" & AppName & " " & My.Application.Info.Version.Major & "\Default Supporting Files"
            Dim AFTChemPakFilesCurrentVersion As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Mimerix\Default Supporting Files"
            Dim AFTMyDocumentsData As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Mimerix\" & AppName & " " & My.Application.Info.Version.Major
            Dim UserDirName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mimerix\" & AppName & "\" & My.Application.Info.Version.Major
            Dim parSettings As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Mimerix"
            ' If the installed default folder is missing, no files are copied and no user folders
            ' are created here.
            If Directory.Exists(AFTProgramFiles) Then
                ' The Examples and Verification Files copies are always queued. The Chempak Data
                ' copy is queued only when its shared folder exists.
                Dim taskArray As New List(Of Action)
                taskArray.Add(Sub() BulkCopyFilesInDirectory(AFTProgramFiles & "\" & "Examples", AFTMyDocumentsData & "\Examples"))
                taskArray.Add(Sub() BulkCopyFilesInDirectory(AFTProgramFiles & "\" & "Verification Files", AFTMyDocumentsData & "\Verification Files"))
                If Directory.Exists(AFTChemPakFilesCurrentVersion) Then
                    taskArray.Add(Sub() BulkCopyFilesInDirectory(AFTChemPakFilesCurrentVersion & "\" & "Chempak Data", parSettings & "\Chempak Data"))
                End If
                ' Parallel.Invoke runs the copies at the same time and returns only when all have
                ' finished. An exception in any copy comes back as an AggregateException, which
                ' reaches the outer Catch.
                Parallel.Invoke(taskArray.ToArray)

                ' The user folders are created after the bulk copies, before the single-file
                ' copies into them.
                If Directory.Exists(UserDirName) = False Then
                    Directory.CreateDirectory(UserDirName)
                End If
                If Directory.Exists(AFTMyDocumentsData) = False Then
                    Directory.CreateDirectory(AFTMyDocumentsData)
                End If
                ' control.aft is copied only when the user does not already have one, so an edited
                ' copy is never replaced.
                If File.Exists(AFTProgramFiles & "\" & "control.aft") Then
                    If File.Exists(UserDirName & "\" & "control.aft") = False Then
                        FileIO.FileSystem.CopyFile(AFTProgramFiles & "\" & "control.aft", UserDirName & "\" & "control.aft")
                    End If
                End If

                ' The Excel import workbook follows the same rule: it is copied only if absent
                ' from the user documents folder.
                If File.Exists(AFTProgramFiles & "\" & AppName & " Excel Import Workbook.xlsx") Then
                    If File.Exists(AFTMyDocumentsData & "\" & AppName & " Excel Import Workbook.xlsx") = False Then
                        FileIO.FileSystem.CopyFile(AFTProgramFiles & "\" & AppName & " Excel Import Workbook.xlsx", AFTMyDocumentsData & "\" & AppName & " Excel Import Workbook.xlsx")
                    End If
                End If
            End If

            ' DoEvents lets the PulsePak label paint before the long initialization below.
            If PulsePakMode Then
                LBL_PulsePak.Visible = True
                Application.DoEvents()
            End If

            ' A fresh AutoSave and UndoRedoMgr are created for this session, before any project is
            ' built.
            AutoSaveObj = Nothing
            AutoSaveObj = New AutoSave
            UndoRedoManager = New UndoRedoMgr

            If Not ViewerVersion And DemoType = 0 Then
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Unloading the startup message form")
            End If

            LBL_RightMgmtInfo.Text = "> Loading user preferences."
            LBL_RightMgmtInfo.Visible = True
            My.Application.DoEvents()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting to read the INI file General Preferences")
            ' General preferences must be read here because ShowStartUpWindow,
            ' ShowActivateModulesStartup and ShowNewVersionWelcomeAtStartup are all tested later
            ' in this handler.
            Read_INI_GeneralPref(1)

            ' When a model was named on the command line, saved module activations are not read
            ' and no modules are checked out at this point.
            If strTemp.Length = 0 Then 'If They Started The App From a Model Then We Don't Need To Read This
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("No args, reading INI file Active Modules")
                Read_INI_ActivateModules()

                '''' LOAD PROTECTION LEVELS FROM RIGHTS SERVER IF PULSEPAK IS NOT IN USE
                '''' AND AFT IS NOT IN VIEWER MODE AND AFT IS NOT IN DEMO TYPE (MEANING CALCULATION LIMITED MODE)
                If MaxAllowedPipes = 25 And DemoType = 0 Then
                ElseIf Not GeneralPref.ShowActivateModulesStartup Then
                    If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Checking out requested modules")
                    ' Reached only when the startup activation prompt is off and the 25-pipe
                    ' licensed case did not apply. In that 25-pipe case nothing is checked out.
                    CheckOutRequestedModules()
                End If
            End If

            LBL_RightMgmtInfo.Text = "> Initializing application objects."
            My.Application.DoEvents()

            ' Component data is initialized before the unit array and output parameter objects are
            ' set up.
            ComponentData.Initialize()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting up units")
            SetUpUnitArray()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting up output parameter objects")
            SetUpOutputParamObjects()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting up global objects")
            ' The shared junction object marked as temporary holds every junction type. The inline
            ' note requires it to exist before form names are set up.
            AllJctTypeObj = New JunctionCommon 'Set To All Junction Types Defined As Possibilities,Must Be Done Before SetUpFormNames
            AllJctTypeObj.SetObjWithAllJctTypes()
            AllJctTypeObj.ThisIsATempObj = True

            GeneralPipeDataObj = New Pipe_Cls 'SET TO ALL PIPE DATA DEFAULT VALUES
            GeneralPipeDataObj.ThisIsATempObj = True

            ' Both arrays are reset to a single default element at index 0.
            ReDim PipeObj(0)  'SET UP DEFAULT PIPE
            PipeObj(0) = New Pipe_Cls
            ReDim JctObj(0)   'SET UP DEFAULT JUNCTION
            JctObj(0) = New JunctionCommon
            ' The language object is created before the main window, which is constructed next.
            LanguageObj = New Language(languageNames.English, True)

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading MDI_Form")
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Error = " + ToSTR(Err.Number) + " (" + Err.Description + ")")

            ' The progress bar advances in fixed steps (33, 40, 50, 60, 66, 75, 100) as each phase
            ' of main window setup finishes.
            PROG_StartupProgress.Position = 33
            LBL_RightMgmtInfo.Text = "> Setting up the primary windows."
            My.Application.DoEvents()
            FORMMDI = New MDI_Form

            ' FORMMenus is the same object as FORMMDI. Toolbar items changed through either name
            ' affect one window.
            FORMMenus = FORMMDI

            PROG_StartupProgress.Position = 40

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling InitialInfo")

            ' InitialInfo needs FORMMDI and FORMMenus to exist and needs CrcTest from
            ' SetInitialFileNames.
            InitialInfo()

            PROG_StartupProgress.Position = 50
            FORMMDI.Initiialize()
            PROG_StartupProgress.Position = 60
            ' The main window stays disabled for the rest of startup. It is re-enabled after the
            ' outer Try ends.
            FORMMDI.SetAppEnabled(False)
            PROG_StartupProgress.Position = 66

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading app icons")
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Set FormMDI.Icon")
            FORMMDI.Icon = My.Resources.AFT_Arrow_64x64_ico

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Starting to show splash and moving icon")

            PROG_StartupProgress.Position = 75
            LBL_RightMgmtInfo.Text = "> Setting up a new project."
            My.Application.DoEvents()
            ' The call tree is initialized before the toolbars are adjusted and before the main
            ' forms are shown.
            Call InitializeCallTree()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Resetting toolbars")
            If EXE_Mode Then FORMMenus.tb_File_SmartPlant.Visible = False

            ' The optimization control toolbar item is always hidden and cost settings always
            ' shown at startup. The SmartPlant item is hidden only in EXE_Mode.
            FORMMenus.tb_Analysis_OptimizationControl.Visible = False
            FORMMenus.tb_Analysis_CostSettings.Visible = True

            PROG_StartupProgress.Position = 100
            FORMMDI.ShowMainForms()

            If intErr = -1 Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Dim msg As New Text.StringBuilder()
                msg.Append("The junction source bitmap file could not be found. The required file is SOURCE.BMP and it must exist in either the ")
                msg.Append(My.Application.Info.DirectoryPath).Append("\GRAPHICS or the ").Append(CurDir()).AppendLine(" directory.")
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                End
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting up constraints")

            ' Four separate requirement managers are created, each initialized with its own
            ' starting type: -1 for pipes, 0 for junctions, and a component enum value for pumps
            ' and control valves.
            PipeConstraints = New DesignRequirementMgr()
            PipeConstraints.InitializeConstraintTypes(-1)
            PumpConstraints = New DesignRequirementMgr()
            PumpConstraints.InitializeConstraintTypes(ComponentData.OptParametersEnum.pump_datum_el)
            CVConstraints = New DesignRequirementMgr()
            CVConstraints.InitializeConstraintTypes(ComponentData.CVOptParametersEnum.valvept_interval)
            JctConstraints = New DesignRequirementMgr()
            JctConstraints.InitializeConstraintTypes(0)

            ' The transient output file object must exist before projects are set up below.
            TransOutFile = New CodeBase.TransientOutputFile

            ' SetDemoColors runs first. Each CheckAndSetIconColors result is then stored back on
            ' the same shared junction object for pressure, temperature and cost.
            With AllJctTypeObj
                SetDemoColors()
                AllJctTypeObj.InitialPressure = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupPressure))        'Set Up Junction Colors
                AllJctTypeObj.InitialTemperature = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupTemperature))
                AllJctTypeObj.InitialCost = .CheckAndSetIconColors(CShort(PhysicalPropertiesEnum.paramGroupCost))
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.InitialPressure = " + AllJctTypeObj.InitialPressure.ToString)
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.InitialTemperature = " + AllJctTypeObj.InitialTemperature.ToString)
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("AllJctTypeObj.InitialCost = " + AllJctTypeObj.InitialCost.ToString)
            End With

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling ReadApplicationInitializationFile")

            ' The application initialization file is read after the constraint managers and icon
            ' colors exist, and before project objects are initialized.
            ReadApplicationInitializationFile()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done Calling ReadApplicationInitializationFile")
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling InitializeProjectObjects")

            InitializeProjectObjects()

            ' Workspace layer nodes load after InitializeProjectObjects and before
            ' SetupNewProject.
            FORMMDI.WorkspaceLayers.LoadNodes()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SetupNewProject")
            SetupNewProject()

            ' Module token states are reset to unknown after CheckOutRequestedModules has already
            ' used their requested values.
            XTSTotkenState = copyproStateEnum.copyproStateUnknown
            GSCTotkenState = copyproStateEnum.copyproStateUnknown
            SSLTotkenState = copyproStateEnum.copyproStateUnknown
            PFATotkenState = copyproStateEnum.copyproStateUnknown
            APSTotkenState = copyproStateEnum.copyproStateUnknown
            ANSTotkenState = copyproStateEnum.copyproStateUnknown

            ' If AFT was being used in transfer mode and restarted then it will throw a bunch of compatibility warning
            ' messages.  So to avoid that we need to read in the transfer form settings here.
            GraphParameters.ReadTransferUserDefaults()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Showing MDI form")

            ' A failure to show the main window is reported but does not stop startup. The
            ' scenario manager and active form are still set next.
            Try
                FORMMDI.Show()
            Catch ex As Exception
                ShowMessage(ex, Me)
            End Try

            FORMMDI.ScenarioMgrControl1.initialize()
            FORMMDI.Visible = True
            FORMMDI.SetActiveForm(FORMWorkspace)

            My.Application.DoEvents()

            ' Help links are created after the main window is visible. Outside EXE_Mode, help
            ' exceptions are raised as assertion failures.
            HelpSource.HelpLinks = New HelpSource.HelpLinksClass()

            If Not EXE_Mode Then
                HelpSource.HelpLinks.DisplayExceptionsAsAssertionFailures = True
            End If

            SolutionUtilitiesData.ParametricStudyManager = New Manager

            ' Batch test mode runs only when the app was started from the command line with the
            ' test-battery flag. It replaces the startup dialog and layout branches below.
            If StartedFromCommandLine AndAlso CLTestBatteryMode Then
                Hide()
                Call Read_INI_Layout()
                FORMWorkspace.Show()
                ' The batch manager runs silently on a project file list loaded from
                ' CLTestBatteryPath. BTN_Start_Click is called directly, just as if the button had
                ' been pressed.
                FormBatchManager = New BatchManager_Form
                BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList
                FormBatchManager.CHK_SilentRun.Checked = True
                Environment.CurrentDirectory = CLTestBatteryPath
                FormBatchManager.LoadFileListCL()
                FormBatchManager.BTN_Start_Click(Me, New EventArgs())

                Cursor.Current = Cursors.Default
                ' Exit Sub leaves inside the Try, so the SetAppEnabled(True) after End Try is
                ' skipped on this path and the process exits instead.
                Me.Close()
                Me.Refresh()
                My.Application.DoEvents()

                Application.Exit()
                Exit Sub
            End If

            ' The startup dialog appears only when the preference allows it and no model path came
            ' from the command line.
            If GeneralPref.ShowStartUpWindow And strTemp.Length = 0 Then
                Hide()
                Dim SuiForm As New StartupControl_Form
                ' The dialog's result is stored in this form's DialogResult property. FormExitType
                ' then decides the branch.
                DialogResult = SuiForm.ShowDialog(FORMMDI)

                ' Ticking "don't show again" is written straight back to the INI, so it persists
                ' even if startup fails afterwards.
                If SuiForm.CHK_DontShowAgain.Checked Then
                    GeneralPref.ShowStartUpWindow = False
                    Write_INI_GeneralPref()
                End If

                With SuiForm
                    Select Case .FormExitType

                        ' Choosing the workspace does nothing more here, and the empty workspace
                        ' stays open.
                        Case StartupControl_Form.FormExitOptions.startupWorkspace

                        Case StartupControl_Form.FormExitOptions.startupOpenModel

                            ' The model path comes from the dialog. The current folder is moved to
                            ' the model's folder before OldProject opens it.
                            ProjectPathName = .FileToOpen.Trim()
                            ProjectName = ProjectPathName.Trim()
                            Environment.CurrentDirectory = GetFolderPathOnly(ProjectPathName)
                            OldProject()

                        ' Fast Track keeps only the module rights that the chosen options need.
                        ' Each of XTS, GSC and ANS is either re-checked or turned off.
                        Case StartupControl_Form.FormExitOptions.startupFastTrackModel

                            ' RETAIN ONLY THE RIGHTS TO THE MODULE(S) REQUIRED FOR THE FAST TRACK MODEL
                            If .FastTrackOptions.UseXTS Then
                                CheckXTSProtection(0, strErrMsg, True, True)
                            Else
                                XTSEnabled = False
                            End If

                            If .FastTrackOptions.UseGSC Then
                                CheckGSCProtection(0, strErrMsg, True, True)
                            Else
                                GSCEnabled = False
                            End If

                            If .FastTrackOptions.UseANS Then
                                CheckANSProtection(0, strErrMsg, True, True)
                                ' Without ANS, sizing mode is set to unavailable. With ANS and a
                                ' mode still marked unavailable, sizing switches to network mode.
                                ' Any other existing mode is left unchanged.
                                If Not ANSEnabled Then
                                    FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
                                ElseIf FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable Then
                                    FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
                                End If
                                UpdateOutputParamsForANS()
                            Else
                                ANSEnabled = False
                            End If

                            ' DefinedFluid becomes true only when one of the two fluid options
                            ' below gives a usable fluid.
                            Dim DefinedFluid As Boolean = False
                            Dim intRecFluidIndex As Integer = 0

                            ' Option 1 builds the fluid from a named custom fluid. It is accepted
                            ' only when SetUpCustomFluidData returns intErr = 0.
                            If .FastTrackOptions.WorkingFluidOption = 1 Then 'This is Custom Fluid Editor
                                If Not EmptyString(SuiForm.FastTrackOptions.WorkingFluidName) Then
                                    SetUpCustomFluidData(SuiForm.FastTrackOptions.WorkingFluidName, tempFluid, 0, intErr)
                                    If intErr = 0 Then DefinedFluid = True
                                End If
                            ElseIf .FastTrackOptions.WorkingFluidOption = 2 Then 'This is Use Recently Defined Fluid Property Values
                                intRecFluidIndex = CInteger(.FastTrackOptions.WorkingFluidIndex)
                                ' Option 2 uses an entry from the recent fluids list. For example,
                                ' index 3 with NumRecentFluids = 5 is parsed, while index 6 is
                                ' ignored and leaves no fluid defined.
                                If intRecFluidIndex <= NumRecentFluids Then
                                    Dim strFluid = RecentFluidList(intRecFluidIndex).FluidString
                                    tempFluid.ParseData(strFluid, False)
                                    DefinedFluid = True
                                End If
                            End If
                            ' A defined fluid becomes the only project fluid: variable properties
                            ' are turned off and the count is set to 1.
                            If DefinedFluid Then
                                With SystemData
                                    .VariableProperties = 0
                                    .NumberOfProjectFluids = 1
                                    ' ProjectFluid is resized to indexes 0 and 1. The fluid is
                                    ' stored at index 1, and the New Fluid placed there is
                                    ' replaced at once by tempFluid.
                                    ReDim .ProjectFluid(1)
                                    .ProjectFluid(1) = New Fluid
                                    .ProjectFluid(1) = tempFluid
                                    ResetStateAndEnthalpyModels()
                                    .HeatXferAvailable = HXAvailEnum.XferMetLast
                                    ' The state and enthalpy models are reset before heat transfer
                                    ' availability and the fluid form entry are updated from
                                    ' IsFluidAllDefined.
                                    FORMMDI(CInt(PrimaryFormEnum.FormFluid)) = IsFluidAllDefined()
                                End With
                            End If

                    End Select
                End With
                ' The dialog's controls are disposed once all its results have been read.
                DisposeControls(SuiForm)
                Call PrimaryWindowTools.ChangeMenus(1)
            ElseIf strTemp.Length > 0 Then
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Loading Command Line Project: " + strTemp)
                ProjectPathName = strTemp
                ProjectName = ProjectPathName.Trim()
                Environment.CurrentDirectory = GetFolderPathOnly(ProjectPathName)
                OldProject()
                Call PrimaryWindowTools.ChangeMenus(1)
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Read_INI_Layout")
            ' If Read_INI_Layout does not mark a layout as read, the workspace form is shown on
            ' its own so the user still has a window.
            Call Read_INI_Layout()
            If Not LayoutRead Then
                With FORMWorkspace
                    If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Showing Workspace Form")
                    .Show()
                End With
            End If

            ' Demo setup runs after whichever project or layout was loaded.
            Call SetupDemo()

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Unloading Start Form")

            Windows.Forms.Cursor.Current = Cursors.Default

            ' The splash closes, which runs FrmClosing. Code after this line uses only FORMMDI and
            ' global preferences.
            Me.Close()

            ' The welcome window appears only for full, licensed, non-viewer sessions with
            ' ComplexityLevel below 100. It is owned by the main window and shown only if its
            ' features loaded.
            If GeneralPref.ShowNewVersionWelcomeAtStartup And ComplexityLevel < 100 And DemoType = 0 And ViewerVersion = False Then
                Dim NewFeatures As New NewVersionWelcome
                NewFeatures.Owner = FORMMDI
                If NewFeatures.FeaturesLoaded Then NewFeatures.Show()
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then DbgWriteGlobalMemoryStatus(False)

            Me.Refresh()
            My.Application.DoEvents()

        Catch ex As Exception
            ' Any startup exception is reported here. Steps after the failing one in the Try do
            ' not run.
            ShowMessage(ex, Me)
        End Try

        ' This sits after the Try, so re-enabling happens whether startup finished or threw,
        ' provided the main window was created.
        If FORMMDI IsNot Nothing Then FORMMDI.SetAppEnabled(True)
    End Sub

    ''' <summary>
    ''' Sets the global file names from PathObj and creates any missing INI, internal library or
    ''' user library file. An existing INI is migrated from the old one when present. Also creates
    ''' the notebook and the CrcTest object that InitialInfo uses later.
    ''' </summary>
    Private Sub SetInitialFileNames()

        Dim FileNum As Integer, FileCopyNum As Integer
        Dim ADBFile As String
        Dim CopyFile As String
        Dim strLine As String
        Dim SkipLine As Boolean

        ' In EXE_Mode, On Error Resume Next makes each failing statement be skipped. In the
        ' debugger, errors propagate to the caller's Catch.
        If EXE_Mode Then
            On Error Resume Next
        End If

        HelpFilePath = BuildFilePath("ARROW.CHM", 1)

        ' Every file name comes from PathObj, so SetupGlobalPaths must run before this routine.
        UserData_FileName = PathObj(PathEnum.UserDataMainPath).FileNameAndPath
        NetworkAvailDBFileName = PathObj(PathEnum.NetworkAvailDBFilePath).FileNameAndPath
        UserAvailDBFileName = PathObj(PathEnum.UserDataAvailPath).FileNameAndPath
        DefInternalDBFile = PathObj(PathEnum.DefaultInternalDBPath).FileNameAndPath
        INI_FileName = PathObj(PathEnum.INIPath).FileNameAndPath
        CustomToolbarFileName = PathObj(PathEnum.CustomToolbarPath).FileNameAndPath

        If GeneralDebugFlag = gendebugEnum.gendebugFileRedirect Then
            WriteDebugLineToFile("     *****     ", , , , , True)
            WriteDebugLineToFile("Setting Up File Names")
            WriteDebugLineToFile("UserData: " + UserData_FileName)
            WriteDebugLineToFile("NetworkAvailDB: " + NetworkAvailDBFileName)
            WriteDebugLineToFile("UserAvailDB: " + UserAvailDBFileName)
            WriteDebugLineToFile("DefInternalDB: " + DefInternalDBFile)
            WriteDebugLineToFile("INI_File: " + INI_FileName)
            WriteDebugLineToFile("CustomToolbar: " + CustomToolbarFileName)
            WriteDebugLineToFile("     *****     ", , , , , True)
        End If

        ' Creating the INI sets INIFileNotFound and writes a header line. If an older INI exists,
        ' its content is copied in with some changes.
        If FileExists(INI_FileName) = False Then
            INIFileNotFound = True
            If GeneralDebugFlag = gendebugEnum.gendebugFileRedirect Then WriteDebugLineToFile("INI does not exist: " + INI_FileName)
            FileCopyNum = FreeFile()
            ' The new INI stays open while the old one is read, and both are closed before the
            ' layer defaults are read from the old file.
            FileOpen(FileCopyNum, INI_FileName, OpenMode.Output)
            PrintLine(FileCopyNum, ToUpperAFT(AFTAppNameVer) + " INI FILE")
            CopyFile = PathObj(PathEnum.OldINIFilePath).FileNameAndPath
            If FileExists(CopyFile) Then
                FileNum = FreeFile()
                FileOpen(FileNum, CopyFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                ' The old file's first line (its header) is read and discarded, because the new
                ' header was already written.
                If EOF(FileNum) = False Then strLine = LineInput(FileNum)
                Do While EOF(FileNum) = False
                    strLine = LineInput(FileNum)
                    ' The two settings are rewritten with fixed values instead of the old ones,
                    ' keeping their key names.
                    If strLine.IndexOf("Elevation Specified") >= 0 Then
                        PrintLine(FileCopyNum, "Elevation Specified= 2")
                    ElseIf strLine.IndexOf("ShowNewVersionWelcomeAtStartup") >= 0 Then
                        PrintLine(FileCopyNum, "ShowNewVersionWelcomeAtStartup= -1")
                    ElseIf strLine.IndexOf("[Additional Loss Defaults]") >= 0 Then
                        SkipLine = True
                    ElseIf SkipLine Then
                        If String.IsNullOrWhiteSpace(strLine) Then
                            SkipLine = False
                        End If
                    Else
                        PrintLine(FileCopyNum, strLine)
                    End If
                Loop
                ' Both files must be closed before SetLayersParamDefaultsFromOldINI opens the old
                ' INI again.
                FileClose(FileNum)
                FileClose(FileCopyNum)
                ' Runs only when an old INI existed, so a brand-new INI gets no layer label
                ' defaults from this routine.
                SetLayersParamDefaultsFromOldINI(CopyFile)
                'RECREATE LAYER PARAMETER FUNCTIONALITY HPROTECT2416
                Delete_INI_Section("Primary")
            Else
                FileClose(FileCopyNum)
            End If
        End If

        ' A missing internal library file is created with only its header line.
        If FileExists(DefInternalDBFile) = False Then
            FileCopyNum = FreeFile()
            FileOpen(FileCopyNum, DefInternalDBFile, OpenMode.Output)
            PrintLine(FileCopyNum, "AFT INTERNAL LIBRARY")
            FileClose(FileCopyNum)
        End If

        If FileExists(UserData_FileName) = False Then
            If GeneralDebugFlag = gendebugEnum.gendebugFileRedirect Then
                WriteDebugLineToFile("UserData does not exist: " & UserData_FileName)
            End If

            ' An existing old user data file is copied and then relabelled. Otherwise a new file
            ' is created with the header line alone.
            CopyFile = PathObj(PathEnum.OldUserDataPath).FileNameAndPath
            If FileExists(CopyFile) Then
                System.IO.File.Copy(CopyFile, UserData_FileName)


                ' Only the first line containing "LOCAL USER DATABASE" is replaced, and the whole
                ' line becomes "LOCAL USER LIBRARY". The file is then rewritten.
                Dim uLines() As String = System.IO.File.ReadAllLines(UserData_FileName)
                Dim uLineCount As Integer = uLines.Length - 1
                For uLineIndex As Integer = 0 To uLineCount
                    If uLines(uLineIndex).Contains("LOCAL USER DATABASE") Then
                        uLines(uLineIndex) = "LOCAL USER LIBRARY"
                        Exit For
                    End If
                Next
                System.IO.File.WriteAllLines(UserData_FileName, uLines)
            Else
                FileCopyNum = FreeFile()
                FileOpen(FileCopyNum, UserData_FileName, OpenMode.Output)
                PrintLine(FileCopyNum, "LOCAL USER LIBRARY")
                FileClose(FileCopyNum)
            End If
        End If

        ' A legacy ADB_user.dat is moved to the user library name only when no such library exists
        ' yet. An existing library is never overwritten.
        ADBFile = BuildFilePath("ADB_user.dat", 3)
        ' The notebook and CrcTest are created after these checks. CrcTest must exist before
        ' InitialInfo computes its CRC.
        If FileExists(ADBFile) Then
            If FileExists(UserAvailDBFileName) = False Then
                'SHOULD WORK FOR LOCAL AVAIL USER LIBRARY SINCE ADB_USER.DAT = LIBRARY DATA
                Rename(ADBFile, UserAvailDBFileName)
            End If
        End If

        ' CREATE A NOTEBOOK
        DesignNotebookObj = New DesignNotebook

        ' CREATE THE CRC TEST MANAGER; IT HAS IT'S OWN INIT ROUTINE
        CrcTest = New Checksum_Cls
    End Sub

    ''' <summary>
    ''' Reads ShowNameNumber from the old INI's [WORKSPACE PREFERENCES] section and rebuilds the
    ''' workspace label lists from it. If either the section or the key is missing, it returns
    ''' without changing anything.
    ''' </summary>
    Private Sub SetLayersParamDefaultsFromOldINI(OldINIPath As String)

        Dim FileNumOldINI As Integer
        Dim ShowNameNumToolTips As Integer
        Dim ShowPipeName As Boolean = False
        Dim ShowPipeNum As Boolean = False
        Dim sect As Integer, ln As Integer, txt As String, varb As String

        ' The file is closed right after the key lookup on every path, before any exit.
        FileNumOldINI = FreeFile() 'OPEN OLD INI FILE AND READ OBJECT NAME DISPLAY MODE
        FileOpen(FileNumOldINI, OldINIPath, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(FileNumOldINI, "[WORKSPACE PREFERENCES]", sect)
        If sect > 0 Then
            GetInputLine("ShowNameNumber", ln, txt, varb)
            FileClose(FileNumOldINI)
            ' A positive ln means the key was found. txt holds its value, which is converted to an
            ' integer.
            If ln > 0 Then
                ShowNameNumToolTips = CInteger(txt)
            Else
                Exit Sub
            End If
        Else
            FileClose(FileNumOldINI)
            Exit Sub
        End If

        ' The label lists are cleared only once a value has been found. Each list is then given a
        ' single special-group entry.
        WorkspaceLabelsPref.PipeParameters.Clear()
        WorkspaceLabelsPref.JctParameters.Clear()

        ' Both special groups start empty. Entries are added below in a fixed order.
        WorkspaceLabelsPref.PipeParameters.Add(OutputParamGroupEnum.paramGroupPipeSpecial,
            New List(Of Tuple(Of Integer, String)))
        WorkspaceLabelsPref.JctParameters.Add(OutputParamGroupEnum.paramGroupJctSpecial,
            New List(Of Tuple(Of Integer, String)))

        'SETS INITIAL DEFAULTS (ONLY IF MATCH EXISTS IN OLD INI FILE)
        Select Case ShowNameNumToolTips
            Case 2
                ShowPipeName = True
            Case 1
                ShowPipeNum = True
            Case 3
                ShowPipeName = True
                ShowPipeNum = True
        End Select

        ' Values 1 and 3 add pipe ID numbers and junction unique IDs. Values 2 and 3 add pipe
        ' names and junction numbers. Any other value adds neither.
        If ShowPipeNum Then
            WorkspaceLabelsPref.PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Convert.ToInt32(OutputPipeParamEnum.pipeID_number), "None"))
            WorkspaceLabelsPref.JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Convert.ToInt32(OutputJctParamEnum.juncParam_UniqueID), "None"))
        End If

        ' For example, value 3 leaves pipes with ID number, name and linear K factor, and
        ' junctions with unique ID, number and component type.
        If ShowPipeName Then
            WorkspaceLabelsPref.PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Convert.ToInt32(OutputPipeParamEnum.pipeParam_Name), "None"))
            WorkspaceLabelsPref.JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Convert.ToInt32(OutputJctParamEnum.juncParam_Number), "None"))
        End If

        ' The linear K factor and component type entries are added whatever the value was, so
        ' every migrated INI shows them.
        WorkspaceLabelsPref.PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Convert.ToInt32(OutputPipeParamEnum.pipeParam_LinearKFactor), "None"))
        WorkspaceLabelsPref.JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Convert.ToInt32(OutputJctParamEnum.juncParam_Component_Type), "None"))
    End Sub

    ''' <summary>
    ''' Runs only when Install.dat exists. If ClientSetup is not marked "Done" in the registry and
    ''' the INI's [Network] section has no LOCAL or NETWORK SysFilesInstalled value, it asks whether
    ''' to stop or continue.
    ''' </summary>
    Private Sub CheckNetworkInstallation()

        Dim b As String, c As Integer, FileNum As Integer, FileName As String
        Dim FileExists As Boolean, FirstTime As Boolean
        Dim UserChoice As Integer, Temp As String
        Dim KeyExists As Boolean, KeyValue As String
        Dim bReturn As DialogResult
        Dim RadioForm As General_RadioButtons_Form
        Dim strMessage As String

        ' In EXE_Mode, errors in this routine are skipped statement by statement instead of
        ' reaching the Load handler's Catch.
        If EXE_Mode Then
            On Error Resume Next
        End If

        FileName = BuildFilePath("Install.dat", 1)

        FileExists = CommonFiles.FileExists(FileName)

        ' With no Install.dat, every network check and the prompt are skipped.
        If FileExists = False Then Exit Sub

        FirstTime = True 'SET DEFAULT OF FIRST TIME INSTALLATION OF CLIENTSETUP = TRUE  

        ' A registry value of exactly "Done" marks the client as set up, and the INI is not read.
        GetKeyInfoFromRegistry("ClientSetup", KeyExists, KeyValue) 'CHECK REGISTRY FOR TRUE/FALSE VALUE

        If KeyExists Then
            If KeyValue = "Done" Then FirstTime = False 'IF FALSE, SKIP TO THE EXIT
        End If

        If FirstTime Then 'IF TRUE, CONTINUE TO LOOK
            FileNum = FreeFile() 'OPEN SETTINGS.INI

            FileOpen(FileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

            FirstTime = True '(INITIAL)

            ' c becomes positive when the [Network] heading is found. Only then is
            ' SysFilesInstalled looked up.
            LoadHeadingData(FileNum, "[Network]", c)
            If c > 0 Then

                GetInputLine("SysFilesInstalled", UserChoice, Temp, b)

                If UserChoice > 0 Then

                    ' The comparison ignores case after ToUpperAFT. For example, "Local" or
                    ' "network" both count as already installed.
                    If ToUpperAFT(Temp) = "LOCAL" Or ToUpperAFT(Temp) = "NETWORK" Then

                        FirstTime = False
                    End If
                End If
            End If

            FileClose(FileNum)
        End If

        ' Once either the registry or the INI shows setup is complete, the dialog is skipped.
        If FirstTime = False Then Exit Sub

        RadioForm = New General_RadioButtons_Form()
        With RadioForm

            .Text = "Network Installation"
            .ShowCancel = False
            .ShowRemember = False
            .HelpID = 53

            strMessage = "This appears to be the first time " & AFTAppName & " has been run on this client."
            strMessage = strMessage & " The system files need to be registered locally in order for " & AFTAppName & " to run properly."
            strMessage = strMessage & " This is done by running the ClientSetup located on the network."
            strMessage = strMessage & vbNewLine & vbNewLine & "What would you like to do?"
            .LBL_GeneralOptions.Text = strMessage

            ' Two options are shown, and "Stop loading" is preselected.
            .NumOptions = 2
            .OPT_GeneralOptions_Option1.Text = "Stop loading " & AFTAppName & "."
            .OPT_GeneralOptions_Option2.Text = "Continue loading " & AFTAppName & "."
            .OPT_GeneralOptions_Option1.Checked = True

            .ArrangeForm(False)
            bReturn = .ShowDialog()

            ' A non-OK dialog result or OptChosen 0 sets UserChoice to 0. OptChosen 1 sets it to
            ' 1.
            If bReturn <> DialogResult.OK Or .OptChosen = 0 Then
                UserChoice = 0
            ElseIf .OptChosen = 1 Then
                UserChoice = 1
            End If
        End With

        ' A UserChoice of 0 ends the process at once. A UserChoice of 1 returns and lets startup
        ' go on.
        If UserChoice = 0 Then 'IF DIDN'T RUN CLIENTSETUP AND THEN SAVED INI AS NETWORK

            End

        ElseIf UserChoice = 1 Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills output parameter tables, sets the main window title, menu texts and default limits,
    ''' and seeds WorkspacePref.ColorArray. The entries around ColorKey are then overwritten with a
    ''' CRC of a data file and four color-derived values. Needs FORMMDI, FORMMenus and CrcTest to
    ''' exist already.
    ''' </summary>
    Private Sub InitialInfo()

        ' Per the inline note, the tables depend on the main window, so this must follow the
        ' creation of FORMMDI.
        FillOutputParamTablesFromCatalogue() ' they wait for the main window (SetUpOutputParamObjects)
        FORMMDI.Text = AFTAppName

        FORMMenus.tb_Help_About.Text = "&About " + AFTAppName + "..."
        FORMMenus.tb_Help_HowtoOrder.Text = "&How to Order " + AppName + "..."
        FORMMenus.tb_Help_WebLatest_Release.Text = "&Latest Release..."
        If EXE_Mode = False Then
            FORMMenus.TB_DEVELOPER_SOLVERERRORTRAPPING.Checked = True
        End If
        ProjectName = "Untitled"
        SettingOptimizationList = False
        ' A zero pipe limit means none was set, so it becomes 99999. A limit already set, such as
        ' 25, is kept. The junction and image limits are always 99999.
        If MaxAllowedPipes = 0 Then MaxAllowedPipes = 99999
        MaxAllowedJcts = 99999
        Graphics.VisualOutput.MaxVRImages = 99999
        ProjectDir = CurDir()
        OptAFTFileName = "opt_aft.txt"
        OptVRDFileName = "opt_vrd.txt"

        ' Resizes NumberOfComponentTypes to NumComponentTypes entries (indexes 0 to
        ' NumComponentTypes - 1), clearing all counts.
        ReDim NumberOfComponentTypes(CInt(NumComponentsEnum.NumComponentTypes) - 1) 'Erase Number of Component Type Variables
        Dim NumItems(CInt(NumComponentsEnum.NumComponentTypes) - 1) As Integer
        Dim Temp As String

        ChempakStatus = 2

        ' CREATE NEW OBJECT IF ONE DOESN'T EXIST ALREADY
        ObjectBackup = New BackupObjMgr

        ' Randomize seeds from the timer, so the 100 random entries differ on each run.
        Randomize()
        For Temp0 As Integer = 1 To 100
            ' Rnd is in [0, 1), so Rnd * 2147483646 + 1 is in [1, 2147483647). Int then gives a
            ' whole number from 1 to 2147483646, which fits CInt.
            WorkspacePref.ColorArray(Temp0) = CInt(Int(Rnd() * 2147483646 + 1))
        Next Temp0

        Dim FileNum As Integer, CRCLoc As String, LCRCTemp() As Byte, LCRCTempSize As Integer
        FileNum = FreeFile()

        CRCLoc = PathObj(PathEnum.ADBExeConfigPath).FileName

        ' Only the file name from PathObj is kept. BuildFilePath then resolves it against the
        ' Chempak data install level.
        CRCLoc = BuildFilePath(CRCLoc, 99, InstallLevelEnum.InstallForChempakData)
        If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("Trying to open " + CRCLoc.ToString)

        ' If the file is missing, the ColorKey entries keep their random values.
        If FileExists(CRCLoc) Then
            Try
                ' Open the file to be checksummed
                FileOpen(FileNum, CRCLoc, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' The buffer is sized to the file length from LOF. For example, a 1000-byte file
                ' gives indexes 0 to 999.
                ReDim LCRCTemp(LOF(FileNum) - 1)
                FileGet(FileNum, LCRCTemp)
                FileClose(FileNum)

                ' UBound is the last index, not the length. The 1000-byte example passes 999 to
                ' CRC32.
                LCRCTempSize = UBound(LCRCTemp)
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("lcrc = " + LCRCTempSize.ToString)
                ' ToOle(White) is 16777215. Times 10 this is 167772150, and Integer.MaxValue minus
                ' that is 1979711497. The other three flanking values use the same pattern with
                ' their own color, multiplier and sign.
                WorkspacePref.ColorArray(WorkspacePref.ColorKey - 2) = Integer.MaxValue - (ColorTranslator.ToOle(Color.White) * 10)
                WorkspacePref.ColorArray(WorkspacePref.ColorKey - 1) = (Integer.MaxValue - (ColorTranslator.ToOle(Color.Yellow) * 100)) * -1
                ' The CRC sits at ColorKey, with two color-derived values on each side of it.
                WorkspacePref.ColorArray(WorkspacePref.ColorKey) = CrcTest.CRC32(LCRCTemp, LCRCTempSize)
                WorkspacePref.ColorArray(WorkspacePref.ColorKey + 1) = Integer.MaxValue - (ColorTranslator.ToOle(Color.Magenta) * 100)
                WorkspacePref.ColorArray(WorkspacePref.ColorKey + 2) = (Integer.MaxValue - (ColorTranslator.ToOle(Color.Cyan) * 10)) * -1
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile(" WorkspacePref.ColorArray(" + ToSTR(WorkspacePref.ColorKey - 2) + ") = " + WorkspacePref.ColorArray(WorkspacePref.ColorKey - 2).ToString())
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile(" WorkspacePref.ColorArray(" + ToSTR(WorkspacePref.ColorKey - 1) + ") = " + WorkspacePref.ColorArray(WorkspacePref.ColorKey - 1).ToString())
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile(" WorkspacePref.ColorArray(" + ToSTR(WorkspacePref.ColorKey) + ") = " + WorkspacePref.ColorArray(WorkspacePref.ColorKey).ToString())
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile(" WorkspacePref.ColorArray(" + ToSTR(WorkspacePref.ColorKey + 1) + ") = " + WorkspacePref.ColorArray(WorkspacePref.ColorKey + 1).ToString())
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile(" WorkspacePref.ColorArray(" + ToSTR(WorkspacePref.ColorKey + 2) + ") = " + WorkspacePref.ColorArray(WorkspacePref.ColorKey + 2).ToString())
            Catch ex As Exception
                ' Any read or CRC failure is caught here. It is recorded only when MatLib
                ' debugging is on, and startup continues.
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("Open Failed ")
                Temp = ex.Message
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("Err.Description = " + Temp)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Checks the four modules in a fixed order: GSC, XTS, APS, ANS. For each one whose token state
    ''' is Requested, it looks for valid protection and runs that module's check only if the state
    ''' is then NotCheckedOut.
    ''' </summary>
    Private Sub CheckOutRequestedModules()
        Dim strErrorMsg As String
        Dim moduleTest As ModuleEnum

        ' FindValidModuleProtection can change GSCTotkenState, so the state is tested again after
        ' the call.
        If GSCTotkenState = copyproStateEnum.copyproStateRequested Then
            moduleTest = ModuleEnum.ModuleGSC
            FindValidModuleProtection(moduleTest, True)
            ' Only NotCheckedOut triggers CheckGSCProtection. Any other state after the search
            ' means the token is already held.
            If GSCTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CheckGSCProtection(0, strErrorMsg, True, True)
            Else
                ' NOTHING; ALREADY CHECKED OUT
            End If
        End If
        ' XTS follows the same request, search and check pattern as GSC.
        If XTSTotkenState = copyproStateEnum.copyproStateRequested Then
            moduleTest = ModuleEnum.ModuleXTS
            FindValidModuleProtection(moduleTest, True)
            If XTSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CheckXTSProtection(0, strErrorMsg, True, True)
            Else
                ' NOTHING; ALREADY CHECKED OUT
            End If
        End If
        ' APS follows the same pattern.
        If APSTotkenState = copyproStateEnum.copyproStateRequested Then
            moduleTest = ModuleEnum.ModuleAPS
            FindValidModuleProtection(moduleTest, True)
            If APSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CheckAPSProtection(0, strErrorMsg, True, True)
            Else
                ' NOTHING; ALREADY CHECKED OUT
            End If
        End If
        ' ANS follows the same pattern.
        If ANSTotkenState = copyproStateEnum.copyproStateRequested Then
            moduleTest = ModuleEnum.ModuleANS
            FindValidModuleProtection(moduleTest, True)
            If ANSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CheckANSProtection(0, strErrorMsg, True, True)
            Else
                ' NOTHING; ALREADY CHECKED OUT
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the splash, which runs FrmClosing to dispose its controls. This method has no Handles
    ''' clause.
    ''' </summary>
    Private Sub lblProductName_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

End Class
